' A report screen that lists the cheques received from one person between two Persian-calendar
' dates in a Janus grid. On load it sets the window state, gives the toolbar and the person
' selector the shared connection string, and fills both dates with today or with saved dates. It
' then calls Fill_Grid. Fill_Grid remembers the selected RowID, queries the reports layer with the
' dates, the person id and WhereCondition_, binds the result, passes a captioned copy to the
' toolbar for printing and charts, and reselects the remembered row. The search panels replace
' WhereCondition_ and refill the grid, and closing the form saves the dates when the user setting
' allows it.
Imports SR_Common.PublicVariables
Imports SR_Common
Imports AmirLibrary
Imports PubFunctions = SR_Common.Functions

Public Class FrmReportPersonCheckRecs

    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog entry written by this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmReportPersonCheckRecs\"
    ''' <summary>
    ''' RowID that was selected before the last refill, with -1 meaning none. Set_current_RowID sets
    ''' it and the Find in Fill_Grid uses it.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Last query result bound to the grid. SetFastReportDataTable works on a copy of it so the
    ''' grid's columns stay untouched.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only when My.Settings.AppFormsViewMode is 0.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

    Public Property IsShowMaximized() As Boolean
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
        Get
            Return IsShowMaximized_
        End Get
    End Property

    Private WhereCondition_ As String
    ''' <summary>
    ''' Passed as the last argument of PersonCheckRecs. FormLoadEvents overwrites it with "and
    ''' (1=1)" before the first Fill_Grid, so a value set before the form loads never reaches the
    ''' first query.
    ''' </summary>
    Public Property WhereCondition() As String
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
        Get
            Return WhereCondition_
        End Get
    End Property

#Region "Start & End Up Proccess"

    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Saving on close lets LoadSettings_FDateSave restore the same date range the next
            ' time the form opens.
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

#End Region

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' The first Escape only hides the floating search panel when it is open. A
                    ' second Escape closes the form.
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                        Exit Sub
                    End If
                    Me.Close()
                Case Keys.Insert
                    ' Each shortcut acts only when its toolbar button is visible, so hiding a
                    ' button also turns off its key.
                    If UcGridToolBar1.btnNew_Visible = True Then
                        Call UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        Call UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        Call UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount checks keep MoveFirst and MoveLast from running on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double click opens the same read-only view as F3.
        Call UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#Region "UcGridToolBar Event Control"

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        Call Me.ShowNewForm()
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        Call DeleteRecord()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        Call Me.ShowEditForm()
    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        Call Me.ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the floating search panel. Its Search and Close events hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "UcWhereBuilder Events"

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The inline search panel replaces the whole condition and refills the grid. The condition
        ' is replaced, not combined with the previous one.
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        ' Same as the inline search, but the floating panel also hides itself before the refill.
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region "UcFKSelector Events"


    Private Sub ucfPerson_selectedID_Changed() Handles ucfPerson.selectedID_Changed
    End Sub

#End Region

#Region "--------------------------------- FORM FUNCTIONS ------------------------------------"


    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized is True. Mode 1 forces the normal window
            ' state. Any other value leaves the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ = True Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Case 1
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select

            Call Fill_Combo()
            Call Set_ucf_Properties()

            With UcGridToolBar1
                ' The toolbar key combines the form name with the current user's RowID, while the
                ' report key uses the form name alone.
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With

            ' A condition that is always true, so the first query is limited only by the dates and
            ' the person.
            WhereCondition_ = "and (1=1)"
            ' Both dates start as today. LoadSettings_FDateSave runs next and may replace them, so
            ' these two steps must stay in this order.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            ' The first fill runs before the search controls and the toolbar run UserControl_Load.
            Call Fill_Grid()

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            Call SetUserAccess()

            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try
            ucfPerson.ConnectionString = CnString
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' Disables the panel and calls DoEvents so the status text paints before the query
            ' blocks the UI thread.
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The selection is captured before DataSource is replaced, because rebinding loses the
            ' current row.
            Call Set_current_RowID()

            Dim r As New SR_DatabaseLayer.Salesroom.Reports
            ' Queries with the from date, the to date, the selected person's id converted to Long,
            ' and the current condition.
            dt_ = r.PersonCheckRecs(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfPerson.ReturnId), WhereCondition_)

            GridEX1.DataSource = dt_
            Call SetFastReportDataTable()

            ' Searches the RowID column for the remembered value so the previously selected cheque
            ' is selected again. When no row was selected, the value searched for is -1.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' The Finally block clears the status and re-enables the panel even when the query or
            ' the binding throws.
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finished)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A RowID cell that is not numeric gives the default -1, the same as having no selection.
        current_RowID = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing RowID for the printout leaves dt_ and the grid
        ' unchanged.
        Dim dt As DataTable = dt_.Copy
        Dim cols As DataColumnCollection = dt.Columns
        ' Removing a column, or reading a caption, whose name is missing from the result throws.
        ' Fill_Grid's handler catches and logs that error.
        cols.Remove("RowID")

        ' Persian captions that label the report and chart columns.
        cols("FDate1").Caption = "تاریخ دریافت"
        cols("FDate2").Caption = "سررسید"
        cols("PageSerial").Caption = "شماره چک"
        cols("ChequePrice").Caption = "مبلغ چک"
        cols("BankName").Caption = "نام بانک"
        cols("BranchName").Caption = "نام شعبه"
        cols("AccountNumber").Caption = "شماره حساب"
        cols("Regard").Caption = "بابت"
        cols("RowDesc").Caption = "توضیحات"
        cols("Fix_ChequeRecStatus_ID_N").Caption = "وضعیت چک"

        UcGridToolBar1.DataTableFastReport = dt
        ' The printout also gets a one-row parameter table for its header.
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Builds a table with a single row: the date range plus the code and description of the
    ''' selected person.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "کد شخص"
            .Columns("AccountName").Caption = "نام شخص"

            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfPerson.ReturnCode, ucfPerson.ReturnDesc)
        End With
        Return dt
    End Function

    Private Sub ShowNewForm()

    End Sub

    Private Sub ShowEditForm()

    End Sub

    Private Sub ShowViewForm()
        ' An empty grid, no current row, or a negative RowIndex opens nothing.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A RowID that is not numeric becomes -1 and is still passed on to the view form.
        Dim RowId As Long = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        ' Opens the cheque form in View mode for the selected RowID, with this form set as its
        ' caller.
        Dim frmView As New FrmNewChequeRecH
        With frmView
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = RowId
            ' The owner is set only when IsFormOwnerActive is True, which keeps the view form in
            ' front of this one.
            If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub DeleteRecord()

    End Sub

    Private Sub Fill_Combo()

    End Sub

    Private Sub LoadSettings()
        Try
            ' Load Grid Settings
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If AppUserSettings_.IsSaveSearchFDate = True Then
                ' A saved date is applied only when Test_Date returns an empty string for it.
                ' Otherwise today's date, set in FormLoadEvents, stays.
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonCheckRecs_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportPersonCheckRecs_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonCheckRecs_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportPersonCheckRecs_2
                End If
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            If AppUserSettings_.IsSaveSearchFDate = True Then
                ' Writes both current dates and persists them. This happens only when the user has
                ' date saving turned on.
                Settings_FDateSave.Default.FrmReportPersonCheckRecs_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportPersonCheckRecs_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region


    Public Sub New()
        InitializeComponent()
        ' Runs right after InitializeComponent, so the toolbar skin is set before the Load event.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Sales_Room and Anbar both apply the toolbar skin. Any other product keeps the
            ' default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Sales_Room
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Anbar
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else
                    'Leave this Case To do nothing
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
