' Lists expense types in a GridEX grid and lets the user add, edit, view or delete them through
' FrmNewExpenseType. Fill_Grid is the single refresh path. It remembers the current RowID, reloads
' dt_ from ExpenseType.Select_All using the active-status combo and a where fragment from the
' search controls, and rebinds the grid. It then hands a trimmed, captioned copy of the data to
' the toolbar for reports and charts, and reselects the remembered row. On load, the constructor
' applies the product skin first; FormLoadEvents then sets up the toolbar, fills the grid, loads
' the search controls, restores settings and applies access rights. Deletion runs over all
' selected rows inside one SQL transaction, and closing the form saves the combo index and the
' chosen search field.
Imports System.Data.SqlClient
Imports SR_Common
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmSelectExpenseType

#Region "Class Level Variables"

    ''' <summary>
    ''' Prefix written into every error and trace log entry so the entry identifies this form and
    ''' the routine that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectExpenseType\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when none was;
    ''' Set_current_RowID writes it and Fill_Grid's Find reads it.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Table most recently loaded by Fill_Grid and bound to the grid; SetFastReportDataTable copies
    ''' it, so the report data always matches the latest load.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only consulted by FormLoadEvents in single-form view mode, so it must be set before the form
    ''' loads to have any effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
#End Region

#Region "Public Properties"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

#End Region

