' Lists unconfirmed cheque-payment headers, filtered by a date range, a bank account and a where
' clause from two search controls, and opens new, edit, view, pass-cheque and delete actions on
' the grid rows. Loading runs FormLoadEvents, which sets up the bank-account lookup, the toolbar
' and the starting filter before the first Fill_Grid. Fill_Grid re-queries the data, rebinds
' GridEX1, rebuilds the report table and tries to reselect the row that was current before.
' Actions check access through SalesRoom.Functions before opening child forms, which receive this
' form as CalledForm_. Deleting removes each selected cheque's detail rows, accounting document
' and header inside one SQL transaction, so a failure on any row undoes every row.
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmSelectChequePayH
    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog entry written by this form, followed by the member's
    ''' signature text.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmSelectChequePayH\"

    ''' <summary>
    ''' RowID of the row that was current just before a refill, or -1 when there was none. Fill_Grid
    ''' searches for it after rebinding so the user stays on the same cheque.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Result of the latest Select_All. It is bound to GridEX1 and copied for the report and chart
    ''' tables.
    ''' </summary>
    Private dt_ As New DataTable

#Region " Properties "
    ''' <summary>
    ''' Only honoured when AppFormsViewMode is 0. Mode 1 always opens the form in normal window
    ''' state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = true
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Extra filter text passed to Select_All. It is set to "and (1=1)" on load, and either search
    ''' control replaces it whole rather than adding to it.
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

#Region " ThisForm "

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Stores the search field chosen in ucWhere1, which FormLoadEvents restores as the
            ' default the next time the form opens.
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
                Case Keys.Escape 'Close Current Form
                    ' Escape first hides the floating search panel when it is shown, so a second
                    ' press is needed to close the form.
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert '  Add New
                    ' Shortcuts act only when the matching toolbar button is visible.
                    ' SetUserAccess sets that visibility from access rights, so a hidden button
                    ' also disables its key.
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2 'Edit
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3 'View
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

#End Region

#Region " Navigate Grid with Key  "

    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home 'Go First Row in Grid
                ' Guards keep Home and End from moving on an empty grid.
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
            Case Keys.End 'Go Last Row in Grid
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If
        End Select
    End Sub
#End Region

#Region " Grid events "

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-click goes straight to edit. ShowEditForm repeats its own access and current-row
        ' checks, so none are needed here.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region " Toolbar Events "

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

#End Region

#Region " ucWhereBuilder Event.Searcg "

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Only toggles the second search panel. Its search result is handled in
        ' ucWhere2_Search_Click.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' Replaces the whole filter and re-queries; this search control stays where it is.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

#End Region

#Region " ucWhere2 "
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        ' The panel is hidden before the refill so it does not stay over the grid while the query
        ' runs.
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "SelelctAll,Print"
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled during the loop to block a second click. Finally re-enables
            ' it even if adding a row fails.
            btnSelectAll.Enabled = False
            Dim i As Integer
            ' Adds every row index from 0 to RowCount-1, so 50 rows select indexes 0 to 49.
            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub

#End Region

#Region "btnOpenCheque_Click "

    Private Sub ucfBankAccount_selectedID_Changed() Handles ucfBankAccount.selectedID_Changed
    End Sub

    Private Sub btnPassCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' The selection count picks the path. Exactly one selected row opens the single-cheque
        ' form for the current row. More than one opens the batch form with every selected RowID.
        Dim SelectedRowsCount_ = GridEX1.SelectedItems.Count
        If SelectedRowsCount_ = 1 Then
            ' GetNumericValue is given -1 as its fallback value for the RowID cell.
            Dim RowID As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            ' Either record-level check failing ends the click without opening a form.
            If Not SalesRoom.Functions.IsAccess_EditOtherUsersRecords("ChequePayH", RowID, True) Then Exit Sub
            If Not SalesRoom.Functions.IsAccess_EditFixedRecords("ChequePayH", RowID, True) Then Exit Sub

            With New FrmNewChequePayD_1
                .ChequePayH_ID_ = RowID
                .CalledForm_ = Me
                If My.Settings.IsFormOwnerActive Then _
                    .Owner = Me

                .Show()
                .Focus()
            End With

        ElseIf SelectedRowsCount_ > 0 Then
            ' The array is sized to the selection count, and I_ fills it in selection order. Three
            ' selected rows give RowIDs(0) to RowIDs(2).
            Dim RowIDs(SelectedRowsCount_ - 1) As Long
            Dim I_ As Integer = 0
            For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                RowIDs(I_) = AmirLibrary.AmirValidation.Validating.GetNumericValue(_item.GetRow.Cells("RowID").Value, -1D)
                I_ = I_ + 1
            Next

            With New FrmNewChequePayD_1_Batch
                .ChequePayH_ID_ = RowIDs
                .CalledForm_ = Me
                If My.Settings.IsFormOwnerActive Then _
                    .Owner = Me

                .Show()
                .Focus()
            End With
        End If
    End Sub

