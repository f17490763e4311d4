' A Windows Forms screen that lists simple documents of one type between two dates, and lets the
' user add, edit, view, select and delete them. On load it fills the document-type combo, sets up
' the toolbar, runs a first Fill_Grid with an always-true filter, and only then lets combo changes
' trigger a reload. Fill_Grid is the single refresh path: the search panels, the combo, and a
' successful delete all set WhereCondition_ or the type and then call it. New, edit and delete are
' gated by IsAccess codes chosen per document type. Delete removes each selected document and its
' accounting header inside one SQL transaction.
Imports System.Data.SqlClient
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting
Imports SR_Common
Imports SR_Common.Enums
Imports AmirLibrary

''' <summary>
''' Grid, toolbar, search controls and combo come from the designer part of this class; this part
''' holds the behaviour.
''' </summary>
Public Class FrmSelectSimpleDoc


#Region " CTR + Dispose + Load "
    ''' <summary>
    ''' LoadProductSettings runs here, after InitializeComponent and before the Load event, so the
    ''' toolbar skin is set before the form is first shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub
#End Region

#Region " Local Constant Values "
    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog location string written by this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectSimpleDoc\"
#End Region

#Region "Properties"

    ''' <summary>
    ''' RowID of the grid row that was current before the last refresh; -1 means none, and Fill_Grid
    ''' uses it to put the cursor back after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last table returned by SimpleDoc.Select_All and bound to the grid; SetFastReportDataTable
    ''' works on a copy of it.
    ''' </summary>
    Private dt_ As DataTable = New DataTable
    ''' <summary>
    ''' Set by the caller before the form loads; any value above -1 makes Fill_Combo preselect that
    ''' document type and disable the combo.
    ''' </summary>
    Public cboFix_SimpleDocType_SelectedValue_ As Int32 = -1

    ''' <summary>
    ''' Stays False until FormLoadEvents has done its first Fill_Grid, so binding the combo in
    ''' Fill_Combo does not start early reloads or access checks.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; in mode 1 the form is always set to Normal.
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
    ''' Extra filter passed to Select_All on every refresh; set at load and replaced by either
    ''' search control.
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

#Region "Events"

#Region "ThisForm... Events"

    ''' <summary>
    ''' Saving the chosen search field is the only close-time work; a failure is logged and never
    ''' stops the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            SaveSettings()

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

    ''' <summary>
    ''' All start-up work sits in FormLoadEvents so that any exception is logged instead of ending
    ''' the Load event.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try

            FormLoadEvents()

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            Select Case e.KeyCode

                ' Escape closes in two steps: the first press hides the ucWhere2 search panel if
                ' it is open, and only a press with the panel hidden closes the form.
                Case Keys.Escape

                    If _
                    Me.ucWhere2.Visible Then

                        Me.ucWhere2.Visible = False

                    Else

                        Me.Close()

                    End If

                ' Shortcut keys act only while the matching toolbar button is visible, and
                ' SetUserAccess hides New, Edit and Delete from users without rights.
                Case Keys.Insert

                    If _
                    Me.UcGridToolBar1.btnNew_Visible Then Me.UcGridToolBar1_Add_Click()

                Case Keys.F2

                    If _
                    Me.UcGridToolBar1.btnEdit_Visible Then Me.UcGridToolBar1_Edit_Click()

                Case Keys.F3

                    If _
                    Me.UcGridToolBar1.btnView_Visible Then Me.UcGridToolBar1_View_Click()

            End Select

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

#End Region

#Region "GridEX1 Events"

    ''' <summary>
    ''' Home and End jump to the first or last row; the RowCount check keeps the move off an empty
    ''' grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown

        Select Case e.KeyCode

            Case Keys.Home
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveFirst()

            Case Keys.End
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveLast()

        End Select

    End Sub

    ''' <summary>
    ''' Double-click goes straight to the edit path, which repeats its own access checks, so it does
    ''' not depend on the Edit button being visible.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick

        Me.UcGridToolBar1_Edit_Click()

    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "UcGridToolBar1 Events"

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
    ''' The search button toggles ucWhere2 rather than always opening it.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click

        Me.ucWhere2.Visible = Not (Me.ucWhere2.Visible)

    End Sub

