' Lists received-cheque headers for a date range and the status passed as PassedToBank, shows the
' detail rows of the current header in a second grid, and lets the user open a cash or bounce form
' for the selected cheque, view it, or undo its last operation. Fill_Grid reloads the main grid
' from the two date pickers and WhereCondition_, which either search control replaces. Each
' current-cell change then reloads the details through Fill_Grid_2. The undo runs access checks,
' then a staleness check against the database, then a confirmation, and only then one transaction
' over header and detail.
Imports AmirLibrary
Imports AmirLibrary.Msg
Imports System.Data.SqlClient

Imports AmirLibrary.AmirValidation
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.ErrorLog
Imports ValroBex.ClsGeneral
Imports SR_Common.Enums


Public Class FrmSelectChequeRecH_4
#Region "Properties , Methods , ...  for All Forms "

    ''' <summary>
    ''' Prefix for every log entry written by this form, so a logged error names the routine that
    ''' raised it.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectChequeRecH_4\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 for none; Fill_Grid uses it
    ''' to return to the same record after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest result of ChequeRecH.Select_All; it is bound to GridEX1 and copied for the report and
    ''' chart tables.
    ''' </summary>
    Dim dt_ As New DataTable
    ''' <summary>
    ''' Only read during load, and only when the application's view mode is Child.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' SQL fragment beginning with "and" so it can follow the query's fixed conditions;
    ''' FormLoadEvents sets it to "and (1=1)", so a value assigned before Load is replaced.
    ''' </summary>
    Private WhereCondition_ As String

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    ''' <summary>
    ''' Saving on close keeps the search field the user last chose; FormLoadEvents reads the same
    ''' setting back into ucWhere1.
    ''' </summary>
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

    ''' <summary>
    ''' The first Escape hides the floating search panel and only a second one closes the form;
    ''' Insert, F2 and F3 act only when the matching toolbar button is visible, so the keys follow
    ''' the toolbar's state.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        Me.UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        Me.UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        Me.UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fires on every current-cell change, including moves inside the same row, and each one
    ''' re-queries the detail grid.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        Fill_Grid_2()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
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

    ''' <summary>
    ''' A double-click opens the read-only view form.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#End Region

#Region "ucGridToolBar1 and ucWhere1, ..."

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
        Me.ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' The search result replaces the whole condition rather than adding to it.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The floating search panel hides itself before the reload.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Adds each row index to the selection; the button is disabled during the loop and re-enabled
    ''' in Finally, whether or not the loop fails.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False

            Dim i As Integer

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

    ''' <summary>
    ''' The grid is reloaded only when the undo committed, so it reflects the changed status.
    ''' </summary>
    Private Sub CancelLastOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelLastOperation.Click
        If CancelLastOperation() Then
            Fill_Grid()
        End If
    End Sub


    ''' <summary>
    ''' Opens the cash form for the current header, non-modally, after both access checks pass;
    ''' RowCount, CurrentRow and a negative RowIndex are each checked before any cell is read.
    ''' </summary>
    Private Sub btnPassCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCashCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As FrmNewChequeRecD_5
        Dim RowID_ As Int64

        ' An empty RowID cell becomes -1.
        RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        If IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub


        frm = New FrmNewChequeRecD_5
        With frm
            .ChequeRecH_ID_ = RowID_


            .CalledForm_ = Me
            ' The new form gets this form as Owner only when the setting is on.
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
        ' Only the local reference is dropped; the shown form stays open.
        frm = Nothing
    End Sub


    ''' <summary>
    ''' Same guards and access checks as the cash button, but opens the bounce form for the current
    ''' header.
    ''' </summary>
    Private Sub btnBounceCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBounceCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As FrmNewChequeRecD_6
        Dim RowID_ As Int64

        RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        If IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        frm = New FrmNewChequeRecD_6
        With frm
            .ChequeRecH_ID_ = RowID_

            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()

        End With
        frm = Nothing
    End Sub


#Region "FormLoadEvents"
    ''' <summary>
    ''' Fills the grid before the search controls, toolbar, access and grid styles are loaded, so
    ''' the first query runs with the default condition and today's dates; any failure in these
    ''' steps is logged and the rest of the sequence is skipped.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Child
                    If IsShowMaximized_ Then WindowState = FormWindowState.Maximized
                Case Enums.AppFormsViewMode.MDI
                    WindowState = FormWindowState.Normal
            End Select

            Set_ucf_Properties()

            With Me.UcGridToolBar1
                ' UniqName joins the form name with the current user's RowID, giving each user a
                ' distinct name, while the report name is the form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that is always true, so the appended text stays valid SQL when no search
            ' has been made.
            WhereCondition_ = "and (1=1)"

            ' Both dates passed to Select_All start as today's Persian-calendar date.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate


            Fill_Grid()

            Me.ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_4
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub Set_ucf_Properties()
    End Sub

    ''' <summary>
    ''' Use For Filling Grid Depend Of WhereCondition_ And current_RowID
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)

        Try
            ' The search button is disabled and the status label set, and DoEvents lets the label
            ' paint before the blocking query; Finally restores both even when the query fails.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current row must be captured before DataSource is replaced, because rebinding
            ' changes the current row.
            Set_current_RowID()

            With New ChequeRecH
                dt_ = .Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, Fix_ChequeRecStatus.PassedToBank, WhereCondition_)
                GridEX1.DataSource = dt_
                SetFastReportDataTable()
                ' Repositions the grid on the row whose RowID matches the one saved before the
                ' reload.
                GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub


    ''' <summary>
    ''' Resets to -1 first, so every early exit leaves "no row".
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub

    ''' <summary>
    ''' Works on a copy so removing columns does not affect dt_, which stays bound to GridEX1.
    ''' Internal ID columns are dropped, Persian captions are set on the rest, and the same table
    ''' goes to the toolbar's report and chart. If Select_All stops returning one of these columns,
    ''' Remove or the indexer fails and the exception reaches Fill_Grid's Catch after the grid is
    ''' already bound.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt_FastReport As DataTable
        Dim dc As DataColumnCollection

        dt_FastReport = dt_.Copy
        dc = dt_FastReport.Columns


        dc.Remove("RowID")
        dc.Remove("Person_ID")
        dc.Remove("Fix_RecordStatusType_ID")
        dc.Remove("Fix_ChequeRecStatus_ID")

        dc("FDate1").Caption = "تاریخ دریافت"
        dc("FDate2").Caption = "سررسید"
        dc("MDate1").Caption = "تاریخ دریافت میلادی"
        dc("MDate2").Caption = "سررسید میلادی"
        dc("ChequePrice").Caption = "مبلغ چک"
        dc("Regard").Caption = "بابت"
        dc("BankName").Caption = "نام بانک"
        dc("BranchName").Caption = "نام شعبه"
        dc("AccountNumber").Caption = "شماره حساب"
        dc("PageSerial").Caption = "شماره چک"
        dc("Person_ID_C").Caption = "کد پرداخت کننده چک"
        dc("Person_ID_N").Caption = "نام پرداخت کننده چک"

        dc("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
        dc("Fix_ChequeRecStatus_ID_N").Caption = "وضعیت چک"

        dc("InsertedBy_N").Caption = "کاربر ثبت کننده"
        dc("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
        dc("RowDesc").Caption = "توضیحات"

        ' Removed only after the display columns InsertedBy_N and UpdatedBy_N have their captions.
        dc.Remove("InsertedBy")
        dc.Remove("UpdatedBy")

        dc("FDateInsert").Caption = "تاریخ ثبت رکورد"
        dc("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
        dc("FTimeInsert").Caption = "زمان ثبت رکورد"
        dc("FTimeUpdate").Caption = "زمان ویرایش رکورد"
        dc("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
        dc("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
        dc("RowUpdateVersion").Caption = "نسخه رکورد"

        dc.Remove("UniqueIdentifierValue")
        dc.Remove("Branch_ID")
        dc.Remove("IsSend")

        dc = Nothing


        UcGridToolBar1.DataTableFastReport = dt_FastReport

        UcGridToolBar1.DataTableChart = dt_FastReport


    End Sub

    'Use For Filling Grid2 Depend Of GridEX1.CurrentRow.Cells("RowID").Value
    Public Sub Fill_Grid_2()
        ' This local shadows the field of the same name, so loading details does not disturb the
        ' position Fill_Grid restores; with no current row the query runs with -1 and an empty
        ' condition.
        Dim current_RowID As Int64 = -1
        If Not (IsNothing(GridEX1.CurrentRow)) Then
            If GridEX1.CurrentRow.RowIndex >= 0 Then
                current_RowID = GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
            End If
        End If

        Dim dt As DataTable
        With New ChequeRecD
            dt = .Select_All(current_RowID, "")
            GridEX2.DataSource = dt
        End With
    End Sub

    Private Sub ShowNewForm()

    End Sub

    Private Sub ShowEditForm()

    End Sub

    ''' <summary>
    ''' Opens the header form in ViewRecord mode; unlike the cash and bounce buttons it makes no
    ''' access checks. In MDI mode the form becomes a child of FrmMain, and in Child mode it gets
    ''' this form as owner only when that setting is on.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As FrmNewChequeRecH
        Dim RowID_ As Int64

        RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)


        frm = New FrmNewChequeRecH
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ViewRecord


            .RowID_ = RowID_


            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Child
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
        frm = Nothing
    End Sub

    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()

    End Sub


    ''' <summary>
    ''' Returns False on every early exit and on any failure, and True only after the transaction
    ''' commits; the caller reloads the grid only on True.
    ''' </summary>
    Private Function CancelLastOperation() As Boolean
        CancelLastOperation = False

        If GridEX1.RowCount = 0 Then Return CancelLastOperation
        If GridEX1.CurrentRow Is Nothing Then Return CancelLastOperation
        If GridEX1.CurrentRow.RowIndex < 0 Then Return CancelLastOperation

        Dim result As Boolean = False
        Dim IsAllOK_ As Boolean = True

        Dim ChequeRecH_ID_ As Int64

        ChequeRecH_ID_ = GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)

        ' Access is checked before the staleness check and the confirmation, so a refused user is
        ' never asked.
        If IsAccess_EditOtherUsersRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then Return CancelLastOperation
        If IsAccess_EditFixedRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then Return CancelLastOperation

        ' Stops when the status shown in the grid no longer matches the database.
        If Not (Validating_CancelLastOperation(ChequeRecH_ID_)) Then Return CancelLastOperation

        Dim s As String = ""
        s &= "آیا از لغو آخرین عملیات انجام گرفته بر روی چک انتخاب شده مطمئن هستید" & ControlChars.NewLine & ControlChars.NewLine

        s &= "شماره چک : " & GetStringValue(GridEX1.CurrentRow.Cells("PageSerial").Value, "") & ControlChars.NewLine
        ' Formatted with thousands separators, for example 1500000 shows as "1,500,000".
        s &= "مبلغ چک : " & GetNumericValue(GridEX1.CurrentRow.Cells("ChequePrice").Value, CDec(0)).ToString("#,##0") & ControlChars.NewLine
        s &= ControlChars.NewLine
        ' Answering No returns False before any database work.
        If Question(s, "لغو آخرین عملیات چک") = MsgBoxResult.No Then Return CancelLastOperation


        ' One connection and transaction are shared by the header and detail objects, so the
        ' delete and the status update commit or roll back together.
        Dim cn As New SqlConnection(CnString)
        Dim tr As SqlTransaction

        Try
            cn.Open()
            tr = cn.BeginTransaction
            Dim objChequeRecH As New ChequeRecH(tr, cn)
            Dim objChequeRecD As New ChequeRecD(tr, cn)

            Dim Existing_Fix_ChequeRecStatus_ID As Fix_ChequeRecStatus

            ' Read before Delete_3, so the decision below uses the status as it was before the
            ' last detail row is removed.
            Existing_Fix_ChequeRecStatus_ID = objChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_)


            'حذف آخرین سند
            If IsAllOK_ Then
                ' A failure here sets IsAllOK_ to False, which skips the status update and leads
                ' to a rollback.
                If Not objChequeRecD.Delete_3(ChequeRecH_ID_) Then IsAllOK_ = False
            End If

            ''بروزآوری رکورد چک اصلی
            If IsAllOK_ Then
                ' Only a cheque whose status is PassedToBank can be undone here; it reverts to
                ' Infrastructure1. Any other status makes the transaction roll back, which also
                ' undoes the delete already made. For example, a cheque whose detail status now
                ' reads bounced keeps both its detail row and its header status.
                Select Case Existing_Fix_ChequeRecStatus_ID
                    Case Fix_ChequeRecStatus.PassedToBank
                        If Not objChequeRecH.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, Fix_ChequeRecStatus.Infrastructure1) Then IsAllOK_ = False
                    Case Else
                        IsAllOK_ = False
                End Select
            End If

            If IsAllOK_ Then
                tr.Commit()
                result = True
            Else
                tr.Rollback()
                result = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function CancelLastOperation()", Err.Description)
            Err(ex.Message, "خطا")
            result = False
        Finally
            ' Runs on every path, so the connection is closed and disposed whether the transaction
            ' committed, rolled back or threw.
            cn.Close()
            tr = Nothing
            cn.Dispose()
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Uses its own ChequeRecD outside any transaction to compare the status the grid row was
    ''' loaded with against the status now stored; a difference means the cheque changed after the
    ''' grid was filled, so the user is told and the undo is refused.
    ''' </summary>
    Private Function Validating_CancelLastOperation(ByVal ChequeRecH_ID_ As Int64) As Boolean
        Try
            Dim objChequeRecD As New ChequeRecD
            Dim Cheque_Fix_ChequeRecStatus_ID_FromGrid As Fix_ChequeRecStatus
            Dim Cheque_Fix_ChequeRecStatus_ID_Current As Fix_ChequeRecStatus

            ' The grid cell is converted through GetNumericValue with -1 as the fallback before it
            ' is compared as a status.
            Cheque_Fix_ChequeRecStatus_ID_FromGrid = GetNumericValue(GridEX1.CurrentRow.Cells("Fix_ChequeRecStatus_ID").Value, -1)

            Cheque_Fix_ChequeRecStatus_ID_Current = objChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_)

            ' An empty status cell becomes -1, which counts as a mismatch unless the database call
            ' also yields -1. Any exception in this function is logged and it returns False.
            If Cheque_Fix_ChequeRecStatus_ID_FromGrid <> Cheque_Fix_ChequeRecStatus_ID_Current Then
                Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & ControlChars.NewLine & "ادامه عملیات ممکن نیست", "خطا")

                objChequeRecD = Nothing
                Return False
            End If

            objChequeRecD = Nothing

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function Validating_CancelLastOperation(...)", Err.Description)
            Err(ex.Message, "خطا")
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "LoadSettings and SaveSettings"

    ''' <summary>
    ''' Both grids take the same alternating-row settings and then the shared style.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            SetDatagridviewStyle(GridEX1)
            SetDatagridviewStyle(GridEX2)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SaveSettings()
        Try
            ' With no search field selected, SelectedItem is Nothing and the conversion throws;
            ' the exception is logged and the stored setting is not saved.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_4 = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString

            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

#End Region

#Region "SetUserAccess"

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Product settings are applied right after InitializeComponent, so the skin and images are in
    ''' place before Load fills the grid.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

#Region "LoadProductSettings"

    ''' <summary>
    ''' For one product value only the toolbar skin is set; for another the cash and bounce buttons
    ''' also get that product's images before the skin is set; any other product keeps the designer
    ''' defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.Charkheh
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Melvetia
                    btnCashCheque.Image = My.Resources.MelvetiaSkin_CashCheque
                    btnBounceCheque.Image = My.Resources.MelvetiaSkin_BounceCheque
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
