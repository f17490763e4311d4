' Lists archived cheque payment headers for a date range, bank account and free-text filter, and
' shows the detail rows of the selected header in a second grid. Fill_Grid loads the headers with
' the status fixed to archive, builds a captioned copy of the table for the toolbar's report and
' chart, then tries to put the selection back on the row that was current before the reload. Each
' change of the current cell in GridEX1 calls Fill_Grid_2 to reload GridEX2. The cancel button
' runs CancelLastOperation, which checks access and the stored status, asks for confirmation, and
' then makes three database changes on one shared transaction. WhereCondition_ is shared state:
' either search control writes it, and Fill_Grid reads it.
Imports SR_Common
Imports SR_Common.PublicVariables
Imports AmirLibrary.AmirValidation.Validating

Public Class FrmSelectChequePayH_Archive
    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog entry in this form; each routine appends its own name
    ''' to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectChequePayH_Archive\"

    ''' <summary>
    ''' RowID of the header that was current before the last reload, or -1 for none.
    ''' Set_current_RowID writes it and Fill_Grid reads it to reselect that row.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Header table from the last Fill_Grid. SetFastReportDataTable copies from it, so it must be
    ''' assigned before that call.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Honoured only when the application view mode is maximized; in normal mode FormLoadEvents
    ''' ignores it.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Extra SQL text passed as the last argument to ChequePayH.Select_All. Load sets it to "and
    ''' (1=1)", which matches every row, so text set here should follow the same leading "and" form.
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

#Region "Form Events"
    ''' <summary>
    ''' Saving on close keeps the search field last chosen in ucWhere1, which FormLoadEvents
    ''' restores on the next open.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the popup search panel, and only a second press closes the form. Insert,
    ''' F2 and F3 act only when the matching toolbar button is visible, so hiding a button also
    ''' disables its shortcut.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "GridEX1"
    ''' <summary>
    ''' Fires on every move of the current cell, including the rebinding inside Fill_Grid, so the
    ''' detail grid always follows the current header.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        Fill_Grid_2()
    End Sub

    ''' <summary>
    ''' Each jump is guarded by RowCount so an empty grid is left alone.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    ''' <summary>
    ''' Double-click opens the read-only view, the same as F3.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#End Region

#Region "UcGridToolBar1 Navigation"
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

    ''' <summary>
    ''' Toggles the popup search panel; Escape and its own close button hide it as well.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "ucWhere1"
    ''' <summary>
    ''' The inline search panel stays visible after a search, unlike ucWhere2, which hides itself
    ''' before reloading.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
#End Region