#End Region

#Region "ucWhere1 Events"

    ''' <summary>
    ''' Searching from ucWhere1 replaces the whole filter, so the load-time "(1=1)" condition is
    ''' dropped.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click

        Me.WhereCondition_ = WhereClasue

        Me.Fill_Grid()

    End Sub

#End Region

#Region "ucWhere2 Events"

    ''' <summary>
    ''' Same as ucWhere1, but the panel is hidden before the grid reloads.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click

        Me.WhereCondition_ = WhereClasue

        Me.ucWhere2.Visible = False

        Me.Fill_Grid()

    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click

        Me.ucWhere2.Visible = False

    End Sub

#End Region

#Region "Bar1 Events"

    ''' <summary>
    ''' The button is disabled while the loop runs and re-enabled in Finally, so it comes back even
    ''' if adding a row fails.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        Try

            Me.btnSelectAll.Enabled = False

            ' Adds every row index from 0 to RowCount - 1; with 0 rows the loop does not run.
            For i_ As Int32 = 0 To Me.GridEX1.RowCount - 1

                Me.GridEX1.SelectedItems.Add(i_)

            Next

        Catch ex As Exception

        Finally

            Me.btnSelectAll.Enabled = True

        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

#End Region

#Region "cboFix_SimpleDocType Events"

    ''' <summary>
    ''' During load the flag is False, so the data binding in Fill_Combo does not run this;
    ''' afterwards each type change rechecks button rights and then reloads.
    ''' </summary>
    Private Sub cboFix_SimpleDocType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_SimpleDocType.SelectedValueChanged

        If Is_Fill_Grid_On_ComboBox_Selection_Change Then

            Me.SetUserAccess()

            Me.Fill_Grid()

        End If

    End Sub

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' The order matters: the combo must be filled before the first Fill_Grid reads its
    ''' SelectedValue, and the reload flag is set only after that first fill.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            ' 0 and 1 are the values the code handles; any other view mode leaves WindowState as
            ' designed.
            Select Case (My.Settings.AppFormsViewMode)

                Case _
                    0 'New SDI Form
                    If Me.IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized

                Case _
                    1 'New MDI Form
                    Me.WindowState = FormWindowState.Normal

            End Select

            Fill_Combo()

            With Me.UcGridToolBar1

                ' Joins the form name with the current user's RowID, so each user gets a different
                ' UniqName, for example "FrmSelectSimpleDoc12" for user 12.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString

                .UniqNameReport = Me.Name

                .ConnectionString = SR_Common.PublicVariables.CnString

                .OwenerForm = Me

            End With


            ' (1=1) is always true, so until a search is made the list is limited only by the date
            ' range and the document type.
            Me.WhereCondition_ = _
            "and (1=1)"

            ' Both ends of the date range start at FarsiDate.strFarsiDate.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate


            Fill_Grid()

            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ' The default search field must be set before ucWhere1.UserControl_Load runs.
            Me.ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectSimpleDoc

            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()

            Me.UcGridToolBar1.UserControl_Load()

            ' Grid colours and style are applied after the first data load, and button visibility
            ' is set last, once the combo already holds a value.
            LoadSettings()

            SetUserAccess()

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub FormLoadEvents()", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

    ''' <summary>
    ''' Public so other forms can call it, but the only callers shown are the load, the search
    ''' controls, the combo and a successful delete.
    ''' </summary>
    Public Sub Fill_Grid()

        Const MethodName_ As String = ClassFullName_ & "Sub Fill_Grid"

        ' Trace start and end sit outside the Try, so both are written even when the load fails
        ' and is logged.
        SR_Common.TraceLog.WriteLog( _
                                    MethodName_, _
                                    SR_Common.TraceLog.RutineLocation.Start _
                                   )

        Try

            ' The search button is disabled and the status text set before the query, and Finally
            ' restores both, so a failed query never leaves the button locked.
            Me.ucWhere1.btnSearch_Enabled = False

            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."

            ' DoEvents lets the status label repaint before the database call blocks the UI
            ' thread.
            My.Application.DoEvents()

            ' The current RowID must be read before DataSource is replaced, because rebinding
            ' moves the cursor.
            Me.Set_current_RowID()

            Dim SimpleDoc_ As New SR_DatabaseLayer.Salesroom.SimpleDoc

            ' The combo value is cast to Fix_SimpleDocType, so the type sent to the query is the
            ' one the user sees.
            dt_ = SimpleDoc_.Select_All _
          ( _
            Me.UcFarsiDate1.Value, _
            Me.UcFarsiDate2.Value, _
            CType(Me.cboFix_SimpleDocType.SelectedValue, SR_Common.Enums.Fix_SimpleDocType), _
            Me.WhereCondition_ _
          )

            Me.GridEX1.DataSource = dt_

            ' The report table is rebuilt from every new dt_; if it throws, the Find below does
            ' not run, because both share one Try.
            Me.SetFastReportDataTable()

            ' Looks for the row whose RowID equals the one saved by Set_current_RowID; with -1 no
            ' RowID is expected to match.
            Me.GridEX1.Find _
            ( _
                Me.GridEX1.CurrentTable.Columns("RowID"), _
                Janus.Windows.GridEX.ConditionOperator.Equal, _
                current_RowID, _
                -1, _
                1 _
            )

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Sub Fill_Grid()", _
              Microsoft.VisualBasic.Err.Description _
            )

        Finally

            ' Clearing the label and re-enabling search in Finally runs whether the query
            ' succeeded or not.
            Me.lblProgressStatus.Text = ""

            Me.ucWhere1.btnSearch_Enabled = True

        End Try

        SR_Common.TraceLog.WriteLog _
        ( _
            MethodName_, _
            SR_Common.TraceLog.RutineLocation.End_ _
        )

    End Sub

    ''' <summary>
    ''' Resets to -1 first, so each early exit leaves "no row" rather than a stale id from an
    ''' earlier refresh.
    ''' </summary>
    Private Sub Set_current_RowID()

        current_RowID = -1

        If Me.GridEX1.RowCount < 0 Then Exit Sub

        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub

        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        ' GetNumericValue falls back to -1 when the RowID cell is empty or not numeric.
        current_RowID = _
        CType(AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

    End Sub

    ''' <summary>
    ''' A copy is changed so that dt_, still bound to the grid, keeps RowID and the other id columns
    ''' used by Find and the edit and view paths.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dtFastReport As DataTable

        'ایجاد یک کپی از جدول اسناد برای تنظیمات مربوط به فست ریپورت
        dtFastReport = dt_.Copy

        '
        'تنظیمات مربوط به فست ریپورت
        '
        With dtFastReport.Columns

            'حذف ستون های اضافی 
            .Remove("RowID")
            ' DataColumnCollection.Remove throws when the column is missing, and Item returns
            ' Nothing, so any column renamed in the query makes this method fail; Fill_Grid
            ' catches and logs that.
            .Remove("Fix_SimpleDocType_ID")
            .Remove("FinancialYear_ID")
            .Remove("Fix_RecordStatusType_ID")


            'تنظیم کپشن ها
            .Item("DocNo").Caption = "شماره"
            .Item("DocPrice").Caption = "مبلغ سند"
            .Item("FDate").Caption = "تاریخ"
            .Item("MDate").Caption = "تاریخ میلادی"

            .Remove("AccID_Debtor")
            .Remove("AccID_Creditor")

            .Item("Regard").Caption = "بابت"
            .Item("Fix_SimpleDocType_ID_N").Caption = "نوع سند"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("AccID_Debtor_N").Caption = "نام حساب بدهکار"
            .Item("AccID_Creditor_N").Caption = "نام حساب بستانکار"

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

        '
        'اختصاص جدول اسناد به فست ریپورت
        '
        Me.UcGridToolBar1.DataTableFastReport = dtFastReport
        ' The chart and the report share one table object, so a later change to either affects
        ' both.
        Me.UcGridToolBar1.DataTableChart = dtFastReport

    End Sub

    ''' <summary>
    ''' Rights are judged by the type selected in the combo, and the new form is given that type, so
    ''' adding always uses the combo's type.
    ''' </summary>
    Private Sub ShowNewForm()

        Dim frmNewSimpleDoc_ As FrmNewSimpleDoc

        ' Codes 5024 to 5033 are the same ones SetUserAccess uses for the New button; a type with
        ' no Case here opens the form without a check.
        Select Case Me.cboFix_SimpleDocType.SelectedValue

            Case SR_Common.Enums.Fix_SimpleDocType.VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5024, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.VARIZ
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5025, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5026, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.DARYAFT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5027, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.HAVALE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5028, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EBTAL
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5029, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.KARMOZD
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5030, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EZAFEKAR
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5031, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5032, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5033, True) = False Then Return

        End Select

        ' CalledForm_ gives the new form a reference back to this list.
        frmNewSimpleDoc_ = New FrmNewSimpleDoc()

        With frmNewSimpleDoc_

            .Fix_SimpleDocType_ID_ = CType(Me.cboFix_SimpleDocType.SelectedValue, SR_Common.Enums.Fix_SimpleDocType)

            .CalledForm_ = Me

            ' SDI mode sets Owner only when IsFormOwnerActive is on; MDI mode puts the form inside
            ' FrmMain.
            Select Case (My.Settings.AppFormsViewMode)

                Case _
                    0 'New SDI Form

                    If My.Settings.IsFormOwnerActive Then

                        .Owner = Me

                    End If

                Case _
                    1 'New MDI Form
                    .MdiParent = ValroBex.FrmMain

            End Select


            .Show()

            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' The order is: read the current row's RowID, check the other-user and fixed-record rules,
    ''' reload the record to get its stored type, check the edit right for that type, then open the
    ''' form in EDIT mode.
    ''' </summary>
    Private Sub ShowEditForm()

        Dim RowID_ As Int64

        Dim frmNewSimpleDoc_ As FrmNewSimpleDoc

        ' The guards let the method run only when the grid has a current data row; RowIndex below
        ' 0 means no data row is current.
        If Me.GridEX1.RowCount = 0 Then Exit Sub

        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub

        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        ' With a non-numeric RowID the id becomes -1, and the checks and lookup below are run with
        ' -1.
        RowID_ = _
        CType(AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        'دسترسیهای ممانعت از عملیات توسط کاربران دیگر
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("SimpleDoc", RowID_, True) = False Then

            Return

        End If

        'دسترسیهای ممانعت از ویرایش رکوردهای ثابت
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("SimpleDoc", RowID_, True) = False Then

            Return

        End If

        '
        'بازیابی نوع سند
        '
        Dim Fix_SimpleDocType_ID As SR_Common.Enums.Fix_SimpleDocType = SR_Common.Enums.Fix_SimpleDocType.NONE
        Dim t_ As DataTable

        Dim SimpleDoc_ As New SR_DatabaseLayer.Salesroom.SimpleDoc

        ' The type comes from the database, not the combo, so a record is edited under its stored
        ' type.
        t_ = SimpleDoc_.Select_By_RowID _
             (RowID_)

        If t_.Rows.Count > 0 Then

            Fix_SimpleDocType_ID = _
            CType( _
                AmirValidation.Validating.GetNumericValue _
                ( t_.Rows(0)("Fix_SimpleDocType_ID"), 0), _
                Int32 _
            )

        End If

        ' If the record is gone (for example deleted elsewhere since the grid was filled), t_ has
        ' no rows, the type stays NONE, and the method returns without a message.
        If Fix_SimpleDocType_ID = SR_Common.Enums.Fix_SimpleDocType.NONE Then Exit Sub

        ' Codes 6024 to 6033 match the Edit button codes in SetUserAccess, but here they are
        ' checked against the record's own type.
        Select Case _
        Fix_SimpleDocType_ID

            Case SR_Common.Enums.Fix_SimpleDocType.VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6024, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.VARIZ
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6025, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6026, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.DARYAFT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6027, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.HAVALE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6028, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EBTAL
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6029, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.KARMOZD
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6030, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EZAFEKAR
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6031, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6032, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6033, True) = False Then Return

        End Select


        ' The edit form gets the mode, stored type and RowID, and opens in the same SDI or MDI way
        ' as ShowNewForm.
        frmNewSimpleDoc_ = New FrmNewSimpleDoc()

        With frmNewSimpleDoc_

            .CalledForm_ = Me

            .FormMode_ = SR_Common.Enums.FrmNewEditModes.EDIT

            .Fix_SimpleDocType_ID_ = Fix_SimpleDocType_ID

            .RowID_ = RowID_

            Select Case (My.Settings.AppFormsViewMode)

                Case _
                    0 'New SDI Form

                    If My.Settings.IsFormOwnerActive Then

                        .Owner = Me

                    End If

                Case _
                    1 'New MDI Form
                    .MdiParent = ValroBex.FrmMain

            End Select


            .Show()

            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Viewing makes no IsAccess checks; it only needs the current row to still exist in the
    ''' database with a known type, and then it opens the form in VIEW mode.
    ''' </summary>
    Private Sub ShowViewForm()

        Dim RowID_ As Int64

        Dim Fix_SimpleDocType_ID As SR_Common.Enums.Fix_SimpleDocType

        Dim frmNewSimpleDoc_ As FrmNewSimpleDoc

        If Me.GridEX1.RowCount = 0 Then Exit Sub

        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub

        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        RowID_ = _
        CType(AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)


        '
        'بازیابی نوع سند
        '
        Fix_SimpleDocType_ID = SR_Common.Enums.Fix_SimpleDocType.NONE

        Dim t_ As DataTable

        Dim SimpleDoc_ As New SR_DatabaseLayer.Salesroom.SimpleDoc


        t_ = SimpleDoc_.Select_By_RowID _
             (RowID_)

        If t_.Rows.Count > 0 Then

            Fix_SimpleDocType_ID = _
            CType( _
                AmirValidation.Validating.GetNumericValue _
                ( t_.Rows(0)("Fix_SimpleDocType_ID"), 0), _
                Int32 _
            )

        End If

        ' A missing record leaves the type NONE, so no form opens.
        If Fix_SimpleDocType_ID = SR_Common.Enums.Fix_SimpleDocType.NONE Then Exit Sub


        frmNewSimpleDoc_ = New FrmNewSimpleDoc()

        With frmNewSimpleDoc_

            .CalledForm_ = Me

            .FormMode_ = SR_Common.Enums.FrmNewEditModes.VIEW

            .Fix_SimpleDocType_ID_ = Fix_SimpleDocType_ID

            .RowID_ = RowID_

            Select Case (My.Settings.AppFormsViewMode)

                Case _
                    0 'New SDI Form

                    If My.Settings.IsFormOwnerActive Then

                        .Owner = Me

                    End If

                Case _
                    1 'New MDI Form
                    .MdiParent = ValroBex.FrmMain

            End Select


            .Show()

            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Delete rights come from the combo's type, codes 7024 to 7033 as in SetUserAccess, not from
    ''' each selected row's stored type.
    ''' </summary>
    Private Sub DeleteRecord()

        '
        ' دسترسی به فرم
        '
        Select Case Me.cboFix_SimpleDocType.SelectedValue

            Case SR_Common.Enums.Fix_SimpleDocType.VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7024, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.VARIZ
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7025, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7026, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.DARYAFT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7027, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.HAVALE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7028, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EBTAL
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7029, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.KARMOZD
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7030, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.EZAFEKAR
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7031, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_VORDE
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7032, True) = False Then Return

            Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_PARDAKHT
                If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7033, True) = False Then Return

        End Select

        ' The count, taken before the confirm box, also becomes the progress bar's Maximum.
        Dim SelectedRecordsCount_ As Int32
        SelectedRecordsCount_ = Me.GridEX1.SelectedItems.Count

        If SelectedRecordsCount_ = 0 Then Exit Sub


        Dim Cn_ As SqlClient.SqlConnection
        Dim Tr_ As SqlClient.SqlTransaction
        Dim DeletingCount_ As Int32 = 0
        Dim HasError_ As Boolean = False

        Cn_ = _
        New SqlClient.SqlConnection _
        ( SR_Common.PublicVariables.CnString )

        Dim obj As SimpleDoc

        ' The connection is opened and the transaction started before the user confirms; the
        ' Return after a "No" still runs Finally, which commits the empty transaction and closes
        ' everything.
        Cn_.Open()


        Tr_ = Cn_.BeginTransaction


        ' SimpleDoc and each DocH get the same transaction, so all deletes for all rows commit or
        ' roll back as one unit.
        obj = New SimpleDoc(Tr_, Cn_)


        'حذف داده یا ماژول مربوطه از طریق فراخوانی این متد انجام میشود
        With Me.ProgressBarItem1

            .Visible = True

            .Maximum = SelectedRecordsCount_

            .Minimum = 0

            .Value = 0

        End With

        Try

            ' The confirm dialog is inside Try so that answering No still goes through Finally and
            ' cleans up.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Return

            Dim _ICurrent As Janus.Windows.GridEX.GridEXSelectedItem

            Dim plProjectID_ As Int64

            '
            'درج بخش مربوط به لیستهای انتخاب
            '


            For Each _ICurrent In Me.GridEX1.SelectedItems


                plProjectID_ = _
                CType( _
                    AmirValidation.Validating.GetNumericValue( _
                        _ICurrent.GetRow.Cells("RowID").Value, -1 _
                    ), _
                    Int64 _
                )

                ' Each row is handled in two steps: the document, then its accounting header
                ' (Fix_DocHType.SimpleDoc with the same id); a False from either step stops the
                ' loop.
                If obj.Delete_(plProjectID_) Then

                    DeletingCount_ += 1

                Else

                    HasError_ = True

                    ' On failure the grid cursor moves to the row that failed, so the user can see
                    ' which one stopped the batch.
                    Me.GridEX1.MoveTo _
                    ( _
                        _ICurrent.GetRow _
                    )

                    Exit For

                End If

                'حذف سند مربوطه در تنظیمات مالی
                Dim DocH_ As SR_DatabaseLayer.Accounting.DocH

                DocH_ = New SR_DatabaseLayer.Accounting.DocH(Tr_, Cn_)

                If DocH_.Delete_2( _
                    SR_Common.Enums.Fix_DocHType.SimpleDoc, plProjectID_ _
                ) = False Then

                    HasError_ = True

                    Me.GridEX1.MoveTo _
                    ( _
                        _ICurrent.GetRow _
                    )

                    Exit For

                End If

                DocH_ = Nothing

                '
                'نمایش پیشرفت درج 
                '
                With Me.ProgressBarItem1

                    ' Progress counts only rows where both deletes succeeded; Refresh and DoEvents
                    ' redraw the bar during the loop.
                    .Value += 1

                    Me.Bar1.Refresh()

                    My.Application.DoEvents()

                End With

            Next

        Catch ex As Exception

            HasError_ = True

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub DeleteRecord()", _
              Microsoft.VisualBasic.Err.Description _
            )

        Finally

            ' Example: with 3 rows selected, if the header delete fails on the second row,
            ' HasError_ is True and the rollback also restores the first row, even though
            ' DeletingCount_ is 1 and no count message is shown.
            If HasError_ = False Then

                Tr_.Commit()


                If DeletingCount_ > 0 Then

                    AmirLibrary.Msg.Info _
                    ( _
                        "تعداد " & DeletingCount_.ToString & " رکورد حذف گردید ", _
                        "توجه" _
                    )

                    Me.Fill_Grid()

                End If

            Else

                ' Errors caught above are logged to LastErrorDesc_, and that last error is then
                ' shown to the user.
                Tr_.Rollback()

                ClsGeneral.MsgLastError()

            End If

            ' The connection and transaction are closed and disposed in Finally on every path that
            ' reaches the Try, including a cancelled confirm.
            Cn_.Close()
            Cn_.Dispose()
            Tr_.Dispose()


            obj = Nothing

            Me.ProgressBarItem1.Visible = False

        End Try

    End Sub

    ''' <summary>
    ''' Select_All("") loads every type; RowID is the value the rest of the form casts to
    ''' Fix_SimpleDocType, and RowName is the text shown.
    ''' </summary>
    Private Sub Fill_Combo()

        Dim t_ As DataTable

        Dim obj As New SR_DatabaseLayer.Salesroom.Fix_SimpleDocType

        t_ = obj.Select_All("")

        With Me.cboFix_SimpleDocType

            .DataSource = t_

            .ValueMember = "RowID"

            .DisplayMember = "RowName"

        End With

        ' With no preset value (-1), the combo is left on whatever the binding selected, and the
        ' user can change it.
        If (cboFix_SimpleDocType_SelectedValue_ > -1) Then

            Me.cboFix_SimpleDocType.SelectedValue = cboFix_SimpleDocType_SelectedValue_

            Me.cboFix_SimpleDocType.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Reads grid colour settings from My.Settings; ClsGeneral.SetDatagridviewStyle then styles
    ''' GridEX1.
    ''' </summary>
    Private Sub LoadSettings()

        Try

            Me.GridEX1.AlternatingColors = (My.Settings.GridEX_AlternatingColorsEnabled)

            Me.GridEX1.AlternatingRowFormatStyle.BackColor = (My.Settings.GridEX_AlternatingBackColor)

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub LoadSettings()", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

    ''' <summary>
    ''' Saves the ucWhere1 search field so the next load can restore it as DefaultSearchField; if no
    ''' item is selected the ToString call throws and the error is only logged.
    ''' </summary>
    Private Sub SaveSettings()

        Try

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectSimpleDoc = Me.ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Sub SaveSettings()", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

    ''' <summary>
    ''' For each listed type, three IsAccess checks with False decide whether New, Edit and Delete
    ''' are visible; View is never changed here.
    ''' </summary>
    Private Sub SetUserAccess()

        Try

            ' A value with no Case leaves the buttons as they were after the last type that
            ' matched.
            Select Case Me.cboFix_SimpleDocType.SelectedValue

                Case SR_Common.Enums.Fix_SimpleDocType.VORDE

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5024, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6024, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7024, False)

                Case SR_Common.Enums.Fix_SimpleDocType.VARIZ

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5025, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6025, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7025, False)

                Case SR_Common.Enums.Fix_SimpleDocType.PARDAKHT

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5026, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6026, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7026, False)

                Case SR_Common.Enums.Fix_SimpleDocType.DARYAFT

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5027, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6027, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7027, False)

                Case SR_Common.Enums.Fix_SimpleDocType.HAVALE

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5028, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6028, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7028, False)

                Case SR_Common.Enums.Fix_SimpleDocType.EBTAL

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5029, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6029, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7029, False)

                Case SR_Common.Enums.Fix_SimpleDocType.KARMOZD

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5030, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6030, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7030, False)

                Case SR_Common.Enums.Fix_SimpleDocType.EZAFEKAR

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5031, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6031, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7031, False)

                Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_VORDE

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5032, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6032, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7032, False)

                Case SR_Common.Enums.Fix_SimpleDocType.ELAM_BEDEHI_PARDAKHT

                    Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5033, False)
                    Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6033, False)
                    Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7033, False)

            End Select

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Private Sub SetUserAccess()", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub

#End Region

#Region "LoadProductSettings"
    ''' <summary>
    ''' Called from the constructor, before the form loads; the Emdadyar and Parnik products both
    ''' apply the toolbar's active skin, and other products change nothing.
    ''' </summary>
    Public Sub LoadProductSettings()

        Try

            Select Case SR_Common.PublicVariables.ProductName_

                Case Enums.ProductName.Emdadyar

                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Parnik

                    Me.UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception

            SR_Common.PublicVariables.LastErrorDesc_ = Microsoft.VisualBasic.Err.Description

            SR_Common.ErrorLog.WriteLog _
            ( Microsoft.VisualBasic.Err.Number.ToString, _
              ClassFullName_ & "Sub LoadProductSettings()", _
              Microsoft.VisualBasic.Err.Description _
            )

        End Try

    End Sub
#End Region

End Class
