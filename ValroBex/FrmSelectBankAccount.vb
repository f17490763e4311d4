' Shows bank accounts in a grid and opens the add, edit and view form for them. Rows come from the
' BankAccount data layer, filtered by the active-state combo box and a condition string from the
' search controls. Every reload rebuilds a trimmed copy of the data for the toolbar's report and
' chart. Deletes of all selected rows run in one SQL transaction. Form placement and combo and
' search-field choices come from settings at load and are saved on close.
Imports SR_Common
Public Class FrmSelectBankAccount
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectBankAccount\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means none. Fill_Grid uses it
    ''' to put the cursor back on the same record after refreshing.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest result from the data layer. It is the grid's data source and also the source that
    ''' SetFastReportDataTable copies.
    ''' </summary>
    Private dt_ As New DataTable
    Private IsShowMaximized_ As Boolean = True

    ''' <summary>
    ''' Only used when AppFormsViewMode is 0; in mode 1 the form always opens in Normal state.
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
    ''' Condition fragment handed to Select_All. Both search controls overwrite the backing field
    ''' directly, so a value set here before load is replaced by the default in FormLoadEvents.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#Region " Form Events "
    ''' <summary>
    ''' Persists the search-field and combo choices so the next opening of this form restores them.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                ' Escape first hides the floating search panel if it is open, so only a second
                ' Escape closes the form.
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    ' Each shortcut acts only when its toolbar button is visible, so the access
                    ' rights applied in SetUserAccess also limit the keyboard.
                    If UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    'ComboBoxEx Change Value
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_BankAccount.SelectedIndexChanged
        ' The selected index is cast straight to the IsActive enum, so the combo's item order must
        ' match the enum's values.
        Fill_Grid()
    End Sub

    'Grid Events
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-click always takes the edit path, so it needs the edit right and does nothing
        ' without it.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub


    'ToolBar Events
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
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub


    'WhereControl Events
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The inline search reloads at once and leaves the panel state as it is. The floating
        ' search below also hides itself before reloading.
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
        ' The button stays disabled while rows are added one by one. Any error is ignored, and
        ' Finally turns the button back on.
        Try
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

#Region " Form Sub & Functions "
    Private Sub FormLoadEvents()
        Try
            'Set Form View Mode
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    ' Mode 0 maximizes only when IsShowMaximized is True; otherwise the designer's
                    ' window state is kept.
                    If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select


            'Initial ucGridToolBar
            With UcGridToolBar1
                ' Adding the current user's RowID gives each user separate toolbar state. The
                ' report name uses the form name alone and so is shared by all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With


            'Fill Grid And Save Current RowID
            WhereCondition_ = "and (1=1)"
            ' The toolbar must be set up before this call, because Fill_Grid hands it the report
            ' and chart tables.
            Fill_Grid()


            'Search on User Defined Field
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectBankAccount
            ucWhere1.UserControl_Load()


            'نمایش کنترل اطلاعات
            ucWhere2.UserControl_Load()


            UcGridToolBar1.UserControl_Load()

            ' LoadSettings runs after the first fill. If the saved combo index differs from the
            ' current one, the SelectedIndexChanged handler reloads the grid a second time.
            LoadSettings()
            ' Runs last, after the toolbar has loaded, and sets which of the New, Edit and Delete
            ' buttons are shown.
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid from the database with the combo's active state and the current condition.
    ''' It then refreshes the report copy and moves back to the record that was current before.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' Search is disabled and a status message shown while the query runs. DoEvents lets
            ' the label repaint before the UI thread blocks, and Finally always restores both.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' This must run before the data source is replaced, because afterwards the grid's
            ' current row belongs to the new data.
            Set_current_RowID()

            'Fill Grid
            Dim Dal As New SR_DatabaseLayer.Salesroom.BankAccount
            dt_ = Dal.Select_All(CType(cboIsActive_BankAccount.SelectedIndex, SR_Common.Enums.IsActive), WhereCondition_)
            GridEX1.DataSource = dt_


            'مقدار‌دهی و آماده سازی اطلاعات گزارش 
            SetFastReportDataTable()


            'نمایش رکورد جاری 
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch final As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub
    Private Sub Set_current_RowID()
        ' Reset first, so any early exit leaves -1 and no stale ID gets restored.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub 'يعني رکوردي وجود نخواهد داشت 
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A RowID cell that is empty or not numeric gives -1, the same as having no current row.
        current_RowID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub

    ''' <summary>
    ''' Builds a table for the toolbar's report and chart without touching the grid. Removing
    ''' columns from the copy leaves dt_ and the grid's columns intact.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        'مقدار‌دهی و آماده سازی اطلاعات گزارش 
        Dim TblReport As DataTable
        ' DataTable.Copy duplicates both structure and rows. The Remove calls below throw on a
        ' column the query did not return, and that error is caught and logged by Fill_Grid.
        TblReport = dt_.Copy
        'Set DataTableReport
        With TblReport.Columns
            ' Internal ID and foreign-key columns are dropped, and the rest get Persian captions
            ' for the report headers.
            .Remove("RowID")
            .Item("RowCode").Caption = "شماره حساب"
            .Item("RowName").Caption = "نام حساب بانکی"
            .Item("HasCardReader").Caption = "دارای کارت خوان"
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
        ' The report and the chart share one table instance, so changing it for one also changes
        ' it for the other.
        UcGridToolBar1.DataTableFastReport = TblReport
        UcGridToolBar1.DataTableChart = TblReport
    End Sub

    Private Sub ShowNewForm()
        ' Uses the same access code that SetUserAccess uses for the New button.
        Dim Access As Boolean = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5008, True)
        If Access = False Then Exit Sub
        Dim frm As New FrmNewBankAccount
        With frm
            ' Gives the child form a reference back to this list.
            .CalledForm_ = Me
            ' Mode 0 opens a free window, owned by this form only when IsFormOwnerActive is set.
            ' Mode 1 opens it as an MDI child of FrmMain.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        ' The edit-right check runs first, so a user without the right gets no form even when a
        ' row is selected.
        Dim Access As Boolean = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6008, True)
        If Access = False Then Exit Sub

        'Check that Exist more than zero record
        If GridEX1.RowCount = 0 Then Exit Sub

        'Check that user select invalid row
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        Dim frm As New FrmNewBankAccount
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            ' A RowID cell that is not numeric becomes -1, and the form still opens with that ID.
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' The View path has no access check, unlike New, Edit and Delete. It needs only a valid
    ''' current row.
    ''' </summary>
    Private Sub ShowViewForm()
        'Check that Exist more than zero record
        If GridEX1.RowCount = 0 Then Exit Sub

        'Check that user select invalid row
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        Dim frm As New FrmNewBankAccount
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
        'Check Acces Level
        Dim Access As Boolean = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7008, True)
        If Access = False Then Exit Sub


        ' Deletes all selected rows, not only the current one. With none selected the method
        ' returns before any connection is opened.
        Dim SelectedRowCount As Integer = GridEX1.SelectedItems.Count
        If SelectedRowCount = 0 Then Exit Sub
        Dim cn As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim DeletedRowCount As Integer = 0
        Dim IsError As Boolean = False
        cn.Open()
        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        ' The data layer gets the open connection and transaction, so every Delete_ call below
        ' runs inside the same transaction.
        Dim Dal As New SR_DatabaseLayer.Salesroom.BankAccount(tr, cn)


        'Progress Bar
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedRowCount
            .Minimum = 0
            .Value = 0
        End With


        Try
            ' If the user answers No, Finally still runs. IsError is False, so it commits an empty
            ' transaction, shows no message and closes the connection.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub


            For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim _RowID As Int64 = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(selectedItem.GetRow.Cells("RowID").Value, -1))
                ' The first failed delete stops the loop and moves the grid to the failing row.
                ' Earlier deletes are then rolled back too: with five selected and the third
                ' failing, two were counted but none stay deleted.
                If Dal.Delete_(_RowID) = True Then
                    DeletedRowCount = DeletedRowCount + 1
                Else
                    IsError = True
                    GridEX1.MoveTo(selectedItem.GetRow)
                    Exit For
                End If

                'Refresh ProgressBar
                ProgressBarItem1.Value = ProgressBarItem1.Value + 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            IsError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' All selected rows go in one transaction. The commit happens only when no delete
            ' failed or threw, and the grid is reloaded only if at least one row went.
            If IsError = False Then
                tr.Commit()
                If DeletedRowCount > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & DeletedRowCount.ToString & " رکورد حذف گردید ", "توجه")
                    ' Reloading also clears the deleted rows from the grid. After a rollback the
                    ' grid is not reloaded and still shows every row.
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' The connection is closed and disposed before the transaction object is disposed.
            cn.Close()
            cn.Dispose()
            tr.Dispose()
            Dal = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' The saved index is set on the combo, and a change here raises the handler that
            ' reloads the grid.
            cboIsActive_BankAccount.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_BankAccount

            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' SelectedItem.ToString throws when no search field is selected. The shared Try then
            ' also skips saving the combo index.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectBankAccount = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

            Settings_cboIsActive.Default.cboIsActive_BankAccount = cboIsActive_BankAccount.SelectedIndex
            Settings_cboIsActive.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' The False second argument here differs from the True passed in the Show and Delete
            ' methods for the same codes.
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5008, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6008, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7008, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Runs after InitializeComponent because it sets the icon and the toolbar skin, and the
        ' controls only exist after that call.
        LoadProductSettings()

    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Default_ leaves the designer's look. Melvetia also replaces the window icon, and
            ' both other products apply the toolbar's active skin.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Default_
                    'Do Nothing
                Case SR_Common.Enums.ProductName.AzinNegar
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_BankAccount
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
