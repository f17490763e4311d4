Imports System.Data.SqlClient
Imports SR_Common.Enums
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmSelectCoffer
    ''' <summary>
    ''' This prefix goes on every error and trace entry from this form, in front of the method name,
    ''' so each log line points to where it was written.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectCoffer\"
    ''' <summary>
    ''' Holds the RowID of the row that was current before the last reload, so Fill_Grid can move
    ''' back to it. The value -1 means there is no row to restore.
    ''' </summary>
    Private current_RowID As Int64 = -1

    ''' <summary>
    ''' FormLoadEvents reads this only when the view-mode setting is 0, so it must be set before the
    ''' form loads. It defaults to True.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property : Private IsShowMaximized_ As Boolean = True

    ''' <summary>
    ''' FormLoadEvents overwrites this with "and (1=1)" before the first load, so a value set before
    ''' the form loads is lost. After that, each search control replaces it.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property : Private WhereCondition_ As String

    ''' <summary>
    ''' The last table returned by the coffer query. It is bound to GridEX1 and copied for reports.
    ''' </summary>
    Private dt_ As New DataTable

#Region "This Form Events"
    ''' <summary>
    ''' Closing saves both the active-filter combo index and the default search field.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape hides the floating search panel first and closes the form only when the panel is
    ''' hidden. The toolbar shortcuts act only while their button is visible.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

#End Region

#Region "GridEX1 & cboIsActive_SelectedIndexChanged Events "

    ''' <summary>
    ''' Every change of the active-filter combo reloads the grid, including the change LoadSettings
    ''' makes when it restores the saved index.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_Coffer.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' Home and End move only when the grid has rows.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double-click opens the edit form, not the view form, so the edit access check in
        ' ShowEditForm applies. Without that right, a double-click does nothing.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#End Region

#Region "ucGridToolBar1 Events"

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
        ' The toolbar Search button shows or hides the floating search panel.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "ucWhere1 & ucWhere2 Events"

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The fixed search bar's clause replaces the previous filter rather than adding to it.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The floating panel hides itself before the reload, so it is out of the way when results
        ' appear.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region "btnSelectAll & MoveToLastRecord Events"

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled while each row index is added to the selection, and Finally
            ' re-enables it even if adding fails.
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

#End Region

