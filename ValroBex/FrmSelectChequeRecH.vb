' Lists received cheque headers that are still not cashed, within a date range and an optional
' search filter, and lets the user add, edit, view, delete or run cash, bounce, disburse and
' deposit actions on them. Fill_Grid is the single refresh path: the load sequence, both search
' controls and a committed delete all go through it. It reads the two date controls and
' WhereCondition_, binds the result to GridEX1, and hands a trimmed, captioned copy to the toolbar
' for reports and charts. Every action that opens another form first reads the current row's RowID
' and passes it on with this form as CalledForm_. Rights checks also set which toolbar buttons and
' keyboard shortcuts are available.
Imports SR_Common
Imports SR_Common.PublicVariables

Public Class FrmSelectChequeRecH

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectChequeRecH\"

    ''' <summary>
    ''' RowID of the row that was current before the last refresh. Fill_Grid uses it to put the
    ''' cursor back on that row after rebinding; -1 means no row was current.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Last result of the header query. SetFastReportDataTable works on a copy of it, so the grid's
    ''' own columns stay whole.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only during load, and only when AppFormsViewMode is 0; in MDI mode the window is always
    ''' set to Normal.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' FormLoadEvents overwrites this with the match-all default, so a value set before the form
    ''' loads never reaches the first query. Only later searches replace it.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#Region "--------------- Form Events ---------------" '****************************************************************************************************
    ''' <summary>
    ''' Saves the chosen default search field on close. A failure is logged and does not block
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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
    ''' Escape first hides the pop-up search panel, and only a second Escape closes the form.
    ''' Insert, F2 and F3 act only when the matching toolbar button is visible, so a button hidden
    ''' by SetUserAccess also disables its shortcut.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then ucWhere2.Visible = False : Exit Sub
                    Me.Close()
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click() : Exit Sub
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click() : Exit Sub
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click() : Exit Sub
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region '********************************************************************************************************************************************
#Region "--------------- Grid Events ---------------" '******************************************************************************************
    ''' <summary>
    ''' Home and End jump to the first or last grid row. The RowCount check keeps an empty grid from
    ''' being moved.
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
    ''' A double click follows the same path as the Edit button, including its access and row
    ''' checks.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region '************************************************************************************************************************************************
