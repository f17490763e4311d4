' A Windows Forms report window that lists received cheques for a date range, a payer and a search
' condition typed into either of two search panels. On load it sets the window state, restricts
' the payer finder, configures the grid toolbar, seeds both dates from today or from saved values,
' and fills the grid with a condition that matches nothing. Fill_Grid is the hub: it remembers the
' selected RowID, queries Reports.ChequeRec, binds the grid, gives the toolbar a captioned copy
' plus a one-row parameter table, then reselects the remembered row. The chosen dates are saved on
' close when the user setting allows.
Imports System.Data
Imports SR_Common
Imports SR_Common.Enums
Imports Public_Enums = SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary.FarsiDate
Imports AmirLibrary.DateValidation
Imports AmirLibrary.Validating
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirValidation.Validating

Public Class FrmReportCheckRec
    ''' <summary>
    ''' Prefix written into every trace and error log entry so each entry names this form and the
    ''' routine that raised it.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmReportCheckRec\"

    ''' <summary>
    ''' RowID of the row selected before a refill, or -1 for none; Fill_Grid captures it before
    ''' rebinding and searches for it afterwards.
    ''' </summary>
    Dim current_RowID As Long = -1
    ''' <summary>
    ''' Last query result; the grid binds to it directly, and SetFastReportDataTable works on a copy
    ''' so the grid's columns stay intact.
    ''' </summary>
    Dim dt_ As DataTable = New DataTable

    ''' <summary>
    ''' Errors are logged and swallowed here, so a failure saving the dates never stops the form
    ''' from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the floating search panel if it is open, so a second Escape is needed to
    ''' close the form; Insert, F2 and F3 act only when the matching toolbar button is visible.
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
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The RowCount check keeps Home and End from moving the cursor in an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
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
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' Each search replaces WhereCondition_ entirely rather than adding to it, then requeries.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The floating panel hides itself before the refill, so the grid is visible while it reloads.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    Private Sub ucfPerson_selectedID_Changed() Handles ucfPerson.selectedID_Changed

    End Sub

    Private Sub FormLoadEvents()
        Try
            ' Max maximizes only while IsShowMaximized_ is True, so a caller can clear it before
            ' showing the form; min forces Normal, and any other value keeps the designer's state.
            Select Case My.Settings.AppFormsViewMode
                Case Public_Enums.frmWindowState.Max
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Public_Enums.frmWindowState.min
                    Me.WindowState = FormWindowState.Normal
            End Select

            Fill_Combo()
            Set_ucf_Properties()
            With UcGridToolBar1
                ' The toolbar name joins the form name with the current user's RowID, while the
                ' report name uses the form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' The clause "and (1=0)" is never true, so the first fill below returns no rows until
            ' a search supplies a real condition.
            WhereCondition_ = "and (1=0)"


            ' Both dates start at today and must be set before LoadSettings_FDateSave, which may
            ' overwrite them with the saved range.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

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
        Try
            ' Limits the payer finder to persons that appear as Person_ID in ChequeRecH; the GROUP
            ' BY yields each ID once.
            Dim WhereClause As String = " RowID IN(SELECT Person_ID  FROM ChequeRecH GROUP BY Person_ID) " & vbCrLf
            ucfPerson.ConnectionString = PublicVariables.CnString
            ucfPerson.WhereClause = WhereClause

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The panel is disabled and DoEvents lets the status text paint before the query; the Finally
    ''' block re-enables the panel and clears the text even when the query or binding fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' Must run before DataSource is replaced, because afterwards CurrentRow refers to the
            ' new data.
            Set_current_RowID()

            Dim o = New Reports
            dt_ = o.ChequeRec(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfPerson.ReturnId), WhereCondition_)

            GridEX1.DataSource = dt_


            SetFastReportDataTable()

            ' Reselects the remembered row; for example, if RowID 57 was current before the
            ' refill, the grid moves to the row whose RowID equals 57. An exception in
            ' SetFastReportDataTable skips this step through the Catch.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub

    ''' <summary>
    ''' Resets to -1 first, so every early exit (no current row or a negative row index) leaves "no
    ''' selection"; the value passed to GetNumericValue gives -1 as the fallback.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))

    End Sub

    ''' <summary>
    ''' Works on a copy so removing RowID and relabelling columns does not touch the table bound to
    ''' the grid; each named column must exist in the query result, or .Item fails and Fill_Grid's
    ''' handler logs it.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim fast_dt As DataTable = dt_.Copy
        With fast_dt.Columns

            .Remove("RowID")

            .Item("FDate1").Caption = "تاریخ دریافت"
            .Item("FDate2").Caption = "سررسید"
            .Item("ChequePrice").Caption = "مبلغ چک"
            .Item("PageSerial").Caption = "شماره چک"
            .Item("AccountNumber").Caption = "شماره حساب"
            .Item("BankName").Caption = "نام بانک"
            .Item("BranchName").Caption = "نام شعبه"
            .Item("Person_ID_C").Caption = "کد پرداخت کننده"
            .Item("Person_ID_N").Caption = "نام پرداخت کننده"

            .Item("Fix_ChequeRecStatus_ID_N").Caption = "وضعیت"
            .Item("Regard").Caption = "بابت"
            .Item("RowDesc").Caption = "توضیحات"

        End With

        UcGridToolBar1.DataTableFastReport = fast_dt
        ' The same captioned copy feeds both the report and the chart, while the parameters come
        ' from the current date and payer controls.
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = fast_dt


    End Sub

    ''' <summary>
    ''' Builds a one-row table holding the date range and the payer's code and name; the order of
    ''' the Rows.Add arguments must match the order in which the columns were added.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt = New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "کد پرداخت کننده"
            .Columns("AccountName").Caption = "نام پرداخت کننده"

            .Rows.Add(UcFarsiDate1.Value, _
                      UcFarsiDate2.Value, _
                      ucfPerson.ReturnCode, _
                      ucfPerson.ReturnDesc)

        End With


        Return dt
    End Function

    Private Sub ShowNewForm()
        Exit Sub
    End Sub

    Private Sub ShowEditForm()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Guards against an empty grid or no valid current row, then opens the cheque form in view
    ''' mode for the selected RowID.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim row_id As Long
        row_id = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))

        Dim n As FrmNewChequeRecH
        n = New FrmNewChequeRecH
        With n
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View_mode
            .RowID_ = row_id

            ' Owner is set only when the setting asks for it; an owned form stays above this one
            ' and minimizes with it. Show is modeless, so this form stays usable.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub DeleteRecord()

        Exit Sub


    End Sub

    Private Sub Fill_Combo()

    End Sub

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

    ''' <summary>
    ''' Each saved date replaces today's value only when its Test_Date result matches the comparison
    ''' shown; the two dates are checked on their own, so one can be restored while the other stays
    ''' at today.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If Test_Date(Settings_FDateSave.Default.FrmReportCheckRec_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportCheckRec_1
                If Test_Date(Settings_FDateSave.Default.FrmReportCheckRec_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportCheckRec_2
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with LoadSettings_FDateSave: both dates are written and persisted only when the user's
    ''' save-dates option is on.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportCheckRec_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportCheckRec_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    ''' <summary>
    ''' Read once in FormLoadEvents, so a change after the form has loaded has no effect on the
    ''' window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String

    Public Property IsShowMaximized() As Boolean
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
        Get
            Return IsShowMaximized_
        End Get
    End Property

    ''' <summary>
    ''' FormLoadEvents overwrites this with the never-true clause, so a value set before the form
    ''' loads is lost; a value set after load takes effect on the next Fill_Grid.
    ''' </summary>
    Public Property WhereCondition() As String
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
        Get
            Return WhereCondition_
        End Get
    End Property

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it uses the toolbar control that
    ''' the designer creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' TAJ and TAJ2 both apply the active skin to the toolbar; other product names leave its
    ''' default look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.TAJ
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.TAJ2
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub


End Class