#Region "Form Methods "

    Private Sub FormLoadEvents()
        Try

            ' A setting value of 0 maximizes the form when IsShowMaximized is True, and 1 forces a
            ' normal window. Any other value leaves the designed window state.
            Select Case My.Settings.AppFormsViewMode
                Case Is = 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case Is = 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' The toolbar name joins the form name with the current user's RowID, so each user
                ' gets a different name. The report name is shared by every user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' "1=1" holds for every row, so the first load is filtered only by the active-filter
            ' combo.
            WhereCondition_ = "and (1=1)"
            ' This first load runs before LoadSettings restores the saved combo index, so it uses
            ' the combo's designed index. If the restored index is different, the change handler
            ' loads the grid again.
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectCoffer
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            ' Toolbar buttons are hidden here, after UserControl_Load has set up the toolbar.
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Enter)
        Try
            ' The search button is disabled while the query runs, and Finally re-enables it and
            ' clears the status text whether or not the query fails.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status label repaint before the database call blocks the UI
            ' thread.
            My.Application.DoEvents()
            ' This must run before DataSource is replaced, because the current row is read from
            ' the old data.
            Set_current_RowID()
            Dim obj As New Salesroom.Coffer
            ' SelectedIndex is cast straight to Enums.IsActive, so the combo's item order must
            ' match the enum's values. An index of -1, meaning nothing is selected, is cast as
            ' well.
            dt_ = obj.Select_All(CType(cboIsActive_Coffer.SelectedIndex, Enums.IsActive), WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            ' Moves back to the row whose RowID was saved. If that RowID is no longer in the
            ' result, or was -1, nothing is found.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Exit)
    End Sub
    Private Sub Set_current_RowID()
        current_RowID = -1
        ' Each early exit leaves current_RowID at -1. An empty or non-numeric RowID cell also
        ' gives -1.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' The work is done on a copy, so dropping columns for reports leaves the bound dt_
        ' untouched.
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            ' Every column named here must exist in the query result. Remove throws on a missing
            ' name, and a missing Item makes the Caption assignment throw; either way the error
            ' ends in Fill_Grid's Catch.
            .Remove("RowID")
            .Item("RowName").Caption = "نام صندوق"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("InsertedBy")
            .Remove("UpdatedBy")
            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
            .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
            .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"
            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
            .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
            .Item("RowUpdateVersion").Caption = "نسخه رکورد"
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        ' The same trimmed table feeds both the quick report and the chart.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub
    Private Sub ShowNewForm()
        ' Access code 5010 is checked again when the form opens, so creating a record does not
        ' rely only on the button being hidden.
        If Not Salesroom.Functions.IsAccess(5010, True) Then Exit Sub

        ' No FormMode_ or RowID_ is set here, so FrmNewCoffer opens with its own default values.
        Dim frm As New FrmNewCoffer
        With frm
            .CalledForm_ = Me
            ' A setting value of 0 makes this form the owner when IsFormOwnerActive is set, and 1
            ' attaches the new form to FrmMain as its MDI parent. Other values set neither.
            Select Case My.Settings.AppFormsViewMode
                Case Is = 0
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Is = 1
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        ' Editing needs access code 6010 and a current data row. All four guards must pass before
        ' the form is created.
        If Not Salesroom.Functions.IsAccess(6010, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewCoffer
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            ' The RowID comes from the current row, and an empty or non-numeric cell passes -1.
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case Is = 0
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Is = 1
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowViewForm()
        ' Viewing has no access check; it needs only a current data row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewCoffer
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case Is = 0
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Is = 1
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
        ' Deleting needs access code 7010. An empty selection returns before any connection is
        ' opened.
        If Not Salesroom.Functions.IsAccess(7010, True) Then Exit Sub

        Dim SelectedItemCount As Integer = GridEX1.SelectedItems.Count
        If SelectedItemCount = 0 Then Exit Sub

        ' The connection and transaction are opened before the confirmation prompt. Every delete
        ' goes through the same Coffer bound to this transaction, so the deletes are committed or
        ' rolled back together.
        Dim cn As New SqlConnection(PublicVariables.CnString)
        Dim DeleteCount As Integer = 0
        Dim IsError As Boolean = False
        cn.Open()
        Dim transaction As SqlTransaction = cn.BeginTransaction
        Dim obj As New Salesroom.Coffer(transaction, cn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedItemCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Choosing No skips the loop. Finally then commits the empty transaction, and because
            ' DeleteCount is 0 it shows no message and does not reload.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Try

            For Each SelectedRowItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(SelectedRowItem.GetRow.Cells("RowID").Value, -1)
                ' The first failed delete stops the loop and moves the grid to that row. Because
                ' IsError is now set, Finally rolls back every earlier delete as well. For
                ' example, with three rows selected and a failure on the second, DeleteCount is 1,
                ' but after the rollback all three rows remain and no count message appears.
                If obj.Delete_(RowID) Then
                    DeleteCount += 1
                Else
                    IsError = True
                    GridEX1.MoveTo(SelectedRowItem.GetRow)
                    Exit For
                End If
                ' The progress bar advances once per deleted row, and Refresh plus DoEvents
                ' repaint it during the loop.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            ' An exception also leads to a rollback, and the error is logged before the Finally
            ' runs.
            IsError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            If Not IsError Then
                transaction.Commit()
                ' The grid reloads only after a commit that removed at least one row.
                If DeleteCount > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & DeleteCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                transaction.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Cleanup always runs, whether the transaction was committed or rolled back, and the
            ' progress bar is hidden again.
            cn.Close()
            cn.Dispose()
            transaction.Dispose()
            obj = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ' Restoring the saved index fires SelectedIndexChanged when it differs from the
            ' current index, and that reloads the grid.
            cboIsActive_Coffer.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Coffer

            ' The shared grid style is applied last, after the alternating colours.
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' The combo index is saved first, so if reading the search field's SelectedItem throws
            ' below, the combo setting is already stored.
            Settings_cboIsActive.Default.cboIsActive_Coffer = cboIsActive_Coffer.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectCoffer = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Button visibility uses the same access codes that ShowNewForm, ShowEditForm and
            ' DeleteRecord check again when they run.
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5010, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6010, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7010, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Former Methods"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' LoadProductSettings must follow InitializeComponent because it uses UcGridToolBar1.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Only the two product values listed apply the toolbar's active skin. Any other value
            ' leaves the toolbar unchanged.
            Select Case PublicVariables.ProductName_
                Case Is = Enums.ProductName.Jaltador_SH
                    UcGridToolBar1.Set_ActiveSkin()
                Case Is = Enums.ProductName.IxraLio_S
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