#End Region


#Region " Form methods "

    Private Sub FormLoadEvents()
        Try

            FILL_COMBO()

            ' Mode 0 maximizes only when IsShowMaximized_ is set. Mode 1 forces the normal window
            ' state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then WindowState = FormWindowState.Maximized
                Case 1
                    WindowState = FormWindowState.Normal
            End Select


            ' The lookup's connection and clause must be set before Fill_Grid reads
            ' ucfBankAccount.ReturnId.
            Set_ucf_Properties()

            With UcGridToolBar1
                ' Appending the current user's RowID gives each user a separate toolbar name on
                ' this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Both dates start at today's Farsi date, so the first query covers a single day with
            ' no extra filter.
            WhereCondition_ = "and (1=1)"
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate

            Fill_Grid()
            ' The stored default search field is assigned before the UserControl_Load calls of the
            ' search controls.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequePayH

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            ' All steps share one Try. A failure in an earlier step skips the later ones,
            ' including SetUserAccess, and is only logged.
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            ' The lookup lists bank accounts with no restriction.
            Dim o_whereClause As String = " (1=1) " & vbNewLine

            With ucfBankAccount
                .ConnectionString = PublicVariables.CnString
                .WhereClause = o_whereClause
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Entered)
        Try
            ' Search is disabled and DoEvents lets the status label paint before the blocking
            ' query starts.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' The current RowID is captured before the data source is replaced, so the row can be
            ' found again afterwards.
            Set_current_RowID()
            With New SalesRoom.ChequePayH
                ' Queries headers between the two dates for the chosen bank account, with
                ' UnConfirm status and WhereCondition_ as the extra filter.
                dt_ = .Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfBankAccount.ReturnId), SR_Common.Enums.Fix_ChequePayStatus.UnConfirm, WhereCondition_)
            End With
            GridEX1.DataSource = Me.dt_
            SetFastReportDataTable()
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' The label is cleared and search re-enabled even when the query or binding fails.
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Left)
    End Sub

    Private Sub Set_current_RowID()
        Me.current_RowID = -1
        ' Any missing or negative current row leaves current_RowID at -1.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Me.current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy, so removing columns does not change the table bound to the grid. The
        ' same copy serves as the toolbar's report and chart table.
        Dim dt_FastReport As DataTable = dt_.Copy
        With dt_FastReport.Columns
            ' ID and internal columns are removed, and the rest get captions for report headers.
            ' Every named column must exist: Remove throws on a missing one, and Item returns
            ' Nothing, so setting its Caption fails. Fill_Grid's catch then logs the error after
            ' the grid is already bound.
            .Remove("RowID")
            .Remove("ChequeBookPage_ID")
            .Remove("Person_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Fix_ChequePayStatus_ID")

            .Item("FDate1").Caption = "تاریخ پرداخت"
            .Item("FDate2").Caption = "سررسید"
            .Item("MDate1").Caption = "تاریخ پرداخت میلادی"
            .Item("MDate2").Caption = "سررسید میلادی"
            .Item("ChequePrice").Caption = "مبلغ چک"
            .Item("Regard").Caption = "بابت"
            .Item("PageSerial").Caption = "شماره چک"
            .Item("ChequeBook_ID_N").Caption = "شرح دسته چک"
            .Item("BankAccount_ID_C").Caption = "شماره حساب"
            .Item("BankAccount_ID_N").Caption = "نام حساب"
            .Item("Person_ID_C").Caption = "کد گیرنده چک"
            .Item("Person_ID_N").Caption = "نام گیرنده چک"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("Fix_ChequePayStatus_ID_N").Caption = "وضعیت چک"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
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
        UcGridToolBar1.DataTableFastReport = dt_FastReport
        UcGridToolBar1.DataTableChart = dt_FastReport
    End Sub

    Private Sub ShowNewForm()

        ' Same access code that SetUserAccess uses for the New button. It is checked again because
        ' the Insert key and toolbar events reach this method directly.
        If Not SalesRoom.Functions.IsAccess(5018, True) Then Exit Sub

        With New FrmNewChequePayH
            .CalledForm_ = Me
            ' View mode 0 opens a separate window, owned by this form when IsFormOwnerActive is
            ' set. Mode 1 makes it an MDI child of FrmMain.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then _
                        .Owner = Me
                Case 1
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub ShowEditForm()

        ' Edit needs access code 6018, then a valid current row, then both record-level checks on
        ' that row.
        If Not SalesRoom.Functions.IsAccess(6018, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)

        If Not SalesRoom.Functions.IsAccess_EditOtherUsersRecords("ChequePayH", RowID, True) Then Exit Sub
        If Not SalesRoom.Functions.IsAccess_EditFixedRecords("ChequePayH", RowID, True) Then Exit Sub

        With New FrmNewChequePayH
            .CalledForm_ = Me
            ' FillData mode with RowID_ makes the child form load this header for editing.
            .FormMode_ = Enums.FrmNewEditModes.FillData
            .RowID_ = RowID
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then _
                        .Owner = Me
                Case 1
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub ShowViewForm()

        ' View has no access-code check. It needs only a current row, and it opens the child form
        ' in ViewData mode.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
        With New FrmNewChequePayH
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewData
            .RowID_ = RowID
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then _
                        .Owner = Me
                Case 1
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub DeleteRecord()

        ' Access and an empty selection are checked before the connection is opened.
        If Not SalesRoom.Functions.IsAccess(7018, True) Then Exit Sub


        Dim sqlCn As SqlClient.SqlConnection
        Dim DeletedRows As Integer
        Dim SelectedRowsCount_ = GridEX1.SelectedItems.Count
        Dim Message As String = ""
        If SelectedRowsCount_ = 0 Then Exit Sub

        sqlCn = New SqlClient.SqlConnection(PublicVariables.CnString)
        DeletedRows = 0
        Dim HasError_ As Boolean = False
        ' The connection and transaction are opened before the confirmation prompt. The same
        ' transaction is shared by HeaderClass, DetailClass and each DocH.
        sqlCn.Open()
        Dim sqlTn As SqlClient.SqlTransaction = sqlCn.BeginTransaction
        Dim HeaderClass As New SalesRoom.ChequePayH(sqlTn, sqlCn)
        Dim DetailClass As New SalesRoom.ChequePayD(sqlTn, sqlCn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedRowsCount_
            .Minimum = 0
            .Value = 0
        End With
        Try
            ' Answering No exits through Finally with HasError_ still False. The empty transaction
            ' is committed, and DeletedRows is 0, so no message or refresh follows.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Dim RowID As Long
            ' Order for each row: detail rows, then the accounting document of type ChequePayH,
            ' then the header. The first failure sets HasError_ and stops the loop. If three rows
            ' are selected and row 2's header delete fails, row 1 and row 2's detail and document
            ' deletes are all rolled back.
            For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(_item.GetRow.Cells("RowID").Value, -1D)

                If DetailClass.Delete_2(RowID) = False Then
                    HasError_ = True
                    ' Moves the grid to the row that failed so the user can see which cheque it
                    ' was.
                    GridEX1.MoveTo(_item.GetRow)
                    Message = "برای چک انتخاب شده وضعیت ثبت شده است ،امکان حذف وجود ندارد"
                    Exit For
                End If

                With New Accounting.DocH(sqlTn, sqlCn)
                    If Not .Delete_2(SR_Common.Enums.Fix_DocHType.ChequePayH, RowID) Then
                        HasError_ = True
                        Exit For
                    End If
                End With

                With HeaderClass
                    ' Only header deletes are counted, and the count is reported after the commit.
                    If .Delete_(RowID) Then
                        DeletedRows += 1
                    Else
                        HasError_ = True
                        GridEX1.MoveTo(_item.GetRow)
                        Exit For
                    End If
                End With


                With ProgressBarItem1
                    .Value += 1
                    Bar1.Refresh()
                End With

                ' DoEvents repaints the progress bar between rows.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            HasError_ = True
            ' The exception text becomes the message shown after the rollback.
            Message = ex.Message
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits only when no row failed. The info message and the grid refill happen only
            ' when at least one header was deleted.
            If HasError_ = False Then
                sqlTn.Commit()
                If DeletedRows > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & DeletedRows.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                sqlTn.Rollback()
                ' Message is set only by a detail failure or an exception, so failed document or
                ' header deletes roll back without a message.
                If Message.Trim.Length > 0 Then
                    AmirLibrary.Msg.Err(Message, "خطا")
                End If
            End If
            sqlCn.Close()
            sqlCn.Dispose()
            sqlTn.Dispose()
            HeaderClass = Nothing
            DetailClass = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    Private Sub FILL_COMBO()


    End Sub

#Region " UserSettings "

    Private Sub LoadSettings()
        Try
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
            ' If no search field is selected, ToString throws. The exception is logged and nothing
            ' is saved.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequePayH = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region " User Data Access "

    Private Sub SetUserAccess()
        Try
            ' Toolbar buttons follow the same access codes the actions check. The pass-cheque
            ' button uses the edit code 6018.
            UcGridToolBar1.btnNew_Visible = SalesRoom.Functions.IsAccess(5018, False)
            UcGridToolBar1.btnEdit_Visible = SalesRoom.Functions.IsAccess(6018, False)
            UcGridToolBar1.btnDelete_Visible = SalesRoom.Functions.IsAccess(7018, False)
            btnPassCheque.Visible = SalesRoom.Functions.IsAccess(6018, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#End Region

#Region "Product Settings"
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it sets properties on the toolbar and the
        ' pass-cheque button.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' The product setting picks the toolbar skin. One product also swaps the pass-cheque
            ' image, and any other value leaves both unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.ManategSystems
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesRoom
                    btnPassCheque.Image = My.Resources.Resources.MelvetiaSkin_PassCheque
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
