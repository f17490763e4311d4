' Lists received-cheque header records for a date range in GridEX1, and shows the detail rows of
' the current header in GridEX2. It can also open a header read-only or undo the latest operation
' on it. On load, FormLoadEvents sets a neutral where condition and the date bounds before the
' first Fill_Grid, and either search control later replaces WhereCondition_ and reloads. Each
' reload remembers the current RowID, rebinds the grid and finds that row again, so the selection
' survives a refresh. CancelLastOperation checks permissions and checks that the status is not
' stale, then asks for confirmation. It deletes the detail rows, restores the header status and
' removes the linked accounting document in one SQL transaction.
Imports SR_Common

Public Class FrmSelectChequeRecH_2
    ''' <summary>
    ''' Prefix put in front of every routine name passed to ErrorLog.WriteLog, so each logged error
    ''' names the form and the routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectChequeRecH_2\"
    '---------------------------------------------------
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True and is read only in FormLoadEvents, and there only when the view mode is
    ''' ShowFormOnTabPage.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Setting this property does not reload the grid; Fill_Grid reads the backing field the next
    ''' time it runs.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
    Private WhereCondition_ As String

    ''' <summary>
    ''' RowID of the row to reselect after a reload; -1 means no row. Set_current_RowID writes it
    ''' just before the data source is replaced.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Holds the last result of Select_All and is bound to GridEX1; SetFastReportDataTable works on
    ''' a copy so the bound table keeps all its columns.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Errors while saving are only logged, so a settings failure never stops the form from
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape works in two stages: it first hides an open ucWhere2 panel and only closes
            ' the form on the next press. Insert, F2 and F3 act only when the matching toolbar
            ' button is visible, so shortcuts follow the same visibility as the buttons.
            Select Case e.KeyCode
                Case Keys.Escape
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

    '---------------------------------- Main Grid Events
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        ' The detail grid is requeried whenever the current cell changes, so GridEX2 shows the
        ' details of the header under the cursor.
        Fill_Grid_2()
    End Sub
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Home and End jump only when the grid has rows.
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double-click does the same as F3 or the View button and opens the read-only form.
        UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

    '---------------------------------- UcGridToolBar1 Events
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
        ' The toolbar Search button toggles the ucWhere2 panel; ucWhere2_Search_Click and
        ' ucWhere2_Close_Click hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    '---------------------------------- ucWhere1 Events
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The new clause replaces the whole previous condition; it is not combined with earlier
        ' searches.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    '---------------------------------- ucWhere2 Events
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The panel is hidden before the reload, so it does not stay over the grid while data is
        ' fetched.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    '---------------------------------- btnSelectAll Events
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' Disabling the button stops a second click from starting while the loop runs. Any
            ' exception is ignored, and Finally re-enables the button on every path.
            btnSelectAll.Enabled = False
            ' Adds every row index from 0 to RowCount - 1 to the selection; with 0 rows the loop
            ' body never runs.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
            'nothing
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    '---------------------------------- btnPrint Events
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

    '---------------------------------- btnCancelLastOperation Events
    Private Sub CancelLastOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelLastOperation.Click
        ' The grid is reloaded only when the cancel committed, so the new status shows. A declined
        ' or failed cancel leaves the grid as it was.
        If CancelLastOperation() Then
            Fill_Grid()
        End If
    End Sub

    '---------------------------------- Private Functions
    Private Sub FormLoadEvents()
        ' Order matters here. WhereCondition_ and both dates must be set before Fill_Grid, which
        ' reads them. DefaultSearchField must be set before ucWhere1.UserControl_Load.
        ' LoadSettings runs last, after the grids are bound. Any exception skips all remaining
        ' steps and is only logged.
        Try
            Fill_Combo()
            ' In ShowFormAsMDIChild mode the window state is left as designed.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.ShowFormAsMDIChild

                Case Enums.AppFormsViewModes.ShowFormOnTabPage
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewModes.ShowFormNormal
                    Me.WindowState = FormWindowState.Normal
            End Select

            Set_ucf_Properties()
            With UcGridToolBar1
                ' UniqName adds the current user's RowID, so toolbar data is kept per form and per
                ' user. The report name uses only the form name.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' An always-true condition that starts with "and", so the first query applies no extra
            ' filter.
            WhereCondition_ = "and (1=1)"
            ' Both bounds get the same value from AmirLibrary.FarsiDate.strFarsiDate, so the first
            ' query covers a one-day range.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            Fill_Grid()
            ' Restores the search field that SaveSettings stored when the form last closed.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_2
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()

    End Sub

    '---------------------------------- Fill_Grid
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' Disabling the search button stops a second search from starting during the reload.
            ' DoEvents lets the status label repaint before the blocking database call. Finally
            ' clears the label and re-enables the button even after an error.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' The RowID must be captured before DataSource is replaced, because rebinding resets
            ' the current row.
            Set_current_RowID()
            Dim ws As New SR_DatabaseLayer.Salesroom.ChequeRecH
            ' The query receives the two date bounds, the Paid status value and the current where
            ' fragment, and its result replaces dt_.
            dt_ = ws.Select_All(UcFarsiDate1.Value, _
                               UcFarsiDate2.Value, _
                               Enums.Fix_ChequeRecStatus.Paid, _
                               WhereCondition_)

            GridEX1.DataSource = dt_
            ' The report/chart table is rebuilt on every reload, so it always matches the grid
            ' contents.
            SetFastReportDataTable()

            ' Moves to the row whose RowID equals the remembered value. When the value is -1, no
            ' real row is expected to match.
            GridEX1.Find(GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.ExitSub)
    End Sub
    Private Sub Set_current_RowID()
        ' Resetting to -1 first means every early exit below leaves "no row to reselect".
        ' GetNumericValue also uses -1 as the fallback when the cell holds no number.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns cannot affect GridEX1. Remove throws if a named
        ' column is missing, and Item then returns Nothing, so any change to the columns
        ' Select_All returns makes this throw. Fill_Grid's handler then logs it, and the row
        ' reselection is skipped.
        Dim dtC As DataTable = dt_.Copy
        With dtC.Columns
            .Remove("RowID")
            ' Internal IDs are removed, while readable companions such as Person_ID_C and
            ' Person_ID_N stay with captions for the report.
            .Remove("Person_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Fix_ChequeRecStatus_ID")

            .Item("FDate1").Caption = "تاریخ دریافت"
            .Item("FDate2").Caption = "سررسید"
            .Item("MDate1").Caption = "تاریخ دریافت میلادی"
            .Item("MDate2").Caption = "سررسید میلادی"
            .Item("ChequePrice").Caption = "مبلغ چک"
            .Item("Regard").Caption = "بابت"
            .Item("BankName").Caption = "نام بانک"
            .Item("BranchName").Caption = "نام شعبه"
            .Item("AccountNumber").Caption = "شماره حساب"
            .Item("PageSerial").Caption = "شماره چک"
            .Item("Person_ID_C").Caption = "کد پرداخت کننده چک"
            .Item("Person_ID_N").Caption = "نام پرداخت کننده چک"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("Fix_ChequeRecStatus_ID_N").Caption = "وضعیت چک"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("RowDesc").Caption = "توضیحات"

            ' Only the user IDs are dropped; InsertedBy_N and UpdatedBy_N remain as the readable
            ' names.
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
        ' The report and the chart share the same captioned copy.
        UcGridToolBar1.DataTableFastReport = dtC
        UcGridToolBar1.DataTableChart = dtC
    End Sub
    Public Sub Fill_Grid_2()
        ' With no current row the ID stays -1, and Select_All is still called and its result
        ' bound. There is no handler here, so an exception reaches the grid event.
        Dim ChequeRecH_ID_ As Long = -1
        If Not IsNothing(GridEX1.CurrentRow) Then
            If GridEX1.CurrentRow.RowIndex >= 0 Then
                ChequeRecH_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
            End If
        End If
        Dim dt_2 As DataTable

        Dim ws2 As New SR_DatabaseLayer.Salesroom.ChequeRecD
        dt_2 = ws2.Select_All(ChequeRecH_ID_, "")
        GridEX2.DataSource = dt_2
        ws2 = Nothing
    End Sub

    '---------------------------------- ShowForm's
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
        ' Each guard exits silently when there is no usable current row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim ChequeRecH_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
        ' The view form is shown non-modally, so several can be open at once. CalledForm_ gives it
        ' a reference back to this form.
        Dim Frm As New FrmNewChequeRecH
        With Frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.FormModeView
            .RowID_ = ChequeRecH_ID_
            ' Tab-page mode sets Owner only when IsFormOwnerActive is on, and normal mode makes
            ' FrmMain the MDI parent. MDI-child mode sets neither.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.ShowFormOnTabPage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If

                Case Enums.AppFormsViewModes.ShowFormNormal
                    .MdiParent = FrmMain

            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()

    End Sub

    Private Sub Fill_Combo()


    End Sub
    Private Function CancelLastOperation() As Boolean
        ' Every check below returns False without reloading: no current row, no right to edit
        ' another user's or a fixed record, a stale status, or a declined confirmation.
        If GridEX1.RowCount = 0 Then Return False
        If GridEX1.CurrentRow Is Nothing Then Return False
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Return False
        End If

        Dim ret As Boolean = False
        Dim State As Boolean = True
        Dim ChequeRecH_ID As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", ChequeRecH_ID, True) Then Return False

        '1396.12.17
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", ChequeRecH_ID, True) Then Return False

        ' Rejects the cancel when the status was changed since the grid was loaded.
        If Not Validating_CancelLastOperation(ChequeRecH_ID) Then Return False

        Dim strMsg As String = ""
        strMsg &= "آیا از لغو آخرین عملیات انجام گرفته بر روی چک انتخاب شده مطمئن هستید" & vbCrLf & vbCrLf
        strMsg &= "شماره چک : " & AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.CurrentRow.Cells.Item("PageSerial").Value, "") & vbCrLf
        ' Shows the amount with thousands separators; for example, 1500000 is shown as 1,500,000.
        strMsg &= "مبلغ چک : " & AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("ChequePrice").Value, 0).ToString("#,##0") & vbCrLf
        strMsg &= vbCrLf
        If AmirLibrary.Msg.Question(strMsg, "لغو آخرین عملیات چک") = MsgBoxResult.No Then Return False

        '------
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction
        Try
            cn.Open()
            tr = cn.BeginTransaction

            Dim ws_H As New SR_DatabaseLayer.Salesroom.ChequeRecH(tr, cn)
            Dim ws_D As New SR_DatabaseLayer.Salesroom.ChequeRecD(tr, cn)

            '------------------------------------- get "Action" Fields and values ----------------------------------
            Dim ChequeRecD_Max_RowID As Long = ws_D.Get_MaxRowID(ChequeRecH_ID)
            Dim Fix_ChequeRecStatus_ID As SR_Common.Enums.Fix_ChequeRecStatus = CType(ws_D.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID), SR_Common.Enums.Fix_ChequeRecStatus)
            '------------------------------------- 1E-) Delete ChequeRecD --------------------------------------
            If State = True Then
                If Not ws_D.Delete_3(ChequeRecH_ID) Then
                    State = False
                End If
            End If
            '------------------------------------- 1E-) Update Fix_ChequeRecStatus_ID ------------------------------------------------------------------------------
            If State Then
                ' Only the Paid and Converted statuses can be undone. Any other status sets State
                ' to False, so the transaction is rolled back and False is returned without a
                ' message.
                Select Case Fix_ChequeRecStatus_ID
                    Case SR_Common.Enums.Fix_ChequeRecStatus.Paid '2
                        '(2001-A0-04) 2- For this action(907) Update Fix_ChequeRecStatus_ID in ChequeRecH
                        'result: back to the status of the line now last (in hand or deposited)
                        If Not ws_H.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID, ws_D.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID)) Then
                            State = False
                        End If
                        If Not State Then
                            Exit Select
                        End If

                        '(2001-A0-05) 3- For this action(907) Cancel Expr_DocHType = 8 in DocH
                        '----- Cancel Last Statuse Record in Expr_DocHType = 8 in DocH
                        Dim ws = New SR_DatabaseLayer.Accounting.DocH(tr, cn)
                        If Not ws.Delete_2(Enums.Fix_DocHType.Get_ChequeRec_PaidStatuseReocord, ChequeRecD_Max_RowID) Then
                            State = False
                        End If

                    Case SR_Common.Enums.Fix_ChequeRecStatus.Converted '7
                        '(2003-A0-03) 2- For this action(907) Update Fix_ChequeRecStatus_ID in ChequeRecH
                        If Not ws_H.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID, SR_Common.Enums.Fix_ChequeRecStatus.NotOpenChequeExtend) Then
                            State = False
                        End If
                        If Not State Then
                            Exit Select
                        End If

                        '(2003-A0-04)
                        '3- For this action(907) Cancel Expr_DocHType = 11 in DocH
                        Dim ws_2 = New SR_DatabaseLayer.Accounting.DocH(tr, cn)
                        If Not ws_2.Delete_2(Enums.Fix_DocHType.Get_ChequeRec_ConvertedStatuseReocord, ChequeRecD_Max_RowID) Then
                            State = False
                        End If

                    Case Else
                        State = False
                End Select
            End If

            '--------------------------------------------
            If State Then
                tr.Commit()
                ret = True
            Else
                tr.Rollback()
                ret = False
            End If
        Catch ex As Exception
            ' An exception is logged and shown to the user, and the function returns False.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function CancelLastOperation()", Err.Description)
            AmirLibrary.Msg.Err(Err.Description, "خطا")
            ret = False
        Finally
            ' Runs on every path, so the connection is always closed and disposed.
            cn.Close()
            tr = Nothing
            cn.Dispose()
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Compares the status held in the grid cell since the last Fill_Grid with the status now in
    ''' the database, read outside any transaction. For example, if the grid shows Paid but the
    ''' database now gives Converted, an error is shown and False is returned. A missing cell value
    ''' becomes -1 before the comparison.
    ''' </summary>
    Private Overloads Function Validating_CancelLastOperation(ByVal ChequeRecH_ID_ As Long) As Boolean
        Try
            Dim ws_D As New SR_DatabaseLayer.Salesroom.ChequeRecD()
            Dim Fix_ChequeRecStatus_ID_CurrentinTable As SR_Common.Enums.Fix_ChequeRecStatus = CType(Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("Fix_ChequeRecStatus_ID").Value, -1)), SR_Common.Enums.Fix_ChequeRecStatus)
            Dim Fix_ChequeRecStatus_ID_Current As SR_Common.Enums.Fix_ChequeRecStatus = CType(ws_D.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_), SR_Common.Enums.Fix_ChequeRecStatus)
            If Fix_ChequeRecStatus_ID_CurrentinTable <> Fix_ChequeRecStatus_ID_Current Then
                AmirLibrary.Msg.Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & vbCrLf & _
                        "ادامه عملیات ممکن نیست", "خطا")
                ws_D = Nothing
                Return False
            End If
            ws_D = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function Validating_CancelLastOperation(...)", Err.Description)
            AmirLibrary.Msg.Err(Err.Description, "خطا")
            Return False
        End Try
        Return True
    End Function

    '---------------------------------- LoadSettings & SaveSettings
    Private Sub LoadSettings()
        Try
            ' Both grids get the same alternating-row colours and shared style, so detail and
            ' header grids look alike.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)
            ClsGeneral.SetDatagridviewStyle(GridEX2)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub
    Private Sub SaveSettings()
        Try
            '--   user
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_2 = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' The toolbar skin is applied only for BazargamiPLUS and BargPLUS; the other listed
            ' products, and any unlisted one, leave the toolbar unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.BazargamiPLUS
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.BargPLUS
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.BazrasPLUS

                Case Enums.ProductName.HesabyarPLUS

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
