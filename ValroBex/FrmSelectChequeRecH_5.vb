' Lists received cheque headers for a date range and lets the user view a header, open the bounce
' form for it, or undo the last operation recorded on it. On load, the filter is set to a no-op
' condition and both date pickers to today, then Fill_Grid loads the headers into dt_, binds them
' to GridEX1 and gives a trimmed copy to the toolbar for reports and charts. Each move of the
' current cell in GridEX1 reloads GridEX2 with the detail rows of the selected header. Both search
' controls replace WhereCondition_ wholesale and refill the header grid. Cancelling the last
' operation runs the detail delete, the header status change and the accounting document delete in
' one SQL transaction, which commits only if every step reports success.
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary.AmirValidation

Public Class FrmSelectChequeRecH_5

    ''' <summary>
    ''' Put in front of the routine name in every ErrorLog and TraceLog call, so log entries show
    ''' which form and routine wrote them.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                                            "Public Class " & _
                                                             "FrmSelectChequeRecH_5\" '\ به عنوان کاراکتر جداکننده استفاده می شود

    ''''''''''''''''''''''''''''''''''''''' Data Members ''''''''''''''''''''''''''''''''''''''''''
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Holds the last header result from Fill_Grid and is the table bound to GridEX1;
    ''' SetFastReportDataTable works on a copy of it so that removing columns never touches the
    ''' bound grid.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only once, in FormLoadEvents, and only in MDI child mode, so it must be set before the
    ''' form is shown to have any effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' A SQL fragment passed verbatim to ChequeRecH.Select_All; the initial value starts with
    ''' "and", so every value placed here must also be a clause that can be appended after an
    ''' existing condition.
    ''' </summary>
    Private WhereCondition_ As String
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''' Properties ''''''''''''''''''''''''''''''''''''''''''''
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this before the form loads has no lasting effect, because FormLoadEvents overwrites
    ''' the field with "and (1=1)" before the first Fill_Grid.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''' Event Handlers ''''''''''''''''''''''''''''''''''''''''''''

#Region " ThisForm_* "
    ''' <summary>
    ''' Persists the search field chosen in ucWhere1; any failure is only logged, so closing the
    ''' form never raises an error.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' All load work is in FormLoadEvents, which has its own handler; this outer Try only catches
    ''' what escapes it.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape works in two stages: while the ucWhere2 search panel is visible it only hides the
    ''' panel, and a second Escape closes the form. Insert, F2 and F3 fire only when the matching
    ''' toolbar button is visible, so hiding a button also disables its shortcut.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode

                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region " GridEx1 "
    ''' <summary>
    ''' Runs on every current-cell change, including moves between cells of the same row, so the
    ''' detail query in Fill_Grid_2 runs again even when the header has not changed.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        Fill_Grid_2()
    End Sub

    ''' <summary>
    ''' The RowCount checks keep MoveFirst and MoveLast from running on an empty grid.
    ''' </summary>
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
    ''' A double-click opens the read-only view, the same as F3 or the toolbar's View button, but
    ''' without the visibility check that F3 applies.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region " UcGridToolBar1 "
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
    ''' Toggles the second search panel; ucWhere2_Search_Click and ucWhere2_Close_Click hide it
    ''' again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region " UcWhere1 "
    ''' <summary>
    ''' The new clause replaces the old one, not added to it, and Fill_Grid still applies the two
    ''' date pickers, so the result is that clause within the chosen dates.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
#End Region

