' Lists goods number-pad categories in a grid and lets the user add, edit, view, delete and search
' them, or open the goods under one category. On load the form applies the view mode, wires the
' toolbar, fills the grid, then restores saved settings and the user's access. Fill_Grid is the
' one path that reloads data: it reads the search clause kept in WhereCondition_ and the
' active-state filter from the combo box, then rebinds the grid and the report table. The toolbar
' buttons, shortcut keys and double-click all route to the same Show and Delete methods, so the
' access checks live in those methods. Errors in most handlers are stored in LastErrorDesc_ and
' logged rather than shown.
Option Explicit On

Imports AmirLibrary.Msg
Imports AmirLibrary.AmirValidation
Imports System.Windows.Forms
Imports SR_Common.TraceLog
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common.ErrorLog
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports SR_Common.Enums
Imports AmirLibrary

Public Class FrmSelectGoodNumPadCategory

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectGoodNumPadCategory\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to put the cursor back on the same record.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Table from the last Select_All call; it is bound to the grid and copied for reports.
    ''' </summary>
    Private dt_ As New DataTable

    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Only takes effect when the view mode is MdiChildMaximized; in MdiChildNormal the form is
    ''' always set to Normal.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    Private WhereCondition_ As String
    ''' <summary>
    ''' FormLoadEvents overwrites this with its default clause, so a value set before the form loads
    ''' does not survive it; after load, both search controls replace it.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape first hides the floating search panel and only closes the form when
                    ' the panel is already hidden.
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    ' Shortcut keys respect the button visibility set by SetUserAccess, so a user
                    ' without access cannot reach the action through the keyboard.
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_GoodNumPadCategory.SelectedIndexChanged
        Fill_Grid()
    End Sub
    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount <= 0 Then Exit Sub
                GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount <= 0 Then Exit Sub
                GridEX1.MoveLast()
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        ShowNewForm()
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' ucWhere2 is a toggled search panel, while ucWhere1 stays on the form; both feed the same
        ' WhereCondition_.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The panel is hidden before the reload so the grid is uncovered while it refreshes.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button stays disabled while each row index is added to the selection; any
            ' exception is ignored and the Finally block always re-enables it.
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
    Private Sub btnGoodNumPad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodNumPad.Click
        If GridEX1.RowCount <= 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim f As New FrmSelectGoodNumPad
        With f
            ' The child form receives the category's RowID (or -1 if the cell has no number) and
            ' opens non-maximized so both lists can be seen together.
            .GoodNumPadCategory_ID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            .IsShowMaximized = False
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModeEnum.MdiChildMaximized
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case AppFormsViewModeEnum.MdiChildNormal
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With
            ' 1=1 is always true, so this starting clause places no search restriction on the
            ' first load.
            WhereCondition_ = "and (1=1)"
            ' This load uses the combo box's index from the designer; LoadSettings below then sets
            ' the saved index, and if that differs, the SelectedIndexChanged handler calls
            ' Fill_Grid a second time.
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodNumPadCategory
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Public Sub Fill_Grid()
        WriteLog(ClassFullName_ & "Sub Fill_Grid", RutineLocation.Start)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the progress text paint before the database call blocks the UI thread.
            My.Application.DoEvents()
            ' Must run before DataSource changes, because rebinding resets the grid's current row.
            Set_current_RowID()
            Dim q As New GoodNumPadCategory
            ' The combo index is passed as the active-state filter, so the order of the combo
            ' items must match what Select_All expects.
            dt_ = q.Select_All(cboIsActive_GoodNumPadCategory.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_
            ' If a column that SetFastReportDataTable removes or renames is missing, the exception
            ' jumps to Catch and the Find below is skipped.
            SetFastReportDataTable()
            ' Searches the RowID column for the remembered value so the cursor returns to the
            ' record the user was on.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        WriteLog(ClassFullName_ & "Sub Fill_Grid", RutineLocation.Finish)
    End Sub
    Private Sub Set_current_RowID()
        current_RowID = -1
        ' RowCount is never negative, so an empty grid reaches the CurrentRow checks, which return
        ' before any cell is read.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing the ID columns does not affect the table bound to the
        ' grid.
        Dim dtfr As DataTable = dt_.Copy
        With dtfr.Columns
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")
            .Item("RowName").Caption = "نام گروه"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
        End With
        UcGridToolBar1.DataTableFastReport = dtfr
        ' The report and the chart get the same table object, with the same captions.
        UcGridToolBar1.DataTableChart = dtfr
    End Sub
    Private Sub ShowNewForm()
        ' The same access code decides the New button's visibility in SetUserAccess; True here
        ' lets IsAccess handle the denied case itself.
        If Not Functions.IsAccess(5039, True) Then Exit Sub
        Dim f As New FrmNewGoodNumPadCategory
        With f
            ' CalledForm_ gives the editor a reference back to this list.
            .CalledForm_ = Me
            ' In MdiChildMaximized the new form is owned by this one only when IsFormOwnerActive
            ' is set; in MdiChildNormal it becomes an MDI child of FrmMain; any other mode sets
            ' neither.
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModeEnum.MdiChildMaximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case AppFormsViewModeEnum.MdiChildNormal
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        If Not Functions.IsAccess(6039, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim f As New FrmNewGoodNumPadCategory
        With f
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.EditMode
            ' GetNumericValue falls back to -1 when the cell holds no number.
            .RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModeEnum.MdiChildMaximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case AppFormsViewModeEnum.MdiChildNormal
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowViewForm()
        ' Viewing has no access check, unlike New, Edit and Delete; it only needs a current row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim f As New FrmNewGoodNumPadCategory
        With f
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ViewMode
            .RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModeEnum.MdiChildMaximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case AppFormsViewModeEnum.MdiChildNormal
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
        If Not Functions.IsAccess(7039, True) Then Exit Sub
        ' Works on the selected rows, not on the current row, so Select All followed by Delete
        ' removes every listed record.
        Dim RowsCount As Integer = GridEX1.SelectedItems.Count
        If RowsCount = 0 Then Exit Sub
        Dim cn As New SqlConnection(CnString)
        Dim DeletedCount As Integer = 0
        Dim Failed As Boolean = False
        cn.Open()
        ' All deletions share one transaction so that they are committed or rolled back together.
        Dim tr As SqlTransaction = cn.BeginTransaction
        Dim q As New GoodNumPadCategory(tr, cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = RowsCount
            .Minimum = 0
            .Value = 0
        End With
        Try
            ' The question comes after the connection is opened; on No, Exit Sub still runs
            ' Finally, which commits the empty transaction with DeletedCount 0, so no message is
            ' shown and no reload happens before the connection is closed.
            If Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            For Each r As GridEXSelectedItem In GridEX1.SelectedItems
                Dim Row_ID As Int64 = GetNumericValue(r.GetRow.Cells("RowID").Value, -1)
                ' Example: with three rows selected, if the second Delete_ returns False,
                ' DeletedCount is 1 and Failed is True; the loop stops and Finally rolls back, so
                ' the first deletion is undone as well.
                If q.Delete_(Row_ID) Then
                    DeletedCount += 1
                Else
                    Failed = True
                    ' Moves the cursor to the row that failed so the user can see which record
                    ' blocked the delete.
                    GridEX1.MoveTo(r.GetRow)
                    Exit For
                End If
                With ProgressBarItem1
                    ' The bar is only advanced after a successful delete, because a failure leaves
                    ' the loop with Exit For first.
                    .Value += 1
                    Bar1.Refresh()
                    My.Application.DoEvents()
                End With
            Next
        Catch ex As Exception
            Failed = True
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commit happens only when no row failed and no exception was raised; the grid is
            ' reloaded only when something was actually deleted.
            If Not Failed Then
                tr.Commit()
                If DeletedCount > 0 Then
                    Info("تعداد " & DeletedCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ' Shows the error recorded in LastErrorDesc_ by the Catch block.
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn.Dispose()
            tr.Dispose()
            q = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Setting SelectedIndex raises SelectedIndexChanged, which calls Fill_Grid when the
            ' value changes.
            cboIsActive_GoodNumPadCategory.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_GoodNumPadCategory
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' The combo index is saved first, so it is kept even if the search-field line below
            ' throws, for example when no search field is selected.
            Settings_cboIsActive.Default.cboIsActive_GoodNumPadCategory = cboIsActive_GoodNumPadCategory.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodNumPadCategory = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' False asks only for the result of the check, so the buttons are hidden rather than
            ' the user being told about missing access.
            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(5039, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6039, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7039, False)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it uses the toolbar control that
        ' InitializeComponent creates.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the same toolbar skin; for any other product the toolbar
            ' keeps its default look.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesroomWcb
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.SalesroomWcc
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