#Region "Where condition"
    ''' <summary>
    ''' SQL fragment passed to Select_All; FormLoadEvents sets it to "and (1=1)". Setting it through
    ''' the property does not reload the grid, so Fill_Grid must be called afterwards.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region "Form events"

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Failures while saving settings are logged only, so closing is never blocked.
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ' Handles Me.Load
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    'Handles Me.KeyDown
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides an open ucWhere2 panel; only a second Escape closes the form.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    ' Each shortcut checks the matching button's visibility, which SetUserAccess
                    ' sets, so the keyboard cannot reach an action whose button is hidden.
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_ExpenseType.SelectedIndexChanged
        ' Any change of the active filter reloads at once, including the change LoadSettings makes
        ' while the form loads.
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' Guards against moving in an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-click goes through the edit path, which repeats the access check and exits
        ' without opening anything if access is denied.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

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
        ' Toggles the panel; ucWhere2_Close_Click and Escape can also hide it.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' Unlike ucWhere2, ucWhere1 stays visible after a search, so only the where fragment is
        ' replaced before reloading.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False
            ' Adds every row index to the selection, so a following Delete acts on all loaded
            ' rows. Any exception is swallowed, and Finally always re-enables the button.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

#End Region

#Region "Private functions"

    Private Sub FormLoadEvents()
        Try
            ' Show form maximized
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.ShowSingleForm
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case Enums.AppFormsViewMode.ShowMultiChildForms
                    Me.WindowState = FormWindowState.Normal
            End Select

            ' set uniqname for save grid change
            With UcGridToolBar1
                ' Appending the current user's RowID lets the toolbar keep a separate grid layout
                ' per user, while the report name stays the same for every user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' The clause is always true, so appending it after Select_All's own condition returns
            ' every row until a search control replaces it.
            WhereCondition_ = "and (1=1)"


            ' The grid is filled before LoadSettings restores the combo index, so this first query
            ' uses the combo's designer-set index.
            Fill_Grid()

            ' initialize searching default search field
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectExpenseType

            ' Both search controls are loaded only after the default search field has been
            ' assigned, so they can start with it.
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()
            ' If the stored combo index differs from the current one, setting it raises
            ' SelectedIndexChanged and reloads the grid a second time.
            LoadSettings()
            ' Runs last, so button visibility set here is not overwritten by the toolbar's own
            ' load.
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Begin)
        Try
            ' Search is disabled while loading so a second query cannot start midway; Finally
            ' re-enables it even on failure.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."

            ' Lets the status label repaint before the blocking database call.
            My.Application.DoEvents()

            ' Must run before the DataSource is replaced, because afterwards CurrentRow points
            ' into the new data and the previous selection is lost.
            Set_current_RowID()

            Dim _ExpenseType As New ExpenseType

            ' The combo's SelectedIndex is passed as a number together with the where fragment;
            ' how that number filters rows is decided by ExpenseType.
            dt_ = _ExpenseType.Select_All(cboIsActive_ExpenseType.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_

            ' Transfer required data to Fast report
            SetFastReportDataTable()

            ' Restore latest selected row 
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub

    ''' <summary>
    ''' Leaves current_RowID at -1 when there is no current row or its RowIndex is negative; a RowID
    ''' cell that is not numeric also gives -1 through GetNumericValue's default.
    ''' </summary>
    Private Sub Set_current_RowID()
        ' Initialize current_RowID
        current_RowID = -1

        ' if no item selected then return
        If (GridEX1.RowCount < 0) Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' Save current record RowID (selected)
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns for the report does not change the table bound
        ' to the grid.
        Dim dtFRpt As DataTable = dt_.Copy
        With dtFRpt.Columns
            ' Every column named here must exist in Select_All's result. Remove throws for an
            ' unknown name and Item returns Nothing, which makes the Caption assignment fail;
            ' either error is caught and logged by Fill_Grid.
            .Remove("RowID")
            .Item("RowName").Caption = "نوع هزینه"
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
        ' Report and chart receive the same table instance.
        UcGridToolBar1.DataTableFastReport = dtFRpt

        UcGridToolBar1.DataTableChart = dtFRpt
    End Sub

    ''' <summary>
    ''' Show NewEditForm with new mode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowNewForm()
        ' Uses the same access code as the New button visibility in SetUserAccess; it is checked
        ' again here because both the Insert key and the toolbar reach this method.
        If Functions.IsAccess(5011, True) = False Then Exit Sub

        Dim frm As New FrmNewExpenseType
        ' Set caller form for refresh event after save
        With frm
            ' FormMode_ and RowID_ are left unset, so the new form opens in its own default mode.
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.ShowSingleForm
                    ' In single-form mode this form becomes the owner only when that setting is
                    ' on; in multi-child mode the new form is placed inside FrmMain instead.
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.ShowMultiChildForms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Show NewEditForm with edit mode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowEditForm()
        If Functions.IsAccess(6011, True) = False Then Exit Sub

        'if no selected row then exit
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewExpenseType
        With frm
            ' Set caller form for refresh event after save
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.EditMode
            ' A RowID cell that is not numeric yields -1 here.
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.ShowSingleForm
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.ShowMultiChildForms
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Unlike new, edit and delete, viewing performs no access check.
    ''' </summary>
    Private Sub ShowViewForm()
        'if no selected row then exit
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewExpenseType
        With frm
            ' Set caller form for refresh event after save
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewMode
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.ShowSingleForm
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.ShowMultiChildForms
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub DeleteRecord()
        If Functions.IsAccess(7011, True) = False Then Exit Sub

        ' The selection count sets the progress bar maximum; with nothing selected, no connection
        ' is opened.
        Dim s_count As Integer = GridEX1.SelectedItems.Count
        If s_count = 0 Then Exit Sub

        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim deletedItemsCount As Integer = 0
        Dim ExitDueToError As Boolean = False

        ' The connection and transaction are opened before the confirmation prompt. Every Delete_
        ' call shares this transaction, so a run is either fully committed or fully rolled back.
        cn.Open()
        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim oExpenseType As New ExpenseType(tr, cn)

        '   Set ProgerssBar and start
        With ProgressBarItem1
            .Visible = True
            .Maximum = s_count
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Answering No still runs Finally with no error flagged: an empty transaction is
            ' committed, no message is shown, no refresh happens, and the connection is closed.
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(row.GetRow.Cells("RowID").Value, -1D)

                ' A False result stops the loop and moves the grid to the failing row. The whole
                ' transaction is then rolled back, so with five rows selected and the third
                ' failing, the two earlier deletions are also undone and no count message is
                ' shown.
                If oExpenseType.Delete_(RowID_) Then
                    deletedItemsCount += 1      ' Increase deleted recordes number
                Else
                    ExitDueToError = True
                    GridEX1.MoveTo(row.GetRow)
                    Exit For
                End If
                ' Increase progress bar
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' Lets the progress bar repaint between deletions.
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            ExitDueToError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The grid reloads and the count message appears only after a commit that removed at
            ' least one row.
            If Not ExitDueToError Then
                tr.Commit()
                If deletedItemsCount > 0 Then
                    Msg.Info("تعداد " & deletedItemsCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Cleanup runs in every outcome, including the confirmation being declined.
            cn.Close()
            cn.Dispose()
            tr.Dispose()
            oExpenseType = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Restores the saved filter index; this may trigger Fill_Grid through
            ' SelectedIndexChanged.
            cboIsActive_ExpenseType.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_ExpenseType
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' The first setting is saved before the search field is read. If no search field is
            ' selected, SelectedItem.ToString throws and only that second setting is lost; the
            ' error is logged.
            Settings_cboIsActive.Default.cboIsActive_ExpenseType = cboIsActive_ExpenseType.SelectedIndex
            Settings_cboIsActive.Default.Save()

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectExpenseType = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Passing False only queries access rights; the toolbar and keyboard paths both rely
            ' on these visibility flags.
            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(5011, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6011, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7011, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region "New"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs in the constructor, so the icon and skin are applied before Load and before any
        ' grid loading.
        LoadProductSettings()

    End Sub
#End Region

    Public Sub LoadProductSettings()
        Try

            ' Only the first two product cases change anything; every other value leaves the
            ' designer's icon and skin unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesRoom
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.ChortkeSkin
                    Me.Icon = My.Resources.MelvetiaSkin_Expense


                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Namayandegi

                Case Enums.ProductName.ServiceCenter

                Case Else

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