#Region " UcWhere2 "
    ''' <summary>
    ''' Hides the panel before refilling, so the grid is visible while Fill_Grid shows its progress
    ''' text.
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

#Region " ButtonItems "
    ''' <summary>
    ''' Adds each row index to the selection one at a time; the button stays disabled during the
    ''' loop, and the Finally enables it again even if an exception is swallowed partway through.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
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

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

    ''' <summary>
    ''' Refills only when the cancel committed, so the grid shows the reverted status and Fill_Grid
    ''' puts the cursor back on the same RowID.
    ''' </summary>
    Private Sub CancelLastOperation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelLastOperation.Click

        If CancelLastOperation() = True Then
            Fill_Grid()
        End If

    End Sub
    ''' <summary>
    ''' Uses the same three guards as ShowViewForm, so nothing happens on an empty grid or without a
    ''' current data row. Both permission checks must pass before FrmNewChequeRecD_7 opens with the
    ''' header id and this form as caller; unlike ShowViewForm, the owner is set from
    ''' IsFormOwnerActive whatever the view mode.
    ''' </summary>
    Private Sub btnBounceCheque_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBounceCheque.Click

        '''''''''''''''''''''''''''''''''''''''''''
        If GridEX1.RowCount = 0 Then Return
        If GridEX1.CurrentRow Is Nothing Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return
        ''''''''''''''''''''''''''''''''''''''''''

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ChequeRecH_ID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Is_Access_EditOtherUsersRecords
        If Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then
            Exit Sub
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Is_Access_EditFixedRecords
        If Functions.IsAccess_EditFixedRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then
            Exit Sub
        End If

        Dim NewForm As New FrmNewChequeRecD_7
        With NewForm
            .ChequeRecH_ID_ = ChequeRecH_ID_
            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With

    End Sub
#End Region

#Region " Forms_Events "
    ''' <summary>
    ''' The order matters: window state and toolbar identity are set first, the filter and both
    ''' dates are set before the first Fill_Grid, the search controls load after the data is bound,
    ''' and LoadSettings comes last so the grid styling applies to the populated grids.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            Fill_Combo()

            Select Case My.Settings.AppFormsViewMode
                Case Enums.Enums_AppFormsViewMode.MDI_Child_Form
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.Enums_AppFormsViewMode.InMdi_NewWindow
                    Me.WindowState = FormWindowState.Normal
            End Select

            Set_ucf_Properties() ' must be called before Fill_Grid

            With UcGridToolBar1
                ' UniqName includes the current user's RowID, so the toolbar gets a different name
                ' for each logged-in user, while UniqNameReport is the form name alone and is the
                ' same for all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' "and (1=1)" is always true, so the first load is limited only by the dates and by
            ' what Select_All applies itself.
            WhereCondition_ = "and (1=1)"
            ' Both pickers start at today's date, so the first load covers only a single day until
            ' the user widens the range.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate

            Fill_Grid()
            ' The saved default search field is assigned before UserControl_Load, so the control
            ' can apply it while loading; SaveSettings writes the same setting back when the form
            ' closes.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_5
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

    Private Sub Set_ucf_Properties()

    End Sub

#End Region

#Region " Grid_Filling "
    ''' <summary>
    ''' Disables searching while it runs, notes the current RowID before rebinding, queries the
    ''' headers for the picked dates with the Spend_Card status and the current condition, binds the
    ''' result, passes a trimmed copy to the toolbar, and finally uses Find to reselect the row with
    ''' the saved RowID. If that row is no longer in the result, or the saved id is -1, Find matches
    ''' nothing and the grid keeps its default position.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Begin)

        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Processes pending window messages so the progress label paints before the query
            ' blocks the UI thread; this also lets other queued input run in the middle of a
            ' refresh.
            My.Application.DoEvents()

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Set_current_RowID()
            ''''''''''''''''''''''''''''''''''''''''''''''''''

            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim obj As New ChequeRecH
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            dt_ = obj.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, Enums.Fix_ChequeRecStatus.Spend_Card, WhereCondition_)
            ''''''''''''''''''''''''''''''''''''''''''
            GridEX1.DataSource = dt_
            ' Runs after the grid is bound; if the query result lacks a column this method removes
            ' or captions, the exception goes to the Catch below and the Find that follows is
            ' skipped.
            SetFastReportDataTable()
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            ''''''''''''''''''''''''''''''''''''''''''

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub

    ''' <summary>
    ''' Resets the field to -1 first, so every early return leaves -1 and Fill_Grid then selects no
    ''' particular row.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Return
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return
        ''''''''''''''''''''''''''''''''''''''''''''''
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    ''' <summary>
    ''' Works on a copy of dt_, because the bound grid needs the id and status columns that are
    ''' removed here. The same trimmed table goes to both the report and the chart, with Persian
    ''' captions for display.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            .Remove("RowID")

            ' DataColumnCollection.Remove throws when the column is missing, and Item returns
            ' Nothing for an unknown name, so the caption lines fail as well; every name used here
            ' must be in the Select_All result.
            .Remove("Person_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Fix_ChequeRecStatus_ID")

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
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
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            .Remove("InsertedBy")
            ' The user ids are removed only after their "_N" name columns have been given
            ' captions; the names are kept for display and the raw ids are dropped.
            .Remove("UpdatedBy")
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
            .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
            .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"
            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
            .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
            .Item("RowUpdateVersion").Caption = "نسخه رکورد"
            '''''''''''''''''''''''''''''''''''''''''''''''''''
            ' حذف شود
            .Remove("UniqueIdentifierValue")
            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''
            .Remove("Branch_ID")
            .Remove("IsSend")
            '''''''''''''''''''''''''''''''''''''''''''''''''
        End With

        ' Both toolbar properties are given the same DataTable object, not two separate copies.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Loads the details of the current header into GridEX2. With no current row, or a group or
    ''' new-item row whose RowIndex is negative, the id stays -1 and is still passed to
    ''' ChequeRecD.Select_All with an empty condition.
    ''' </summary>
    Public Sub Fill_Grid_2()

        Dim ChequeRecH_ID_ As Int64 = -1
        If IsNothing(GridEX1.CurrentRow) = False Then
            If GridEX1.CurrentRow.RowIndex >= 0 Then
                ChequeRecH_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            End If
        End If

        Dim tmp As DataTable
        Dim obj As New ChequeRecD
        tmp = obj.Select_All(ChequeRecH_ID_, "")
        GridEX2.DataSource = tmp
        ' Only drops the local reference; the table bound to GridEX2 is not affected.
        obj = Nothing

    End Sub