#Region "ucWhere2"
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "Print Barcodes"
    ''' <summary>
    ''' Adds every row index to the grid selection. The button is disabled during the loop, any
    ''' error is ignored, and Finally re-enables the button in all cases.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False
            Dim I As Integer
            For I = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(I)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

#End Region

    Private Sub ucfBankAccount_selectedID_Changed() Handles ucfBankAccount.selectedID_Changed
    End Sub

#Region "Cancel Last Operation"
    ''' <summary>
    ''' The grid is reloaded only when CancelLastOperation returns True, that is, after a commit.
    ''' </summary>
    Private Sub CancelLastOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelLastOperation.Click
        If CancelLastOperation() Then
            Fill_Grid()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Order matters here: the bank account lookup gets its connection in Set_ucf_Properties, and
    ''' both dates and WhereCondition_ are set before Fill_Grid reads them. The search controls,
    ''' toolbar and grid styles are loaded only after the first fill.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.FormsMode_Maximized
                    If IsShowMaximized_ Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Case Enums.AppFormsViewMode.FormsMode_Normal
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select

            Set_ucf_Properties()
            With UcGridToolBar1
                ' Appending the current user's RowID makes the toolbar's unique name differ for
                ' each user of the same form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            WhereCondition_ = "and (1=1)"

            ' Both dates default to today's Farsi date, so the first list covers one day only.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequePayH_Archive
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The bank account lookup gets "(1=1)" as its clause, so every account is offered.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause As String = " (1=1) " & vbCrLf
            With ucfBankAccount
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the header grid. While the query runs, the search button is disabled and a status
    ''' message is shown, and DoEvents lets the label repaint first. The current RowID is captured
    ''' before the DataSource is replaced, because rebinding loses the selection.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            Set_current_RowID()

            Dim Obj As New SR_DatabaseLayer.Salesroom.ChequePayH
            ' The status argument is always CHEQUE_Archive, so this form only lists archived
            ' cheques whatever WhereCondition_ holds.
            dt_ = Obj.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfBankAccount.ReturnId), Enums.Fix_ChequePayStatus.CHEQUE_Archive, WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            ' Searches the RowID column for the saved id so the previous header becomes current
            ' again. When current_RowID is -1, no row is expected to match.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs on success and on failure, so the label is cleared and searching is re-enabled
            ' even after a database error.
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub
    ''' <summary>
    ''' Resets to -1 first so a stale id is never reused when the grid has no usable current row. A
    ''' RowID cell that cannot be read as a number also gives -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
    End Sub
    ''' <summary>
    ''' Works on a copy so that removing columns does not touch the table bound to GridEX1. Removing
    ''' a column name that is absent throws; inside Fill_Grid that error is logged and the reselect
    ''' step is skipped.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim FastReportDataTable As DataTable = dt_.Copy
        With FastReportDataTable.Columns
            .Remove("RowID")
            .Remove("ChequeBookPage_ID")
            .Remove("Person_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Fix_ChequePayStatus_ID")

            ' Captions become the headings in the toolbar's report and chart; Item returns Nothing
            ' for a missing name, so renaming a query column breaks this block.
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

            ' The copy is stripped of ids, flags and sync columns, and the same table is handed to
            ' both the report and the chart.
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        UcGridToolBar1.DataTableFastReport = FastReportDataTable
        UcGridToolBar1.DataTableChart = FastReportDataTable
    End Sub
    ''' <summary>
    ''' Loads the detail rows of the current header. With no current row, the id stays -1 and the
    ''' query still runs with that id and an empty filter.
    ''' </summary>
    Public Sub Fill_Grid_2()
        Dim ChequePayH_ID_ As Int64 = -1
        If Not IsNothing(GridEX1.CurrentRow) AndAlso
            GridEX1.CurrentRow.RowIndex >= 0 Then
            ChequePayH_ID_ = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        End If
        ' This local table shadows the field dt_, so the field keeps the header table used by the
        ' report.
        Dim dt_ As DataTable
        Dim Obj As New SR_DatabaseLayer.Salesroom.ChequePayD
        dt_ = Obj.Select_All(ChequePayH_ID_, "")
        GridEX2.DataSource = dt_
        Obj = Nothing
    End Sub

    Private Sub ShowNewForm()
    End Sub

    Private Sub ShowEditForm()
    End Sub

    ''' <summary>
    ''' Opens FrmNewChequePayH non-modally in view mode for the current RowID. In maximized mode it
    ''' is owned by this form only if IsFormOwnerActive is set; in normal mode it becomes an MDI
    ''' child of FrmMain.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Int64 = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        Dim FrmNewChequePayH As New FrmNewChequePayH
            With FrmNewChequePayH
            .CalledForm_ = Me
                .FormMode_ = Enums.FrmNewEditModes.FormMode_view
                .RowID_ = RowID_
                Select Case My.Settings.AppFormsViewMode
                    Case Enums.AppFormsViewMode.FormsMode_Maximized
                        If My.Settings.IsFormOwnerActive Then
                            .Owner = Me
                        End If
                    Case Enums.AppFormsViewMode.FormsMode_Normal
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

#Region "Salesroom Functions, Validations & DatabaseLayers"
    ''' <summary>
    ''' Returns True only after a commit. Any failed guard, a No answer, a failed step or an
    ''' exception returns False, and the caller then skips the reload.
    ''' </summary>
    Private Function CancelLastOperation() As Boolean
        Dim result As Boolean = False

        If GridEX1.RowCount = 0 Then Return False
        If GridEX1.CurrentRow Is Nothing Then Return False
        If GridEX1.CurrentRow.RowIndex < 0 Then Return False

        Dim successfull_ As Boolean = True
        Dim ChequePayH_ID_ As Int64 = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        ' Both access checks run on the stored record before any prompt; either one returning
        ' False stops the operation.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequePayH", ChequePayH_ID_, True) = False Then Return False
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequePayH", ChequePayH_ID_, True) = False Then Return False
        ' Re-reads the status from the database, because the grid row may be out of date.
        If Validating_CancelLastOperation(ChequePayH_ID_) = False Then Return False

        Dim Msg_ As String = ""
        Msg_ = Msg_ & "آیا از لغو آخرین عملیات انجام گرفته بر روی چک انتخاب شده مطمئن هستید" & vbCrLf & vbCrLf
        Msg_ = Msg_ & "شماره چک : " & GetStringValue(GridEX1.CurrentRow.Cells("PageSerial").Value, "") & vbCrLf
        ' The amount is formatted with thousands separators, e.g. 1500000 shows as "1,500,000"; a
        ' missing value shows as 0.
        Msg_ = Msg_ & "مبلغ چک : " & GetNumericValue(GridEX1.CurrentRow.Cells("ChequePrice").Value, 0).ToString("#,##0") & vbCrLf
        Msg_ = Msg_ & vbCrLf
        If AmirLibrary.Msg.Question(Msg_, "لغو آخرین عملیات چک") = MsgBoxResult.No Then Return False

        ' One connection and one transaction are shared by the header, detail and accounting
        ' objects, so their changes commit or roll back together.
        Dim CN As New SqlClient.SqlConnection(CnString)
        Dim tr As SqlClient.SqlTransaction
        Try
            CN.Open()
            tr = CN.BeginTransaction()

            Dim Max_RowID_ChequePayD_ As Int64

            Dim Obj_H As New SR_DatabaseLayer.Salesroom.ChequePayH(tr, CN)
            Dim Obj_D As New SR_DatabaseLayer.Salesroom.ChequePayD(tr, CN)
            ' Read before the detail delete, so the value reflects the rows as they were; it then
            ' selects the accounting document removed in the third step.
            Max_RowID_ChequePayD_ = Obj_D.Get_MaxRowID(ChequePayH_ID_)
            ' Each later step runs only while successfull_ is still True, so the first failure
            ' skips the remaining steps.
            If Obj_D.Delete_3(ChequePayH_ID_) = False Then successfull_ = False
            If successfull_ Then
                ' The header moves from archive to returned status, which removes it from this
                ' form's list on reload.
                If Obj_H.Update_Fix_ChequePayStatus_ID(ChequePayH_ID_, Enums.Fix_ChequePayStatus.CHEQUE_Returned) = False Then
                    successfull_ = False
                End If
            End If
            If successfull_ Then
                Dim Obj_DocHTemp As New SR_DatabaseLayer.Accounting.DocH(tr, CN)
                If Obj_DocHTemp.Delete_2(Enums.Fix_DocHType.ChequePayH, Max_RowID_ChequePayD_) = False Then
                    successfull_ = False
                End If
            End If
            ' Commit only when the detail delete, status update and document delete all reported
            ' success; otherwise roll back.
            If successfull_ Then
                tr.Commit()
                result = True
            Else
                tr.Rollback()
                result = False
            End If
        Catch ex As Exception
            ' An exception is logged and shown to the user, and the result is False.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function CancelLastOperation()", Err.Description)
            AmirLibrary.Msg.Err(Err.Description, "خطا")
            result = False
        Finally
            ' Closes and disposes the connection on every path.
            CN.Close()
            tr = Nothing
            CN.Dispose()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Allows the cancel only if the stored status is still CHEQUE_Archive. With no matching row
    ''' the status stays 0, and an unreadable value becomes -1; any value other than archive is
    ''' reported as a change by another user.
    ''' </summary>
    Private Function Validating_CancelLastOperation(ByVal ChequePayH_ID_ As Int64) As Boolean
        Try
            Dim Obj As New SR_DatabaseLayer.Salesroom.ChequePayH
            Dim dt As DataTable = Obj.Select_By_RowID(ChequePayH_ID_)
            Dim Fix_ChequePayStatus_ID_ As Enums.Fix_ChequePayStatus
            Fix_ChequePayStatus_ID_ = 0
            If dt.Rows.Count > 0 Then Fix_ChequePayStatus_ID_ = CType(GetNumericValue(dt.Rows(0).Item("Fix_ChequePayStatus_ID"), -1), Enums.Fix_ChequePayStatus)
            If Fix_ChequePayStatus_ID_ <> Enums.Fix_ChequePayStatus.CHEQUE_Archive Then
                AmirLibrary.Msg.Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & vbCrLf & "ادامه عملیات ممکن نیست", "خطا")
                Obj = Nothing
                dt.Dispose()
                Return False
            End If
            Obj = Nothing
            dt.Dispose()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function Validating_CancelLastOperation()", Err.Description)
            AmirLibrary.Msg.Err(Err.Description, "خطا")
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Settings"
    ''' <summary>
    ''' The same alternating-row settings are applied to both grids before the shared grid style.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
            ClsGeneral.SetDatagridviewStyle(GridEX2)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Throws when no search field is selected; the error is logged and nothing is saved.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequePayH_Archive = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#Region "Code Behind Designer"
    ''' <summary>
    ''' InitializeComponent must run first, because LoadProductSettings touches UcGridToolBar1.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Two of the product values apply the toolbar skin; the third leaves the toolbar as it is.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Fendebex

                Case Enums.ProductName.AmirGnj
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.WHR
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