#Region "--------------- UcGridToolBar1 Events ---------------" '******************************************************************************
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
    ''' Toggles the second search panel. Running a search from it hides the panel again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region '************************************************************************************************************************************************
#Region "--------------- ucWhereBuilder Events ---------------" '**************************************************************************
    ''' <summary>
    ''' The where clause from the search control replaces the whole filter, not just adds to it, and
    ''' the grid is refilled right away. The date range still comes from the two date controls.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' Same as the inline search, but the panel is hidden before the refill so it does not cover
    ''' the grid while the query runs.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region '************************************************************************************************************************************************
    '************************************************************************************************************************************************
#Region "--------------- btnSelectAll Events ---------------" '****************************************************************************
    ''' <summary>
    ''' Adds every grid row index to the selection, for example before DeleteRecord. The inner Catch
    ''' swallows any error, so a failure partway leaves a partial selection. The outer Finally
    ''' always re-enables the button.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Dim ii As Integer
            Try
                btnSelectAll.Enabled = False
                For ii = 0 To GridEX1.RowCount - 1
                    GridEX1.SelectedItems.Add(ii)
                Next
            Catch ex As Exception
            End Try
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
#End Region '************************************************************************************************************************************************

#Region "--------------- btnPrint Events ---------------" '*********************************************************************************
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub
#End Region '************************************************************************************************************************************************

#Region "--------------- btnPassCheque Events ---------------" '****************************************************************************
    ''' <summary>
    ''' Opens the cash-action detail form for the current header. Three guards stop on an empty
    ''' grid, no current row or a non-data row. If the cell is not numeric, RowID becomes -1. The
    ''' two checks on ChequeRecH, for rights over other users' records and over fixed records, must
    ''' both pass before the form is created.
    ''' </summary>
    Private Sub btnPassCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCashCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        ' Unlike the header forms, this form never gets MdiParent in MDI mode; only the owner
        ' setting applies.
        Dim frm As New FrmNewChequeRecD_1

        With frm
            .ChequeRecH_ID_ = RowID_
            .CalledForm_ = Me
            '---- Set Child form Owner ----------------------------------------------
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            '---- Show Child form ---------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
#End Region
#Region "--------------- btnBounceCheque Events ---------------" '****************************************************************************
    ''' <summary>
    ''' Same guard and access sequence as the cash action, but it opens the bounce-action detail
    ''' form for the current header.
    ''' </summary>
    Private Sub btnBounceCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBounceCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        Dim frm As New FrmNewChequeRecD_2

        With frm
            .ChequeRecH_ID_ = RowID_
            .CalledForm_ = Me
            '---- Set Child form Owner ----------------------------------------------
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            '---- Show Child form ---------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
#End Region
#Region "--------------- btnDisburseCheque Events ---------------" '****************************************************************************
    ''' <summary>
    ''' Same guard and access sequence as the cash action, but it opens the disburse-action detail
    ''' form for the current header.
    ''' </summary>
    Private Sub btnDisburseCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisburseCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        Dim frm As New FrmNewChequeRecD_3

        With frm
            .ChequeRecH_ID_ = RowID_
            .CalledForm_ = Me
            '---- Set Child form Owner ----------------------------------------------
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            '---- Show Child form ---------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
#End Region
#Region "--------------- btnDepositCheque Events ---------------" '****************************************************************************
    ''' <summary>
    ''' Same guard and access sequence as the cash action, but it opens the deposit-action detail
    ''' form for the current header.
    ''' </summary>
    Private Sub btnDepositCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDepositCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        Dim frm As New FrmNewChequeRecD_4

        With frm
            .ChequeRecH_ID_ = RowID_
            .CalledForm_ = Me
            '---- Set Child form Owner ----------------------------------------------
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            '---- Show Child form ---------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
#End Region
    '************************************************************************************************************************************************
#Region "--------------- Form Fill_Grid and ShowNewForm/ShowEditForm/ShowViewForm/DeleteRecord ---------------" '****************************************************************************
    ''' <summary>
    ''' Load sequence. The order matters: the toolbar needs its per-user name and connection before
    ''' loading, and the filter and both dates must be set before the first Fill_Grid. The default
    ''' search field must be set before ucWhere1 loads. Access flags are applied last, after the
    ''' toolbar's own load.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            '---- Set Form Show Style ---------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case 0 'Child Form
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized

                Case 1 'MDI Form
                    Me.WindowState = FormWindowState.Normal

            End Select

            Set_ucf_Properties()

            '---- Initialize and Set ucGridToolBar ------------------------------------------------
            With UcGridToolBar1
                ' Appending the current user's RowID gives each user a separate name for the
                ' toolbar's stored state on this form.
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With

            ' 1=1 is true for every row, so the first load shows all not-cashed cheques in the
            ' date range.
            WhereCondition_ = "and (1=1)"

            ' Both ends of the range start at today's Farsi date, so the first list covers one day
            ' only.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate

            Fill_Grid()

            '---- Set Default Search Field fields -------------------------------------------------
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH
            '---- Call UserControl_Load ----------------------------------------------------
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            '---- Load User Settings and Set User Access -----------------------------------------
            Me.LoadSettings()
            Me.SetUserAccess()

            Exit Sub
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
    End Sub
    ''' <summary>
    ''' Public refresh. DeleteRecord also calls it after a commit that removed rows. Search is
    ''' disabled and a progress caption is shown while it runs. DoEvents lets the caption paint
    ''' before the blocking query. The Finally always clears the caption and re-enables search, even
    ''' when the query throws.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Begin)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current row must be captured before DataSource is replaced, because rebinding
            ' resets the grid's cursor.
            Set_current_RowID()

            Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH
            ' Only headers in the not-cashed status are listed, between the two dates and filtered
            ' by WhereCondition_. Cashed cheques drop out of this form on the next refresh.
            dt_ = ChequeRecH_.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, SR_Common.Enums.Fix_ChequeRecStatus.Cheque_Not_Cashed, WhereCondition_)

            GridEX1.DataSource = dt_

            'Set FastReprotDataTable
            SetFastReportDataTable()

            ' Looks up the saved RowID in the new data to restore the cursor. If
            ' SetFastReportDataTable throws first, this step is skipped and the error is logged by
            ' the Catch.
            GridEX1.Find(GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End)
    End Sub
    ''' <summary>
    ''' Resets to -1 first, so every early exit leaves "no row" rather than a stale ID from an
    ''' earlier refresh.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
    End Sub
    ''' <summary>
    ''' Builds the report and chart table from a copy of dt_, so removing columns does not touch the
    ''' grid. Key and internal columns are dropped and the rest get Persian captions for report
    ''' headers. Every named column must exist in the query result; a missing one throws and stops
    ''' Fill_Grid's row restore.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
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

            ' The user ID columns are dropped only here, after their name columns have been
            ' captioned, so reports show names and not IDs.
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

        ' The same trimmed table feeds both the report and the chart output of the toolbar.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub
    ''' <summary>
    ''' Opens an empty header form after the add-rights check. The checked code is the same one
    ''' SetUserAccess uses to show the New button. In child mode the owner depends on a setting; in
    ''' MDI mode the form is placed under the main window.
    ''' </summary>
    Private Sub ShowNewForm()
        'Check New Access
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5019, True) = False Then Exit Sub

        '---- Create and Open New Form ---------------------------------------------------------------------
        Dim frm As New FrmNewChequeRecH

        With frm
            '---- Set CalledForm ------------------------------------------------
            .CalledForm_ = Me

            Select Case My.Settings.AppFormsViewMode
                Case 0 'Child Form
                    '---- Set Child form Owner ----------------------------------------------
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1 'MDI Form
                    .MdiParent = FrmMain
            End Select

            .Show()     '---- Show Child form ---------------------------------------------------
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' The edit-rights check runs before the row guards, so a user without rights gets stopped even
    ''' on an empty grid. The record-level checks then need a valid RowID, so they come after the
    ''' guards. The header form opens in EditMode on that RowID.
    ''' </summary>
    Private Sub ShowEditForm()
        'Check Edit Access
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, True) = False Then Exit Sub

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        '---- Check AccessLevel and Other Users Edit Rights and Record Fixed Status ------------------------
        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", RowID_, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("ChequeRecH", RowID_, True) = False Then Exit Sub

        '---- Create and Open Edit Form --------------------------------------------------------------------
        Dim frm As New FrmNewChequeRecH

        With frm
            '---- Set CalledForm and FormMode and EditRowID ------------------------------------------------
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.EditMode
            .RowID_ = RowID_

            Select Case My.Settings.AppFormsViewMode
                Case 0 'Child Form
                    '---- Set Child form Owner ----------------------------------------------
                    If My.Settings.IsFormOwnerActive Then .Owner = Me

                Case 1 'MDI Form
                    .MdiParent = FrmMain

            End Select
            .Show()     '---- Show Child form ---------------------------------------------------
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' View needs no rights check on this path. It uses the same row guards and opens the header
    ''' form in ViewMode on the current RowID.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)

        '---- Create and Open View Form --------------------------------------------------------------------
        Dim frm As New FrmNewChequeRecH

        With frm
            '---- Set CalledForm and FormMode and EditRowID ------------------------------------------------
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.ViewMode
            .RowID_ = RowID_
            '-----------------------------------------------------------------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case 0 'Child Form
                    '---- Set Child form Owner ----------------------------------------------
                    If My.Settings.IsFormOwnerActive Then .Owner = Me

                Case 1 'MDI Form
                    .MdiParent = FrmMain

            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Deletes all selected headers in one SQL transaction on its own connection. For each row it
    ''' deletes the detail records, then the linked accounting document of the
    ''' OpenCloseCashBankBalance type keyed by the header RowID, then the header. The first failure
    ''' stops the loop and everything is rolled back, rows already deleted in this run included.
    ''' Example: 3 selected, the third header delete fails. The loop exits with a count of 2, the
    ''' rollback undoes both, and no count message is shown.
    ''' </summary>
    Private Sub DeleteRecord()
        'Check Delete Access
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7019, True) = False Then Exit Sub

        Dim cntSelectedItems As Integer = GridEX1.SelectedItems.Count
        Dim err As String = ""

        If cntSelectedItems = 0 Then Exit Sub

        Dim con As New SqlClient.SqlConnection(CnString)

        Dim RowID_ As Long
        Dim Count_DelredRecords As Integer = 0
        Dim IsDeleteError As Boolean = False

        ' The connection and transaction are opened before the user confirms. The Finally is what
        ' closes and disposes them on every path.
        con.Open()
        Dim trans As SqlClient.SqlTransaction = con.BeginTransaction
        Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH(trans, con)
        Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD(trans, con)

        ' The progress bar counts one step per selected row and moves only after a row's three
        ' deletes all succeed.
        With ProgressBarItem1
            .Visible = True
            .Maximum = cntSelectedItems
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Declining leaves through Exit Sub inside the Try, so the Finally still runs. With
            ' IsDeleteError False, the empty transaction is committed, the count of 0 shows no
            ' message, and the connection is closed.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub


            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(item.GetRow.Cells.Item("RowID").Value, -1)

                'Delete Detail Records
                If ChequeRecD_.Delete_2(RowID_) = False Then
                    ' Of the failed delete results, only this one sets a message. Failures in the DocH or header delete roll
                    ' back without one.
                    IsDeleteError = True
                    ' Moves the grid to the row that failed, so the user can see which cheque
                    ' blocked the delete.
                    GridEX1.MoveTo(item.GetRow)
                    err = "برای چک انتخاب شده وضعیت ثبت شده است ،امکان حذف وجود ندارد"
                    Exit Try
                End If

                'Delete Master Record
                Dim DocH_ As New SR_DatabaseLayer.Accounting.DocH(trans, con)
                If DocH_.Delete_2(SR_Common.Enums.Fix_DocHType.OpenCloseCashBankBalance, RowID_) = False Then
                    IsDeleteError = True
                    Exit Try
                End If
                If ChequeRecH_.Delete_(RowID_) = True Then
                    Count_DelredRecords += 1
                Else
                    IsDeleteError = True
                    GridEX1.MoveTo(item.GetRow)
                    Exit Try
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()

                My.Application.DoEvents()
            Next
        Catch ex As Exception
            IsDeleteError = True
            LastErrorDesc_ = ex.Message
            err = ex.Message
        Finally
            ' Commit only when no step failed. The grid is refilled only when rows were really
            ' removed, so a declined or empty run does not trigger a query.
            If IsDeleteError = False Then
                trans.Commit()
                If Count_DelredRecords > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & Count_DelredRecords.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                trans.Rollback()
                If err.Trim.Length > 0 Then AmirLibrary.Msg.Err(err, "خطا")
            End If

            con.Close()
            con.Dispose()
            trans.Dispose()

            ChequeRecH_ = Nothing
            ChequeRecD_ = Nothing

            ProgressBarItem1.Visible = False
        End Try
    End Sub
    Private Sub Fill_Combo()
    End Sub