#End Region

#Region " Methods "
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ShowNewForm()

    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ShowEditForm()

    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ShowViewForm()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If GridEX1.RowCount = 0 Then Return
        ' With no current row or a negative RowIndex, no view form is opened.
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        Dim ChequeRecH_ID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim NewForm As New FrmNewChequeRecH
        With NewForm
            .CalledForm_ = Me
            ' Opens FrmNewChequeRecH in View mode for the selected header, with this form as
            ' caller.
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = ChequeRecH_ID_
            ' As an MDI child the form gets this form as owner only if IsFormOwnerActive is set;
            ' in InMdi_NewWindow mode it becomes a child of FrmMain; any other mode sets neither.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.Enums_AppFormsViewMode.MDI_Child_Form
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case Enums.Enums_AppFormsViewMode.InMdi_NewWindow
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub DeleteRecord()

    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Fill_Combo()

    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function CancelLastOperation() As Boolean

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If GridEX1.RowCount = 0 Then Return False
        ' Returns False without a message when there is no current data row.
        If GridEX1.CurrentRow Is Nothing Then Return False
        If GridEX1.CurrentRow.RowIndex < 0 Then Return False
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim Result As Boolean = False
        ' Every write step below checks this flag, so the first failing step skips all the steps
        ' after it and the transaction is rolled back.
        Dim SucceedFlag As Boolean = True
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ChequeRecH_ID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Is_Access_EditOtherUsersRecords
        If Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then
            Return False
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Is_Access_EditFixedRecords
        If Functions.IsAccess_EditFixedRecords("ChequeRecH", ChequeRecH_ID_, True) = False Then
            Return False
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Validating_CancelLastOperation(ChequeRecH_ID_) = False Then Return False
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim Message As String = ""
        ' The prompt shows the grid's cheque number and amount; the amount uses "#,##0", so
        ' 1500000 is shown as "1,500,000", and an empty or non-numeric cell shows "0".
        Message += "آیا از لغو آخرین عملیات انجام گرفته بر روی چک انتخاب شده مطمئن هستید" & vbCrLf & vbCrLf
        Message += "شماره چک : " & AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.CurrentRow.Cells("PageSerial").Value, "") & vbCrLf
        Message += "مبلغ چک : " & AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("ChequePrice").Value, 0).ToString("#,##0") & vbCrLf

        Message += vbCrLf
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If AmirLibrary.Msg.Question(Message, "لغو آخرین عملیات چک") = MsgBoxResult.No Then Return False

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction
        Try
            cn.Open()
            Tr = cn.BeginTransaction

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim obj_ChequeRecH As New ChequeRecH(Tr, cn)
            ' Both data objects share the same transaction and connection, so their writes, and
            ' the DocH delete below, commit or roll back together.
            Dim obj_ChequeRecD As New ChequeRecD(Tr, cn)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim DocH_ID_ As Int64 = obj_ChequeRecD.Get_MaxRowID(ChequeRecH_ID_)
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim Fix_ChequeRecStatus_ID As Enums.Fix_ChequeRecStatus = obj_ChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_)
            '-------------------------------------------------------------------------
            '   delete last operation
            '-------------------------------------------------------------------------
            If SucceedFlag = True Then
                If obj_ChequeRecD.Delete_3(ChequeRecH_ID_) = False Then
                    SucceedFlag = False
                End If
            End If
            '-----------------------------------------------------------------
            If SucceedFlag = True Then
                ' Only the Spend_Card status can be undone here; any other status sets the flag to
                ' False, rolls back the detail delete and returns False with no message to the
                ' user.
                Select Case Fix_ChequeRecStatus_ID
                    Case Enums.Fix_ChequeRecStatus.Spend_Card
                        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        ' back to : Enums.Fix_ChequeRecStatus.Have_Card
                        If obj_ChequeRecH.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.Have_Card) = False Then
                            SucceedFlag = False
                        End If
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        ' set Fix_DocHType to deleted
                        If SucceedFlag = True Then
                            Dim obj_DocH As New Accounting.DocH(Tr, cn)
                            ' Deletes the ChequeRec accounting document whose id was read from the
                            ' detail rows before Delete_3.
                            If obj_DocH.Delete_2(Enums.Fix_DocHType.ChequeRec, DocH_ID_) = False Then
                                SucceedFlag = False
                            End If
                        End If
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Case Else
                        SucceedFlag = False
                        Exit Select
                End Select

            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If SucceedFlag = True Then
                ' Commit happens only when all three writes reported success; Result stays False
                ' on every other path.
                Tr.Commit()
                Result = True
            Else
                ' A step that returned False leads here, and the detail delete and any header
                ' status change are undone.
                Tr.Rollback()
                Result = False
            End If

        Catch ex As Exception
            ''''''''''''''''''''''''''''''''''''
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function CancelLastOperation()", Err.Description)
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            ' If an exception occurred after BeginTransaction, there is no explicit Rollback;
            ' closing the connection here discards the uncommitted transaction, and Result stays
            ' False.
            cn.Close()
            Tr = Nothing
            cn.Dispose()
            ''''''''''''''''''''''''''''''''
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''
        Return Result
    End Function

    ''' <summary>
    ''' Compares the status held in the grid row with the current status from the database. For
    ''' example, if the grid shows Spend_Card but the database now returns Have_Card, the user sees
    ''' the "changed by another user" error and the method returns False.
    ''' </summary>
    Private Function Validating_CancelLastOperation(ByVal ChequeRecH_ID_ As Int64) As Boolean
        Try

            Dim obj As New ChequeRecD

            ' A missing or non-numeric status cell becomes -1, which cannot match a real status
            ' from the database, so the check fails.
            Dim Fix_ChequeRecStatus_ID_Grid As Enums.Fix_ChequeRecStatus = CInt(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Fix_ChequeRecStatus_ID").Value, -1))
            Dim Fix_ChequeRecStatus_ID_DB As Enums.Fix_ChequeRecStatus = obj.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_)

            If Fix_ChequeRecStatus_ID_Grid <> Fix_ChequeRecStatus_ID_DB Then
                AmirLibrary.Msg.Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & vbCrLf & "ادامه عملیات ممکن نیست", "خطا")
                obj = Nothing
                Return False
            End If

            obj = Nothing

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function Validating_CancelLastOperation(...)", Err.Description)
            AmirLibrary.Msg.Err(ex.Message, "خطا")
            ' Any exception counts as a failed validation, so CancelLastOperation stops before
            ' asking the user.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Applies the same alternating-row settings to both grids, then the shared grid style;
    ''' FormLoadEvents calls this last, after the first data binding.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            ' GridEX1
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' GridEX2
            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)
            ClsGeneral.SetDatagridviewStyle(Me.GridEX2)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_5 = Me.ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SetUserAccess()
        Try

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' LoadProductSettings changes the toolbar and a button, so it must run after
    ''' InitializeComponent has created them.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try

            ' A product value that is not listed here leaves the skin and button image set in the
            ' designer unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Melvetia
                    ' Only Melvetia replaces the bounce button image. Both products apply the
                    ' toolbar skin.
                    btnBounceCheque.Image = My.Resources.MelvetiaSkin_BounceCheque
                    UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
