''' <summary>
''' Shows one good's invoice items grouped by person for a date range and document type, and hands
''' the same data to the toolbar for reports and charts. On load, the form sets the window state,
''' fills the document-type combo, filters the good finder and configures the toolbar. It then sets
''' both dates to today or to saved dates and runs a first fill under a condition no row satisfies.
''' Each Fill_Grid call remembers the selected RowID, re-queries with both dates, the good, the
''' combo value and WhereCondition_, rebinds the grid, and re-selects that row. Closing the form
''' saves the dates when the user setting asks for it.
''' </summary>
Public Class FrmReportGoodInvoicesDetailsGroupPerson


    ''' <summary>
    ''' Prefix for every error-log location written by this form, so the log shows which form and
    ''' routine failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportGoodInvoicesDetailsGroupPerson\"

    ''' <summary>
    ''' RowID of the row that was selected before a refill, or -1 when none; Fill_Grid sets it first
    ''' and searches for it after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Holds the last query result; it is the grid's data source and is copied for the report and
    ''' chart tables.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' A caller can set this before the form loads; any value above -1 makes Fill_Combo preselect
    ''' that document type and lock the combo.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1
    ''' <summary>
    ''' Stays False through loading, because binding and preselecting in Fill_Combo can raise
    ''' SelectedIndexChanged before the good finder and dates are ready. FormLoadEvents sets it to
    ''' True right after the first Fill_Grid.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False


    ''' <summary>
    ''' Only takes effect when AppFormsViewMode is Maximized; True by default.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Set(ByVal value As Boolean)
            Me.IsShowMaximized_ = value
        End Set
        Get
            Return Me.IsShowMaximized_
        End Get
    End Property
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' SQL condition fragment passed to the report query on each fill; either search control
    ''' replaces it when the user searches.
    ''' </summary>
    Public Property WhereCondition() As String
        Set(ByVal value As String)
            Me.WhereCondition_ = value
        End Set
        Get
            Return Me.WhereCondition_
        End Get
    End Property
    Private WhereCondition_ As String

#Region " Form Events "
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            ' Errors are recorded in LastErrorDesc_ and the error log instead of being raised, so
            ' a failed close or load leaves the form running.
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape first closes an open search panel; only a second press, with the
                    ' panel hidden, closes the form.
                    If Me.ucWhere2.Visible Then Me.ucWhere2.Visible = False Else Me.Close()

                Case Keys.Insert
                    ' Each shortcut runs only when its toolbar button is visible, so the keyboard
                    ' cannot bypass what the toolbar hides.
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region
#Region " Child Controls Events "
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount checks stop MoveFirst or MoveLast from running on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' Double-clicking a row does the same as the View button.
    ''' </summary>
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
    ''' The inline search control only replaces the condition and refills; the panel search below
    ''' also hides itself before the refill.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        Me.ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub
#End Region
    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
    End Sub
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        ' Ignored during load, so choosing a document type refreshes the grid only after the first
        ' fill.
        If Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True Then Fill_Grid()
    End Sub
    Private Sub FormLoadEvents()
        Try
            ' Maximized is applied only when IsShowMaximized allows it; any other mode leaves the
            ' designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.AppFormsViewMode.Maximized
                    If Me.IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case SR_Common.Enums.AppFormsViewMode.WindowState
                    Me.WindowState = FormWindowState.Normal
                Case Else
            End Select
            ' Must come before Fill_Grid, which reads the combo's SelectedValue.
            Fill_Combo()
            Set_ucf_Properties()
            With UcGridToolBar1
                ' Appending the current user's RowID gives each user separate saved toolbar state
                ' for this form.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' Starts with a condition no row satisfies, so the first fill shows an empty grid
            ' until the user runs a search.
            Me.WhereCondition_ = "and (1=0)"
            ' Today's date is the default; LoadSettings_FDateSave may overwrite either date with a
            ' saved one.
            Me.UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            Me.UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            LoadSettings_FDateSave()
            Fill_Grid()
            ' From this point, combo changes trigger a refill.
            Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True
            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()
            SetUserAccess()



            ' Grid colours and style are applied after the data and controls are set up.
            LoadSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause_ As String
            ' Limits the good finder to goods whose Fix_GoodType_ID is 1.
            WhereClause_ = " (Fix_GoodType_ID=1)" & vbNewLine
            Me.ucfGood.ConnectionString = SR_Common.PublicVariables.CnString
            Me.ucfGood.WhereClause = WhereClause_
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Main)
        Try
            ' Disabling the panel blocks input during the query, and DoEvents lets the status text
            ' paint before the call blocks.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Captured before the grid is rebound, because rebinding loses the current row.
            Set_current_RowID()
            Dim clsReports As New SR_DatabaseLayer.Salesroom.Reports
            ' If the query or a conversion throws, the Catch logs it and the grid keeps its
            ' previous data source.
            dt_ = clsReports.GoodInvoiceItemsGroupByPerson(Me.UcFarsiDate1.Value, _
                                                           Me.UcFarsiDate2.Value, _
                                                           CLng(Me.ucfGood.ReturnId), _
                                                           CType(CInt(Me.cboFix_WhDocType2_ID.SelectedValue), SR_Common.Enums.Fix_WhDocType2), _
                                                           Me.WhereCondition_)
            GridEX1.DataSource = dt_
            ' Rebuilt on every fill so reports and charts always match the rows on screen.
            SetFastReportDataTable()
            ' Re-selects the previously selected row when its RowID is still in the new result, so
            ' a refresh keeps the user's place.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even after an error, so the form is never left disabled; focus goes back to the
            ' inline search.
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Out)
    End Sub
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        ' Leaves current_RowID at -1 when no row is selected.
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' GetNumericValue is given -1 as the fallback for a cell value it cannot read as a number.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
    End Sub
    Private Sub SetFastReportDataTable()

        ' Works on a copy so that removing RowID and setting captions does not change the table
        ' bound to the grid.
        Dim ReportDataTable As DataTable = dt_.Copy
        With ReportDataTable
            With .Columns
                .Remove("RowID")
                .Item("Person_ID_C").Caption = "کد شخص"
                .Item("Person_ID_N").Caption = "نام شخص"
                .Item("CalculatedQuantity").Caption = "مقدار برمبنای واحد جزء"
                .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری جزء"
            End With
        End With
        ' The report and the chart share one captioned table; the report also gets a one-row table
        ' of the user's inputs.
        Me.UcGridToolBar1.DataTableFastReport = ReportDataTable
        Me.UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        Me.UcGridToolBar1.DataTableChart = ReportDataTable

    End Sub
    ''' <summary>
    ''' Builds a single row with both dates and the chosen good's code and description; the
    ''' AccountCode and AccountName columns carry the captions for good barcode and good name.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        'Info about user-inputed parameters to show on report
        Dim dtRep As New DataTable
        With dtRep
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")
            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "بارکد کالا"
            .Columns("AccountName").Caption = "نام کالا"
            .Rows.Add(Me.UcFarsiDate1.Value, _
                      Me.UcFarsiDate2.Value, _
                      Me.ucfGood.ReturnCode, _
                      Me.ucfGood.ReturnDesc)
        End With
        Return dtRep
    End Function
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
        ' Returns without opening anything when the grid is empty or no real row is current.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' Opens FrmNewPerson in View mode for the selected row's RowID, with -1 when the cell is
        ' not numeric; the form is shown modeless.
        Dim frmView As New FrmNewPerson
        With frmView
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            ' The view form is owned by this one only when the IsFormOwnerActive setting is on.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
    End Sub
    Private Sub Fill_Combo()
        ' The empty argument is passed as-is; the combo stores RowID as its value and shows
        ' RowName.
        Dim cls As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2, dt As DataTable
        dt = cls.Select_All_Invoices("")
        With Me.cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        ' The combo is disabled after preselecting, so the caller's document type cannot be
        ' changed.
        If Me.cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            Me.cboFix_WhDocType2_ID.SelectedValue = Me.cboFix_WhDocType2_ID_SelectedValue_
            Me.cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings_FDateSave()
        Try
            ' A saved date is applied only when Test_Date returns an empty string for it;
            ' otherwise that control keeps today's date.
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                'Load UcFarsiDate controls
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_1) = "" Then _
                    Me.UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_1
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_2) = "" Then _
                    Me.UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_2
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                ' Mirrors LoadSettings_FDateSave: the dates are stored only while the same user
                ' setting is on.
                Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_1 = Me.UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportGoodInvoicesDetailsGroupPerson_2 = Me.UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#Region " Constructors "
    Public Sub New()
        InitializeComponent()
        ' The skin is applied in the constructor, so it is in place before the Load event runs.
        LoadProductSettings()
    End Sub
#End Region
#Region " LoadProductSettings "
    Public Sub LoadProductSettings()
        Try
            ' Both SR and INV apply the same toolbar skin; any other product keeps the default
            ' look.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SR
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.INV
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else
                    'Do Nothing
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