#Region "--------------- Load and Save Settings -------------------------------------------------" '*******************************************************
    ''' <summary>
    ''' Applies the user's alternating-row color settings, then the shared grid style. Called near
    ''' the end of the load sequence, after the first fill.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the search field chosen in ucWhere1 as the default for the next load. If nothing is
    ''' selected, SelectedItem is Nothing and the call throws. The error is logged and the previous
    ''' default is kept.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region '************************************************************************************************************************************************
    ''' <summary>
    ''' Sets button visibility from rights checks without showing messages. New, Edit and Delete
    ''' each use their own code. All four cheque-action buttons use the edit code, so edit rights
    ''' decide every status action. View is not changed here.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5019, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7019, False)

            btnCashCheque.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, False)
            btnBounceCheque.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, False)
            btnDepositCheque.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, False)
            btnDisburseCheque.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6019, False)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region '************************************************************************************************************************************************

    ''' <summary>
    ''' LoadProductSettings touches buttons and the toolbar, so it must run after
    ''' InitializeComponent has created them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Chooses button images and the toolbar skin by product. The first product value only sets the
    ''' toolbar skin. The second also swaps in its own images for the four cheque-action buttons.
    ''' Any other value leaves the designer images and the default skin.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case SR_Common.Enums.ProductName.SalesroomSoft
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.MelvetiaSoft
                    btnCashCheque.Image = My.Resources.MelvetiaSkin_CashCheque
                    btnBounceCheque.Image = My.Resources.MelvetiaSkin_BounceCheque
                    btnDisburseCheque.Image = My.Resources.MelvetiaSkin_DisburseCheque
                    btnDepositCheque.Image = My.Resources.MelvetiaSkin_DepositCheque

                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
