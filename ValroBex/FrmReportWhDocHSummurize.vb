' Builds a summary report of warehouse documents for one document type and a date range, grouped
' either by day or by month. On load, Fill_Combo fills the type list before Fill_Grid runs,
' because Fill_Grid reads the combo's SelectedValue. Fill_Grid asks the Reports layer for the
' summary and stores it in dt_, which the grid, chart and toolbar report tables all read.
' WhereCondition_ is shared by the two filter controls and every refresh. The refresh-on-change
' flag is set only after the first fill, so combo events raised while the list is being bound do
' not query twice.
Imports SR_Common

Public Class FrmReportWhDocHSummurize

    ''' <summary>
    ''' Prefix for every error and trace log entry from this form; each handler appends its own
    ''' method label to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class " & _
    "FrmReportWhDocHSummurize\"

    ''' <summary>
    ''' Reset to -1 whenever no grid row can be read, so -1 means "no current row".
    ''' </summary>
    Private current_RowID As Int64 = -1

    ''' <summary>
    ''' Last summary result; bound to the grid and the chart, and copied for the toolbar's report
    ''' and chart tables.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' A caller can set this before the form loads to preselect a document type and lock the combo.
    ''' Any value above -1, including 0, counts as a preset; the default -1 leaves the choice to the
    ''' user.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1

    ''' <summary>
    ''' Stays False until FormLoadEvents has done its first Fill_Grid.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ''' <summary>
    ''' Extra SQL condition text passed to the summary queries; it is replaced by whatever either
    ''' filter control returns.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

#Region " Form Event Handlers "

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            ' Every catch block in this form follows this pattern: keep the last error text for
            ' the rest of the app, then log it with the class prefix and a method label.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape hides the pop-up filter first and closes the form only when that filter is
            ' already hidden. Insert, F2 and F3 act only if the matching toolbar button is
            ' visible, so hidden buttons cannot be reached from the keyboard either.
            Select Case e.KeyCode
                Case Keys.Escape
                    If Me.ucWhere2.Visible = True Then
                        Me.ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.End
                ' The row-count check avoids moving in an empty grid.
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If
            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles _
    GridEX1.RowDoubleClick
        ' A double-click goes to the same handler as F2 and the toolbar's Edit button.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles _
        GridEX1.ColumnButtonClick
    End Sub

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click

    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click

    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click

    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        Me.ucWhere2.Visible = Not Me.ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' ucWhere1 stays on screen, so its search only stores the condition and refreshes.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' ucWhere2 is a toggled pop-up, so it is hidden before the refresh.
        Me.ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub

    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then
            Fill_Grid()
        End If
    End Sub

    Private Sub optDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMonthly.CheckedChanged, optDaily.CheckedChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then
        End If
    End Sub

    Private Sub chkShowGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGraph.CheckedChanged
        With Chart1
            ' Places the chart exactly over the grid's bounds, so ticking the box swaps the grid
            ' view for the graph without any layout change.
            .Location = GridEX1.Location
            .Size = GridEX1.Size
            .Visible = chkShowGraph.Checked
        End With
    End Sub

#End Region

#Region " SubRutines of Form Events "

    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            ' The Maximized setting applies only when IsShowMaximized is still True, so a caller
            ' can turn that property off to keep this form normal-sized.
            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.MDIFormsViewMode.Maximized
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case SR_Common.Enums.MDIFormsViewMode.Normal
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' The form name is joined with the current user's RowID, so toolbar state is kept
                ' per user. For example, a form named X and RowID 7 give X7.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' Starts with "and" and is always true, so the first load adds no filter to the query.
            WhereCondition_ = "and (1=1)"
            ' Both dates start at today; LoadSettings_FDateSave may then replace them with saved
            ' values before the first query.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            LoadSettings_FDateSave()
            ' Must come after Fill_Combo and the date setup, and before the flag is set on the
            ' next line.
            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & _
        "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' Disables the whole panel while the query runs. DoEvents lets the status label
            ' repaint before the blocking call. The Finally block re-enables the panel and clears
            ' the label even if the query fails.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            Dim Reports As New SR_DatabaseLayer.Salesroom.Reports
            ' The radio buttons choose which grouping query runs; both receive the same dates,
            ' type id and condition. If neither button is checked, dt_ keeps its previous table.
            If Me.optDaily.Checked Then
                dt_ = Reports.WhDocH_DailySum(Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, Me.cboFix_WhDocType2_ID.SelectedValue, WhereCondition_)
            ElseIf Me.optMonthly.Checked Then
                dt_ = Reports.WhDocH_MonthlySum(Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, Me.cboFix_WhDocType2_ID.SelectedValue, WhereCondition_)
            End If

            Me.GridEX1.DataSource = dt_
            ' The chart and the report tables are rebuilt from the same dt_ after each refresh.
            Fill_Chart()
            SetFastReportDataTable()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & _
        "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        ' Reads the RowID cell of the focused row and passes -1 as the second argument.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue( _
        GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy, so the display captions set here do not change the table bound to the
        ' grid and the chart.
        Dim dt As DataTable = Me.dt_.Copy
        With dt.Columns
            .Item("FDate").Caption = "تاریخ"
            .Item("CountRecords").Caption = "تعداد فاکتورها"
            .Item("PayablePrice").Caption = "جمع مبالغ فاکتورها"
        End With
        ' The same captioned copy feeds both the report and the toolbar chart.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Builds a one-row table of the filters in effect, for display in the report.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("InvoiceType")
            .Columns.Add("DailyOrMonthly")
            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Columns.Item("InvoiceType").Caption = "نوع فاکتور"
            .Columns.Item("DailyOrMonthly").Caption = "روزانه یا ماهانه"
            Dim DailyOrMonthly As String = ""
            If Me.optDaily.Checked Then
                DailyOrMonthly = "روزانه"
            ElseIf Me.optMonthly.Checked Then
                DailyOrMonthly = "ماهانه"
            End If
            ' Stores the combo's display text, not its id. DailyOrMonthly stays empty if neither
            ' option is checked.
            .Rows.Add(Me.UcFarsiDate1.Value, _
            Me.UcFarsiDate2.Value, Me.cboFix_WhDocType2_ID.Text, DailyOrMonthly)
        End With
        Return dt
    End Function

    Private Sub ShowViewForm()

    End Sub

    Private Sub Fill_Combo()
        Dim Fix_WhDocType2 As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        ' The list's values are RowID and its display text is RowName, as bound below.
        Dim dt As DataTable = Fix_WhDocType2.Select_All_Invoices("")
        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        ' Setting the preset happens after the DataSource is bound, because before that there are
        ' no items to select.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            Me.cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            Me.cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub

    Private Sub Fill_Chart()
        With Chart1
            .DataSource = Me.dt_
            ' Plots PayablePrice against FDate, one point per summary row, with each point
            ' labelled by its value.
            .Series(0).ValueMemberX = "FDate"
            .Series(0).ValueMembersY = "PayablePrice"
            .Series(0).ShowLabelAsValue = True
            .Series(0).Font = New Font("tahoma", 8, FontStyle.Regular)
            ' "#,##0" adds thousands separators and drops decimals, so 1234567.4 shows as
            ' 1,234,567. The Y axis below uses the same format.
            .Series(0).LabelFormat = "#,##0"

            .Series(0).SmartLabels.Enabled = True
            .DataBind()


            .ChartAreas("Default").AxisX.Margin = False
            ' An interval of 1 labels every date on the X axis. The -90 angle turns those labels
            ' vertical so that long date strings fit.
            .ChartAreas("Default").AxisX.Interval = 1
            .ChartAreas("Default").AxisX.MajorGrid.Enabled = False
            .ChartAreas("Default").AxisX.LabelStyle.Font = New Font("tahoma", 8, FontStyle.Regular)
            .ChartAreas("Default").AxisX.LabelStyle.FontAngle = -90

            .ChartAreas("Default").AxisY.LabelStyle.Format = "#,##0"

            .ChartAreas("Default").AxisY.LabelStyle.Font = New Font("tahoma", 8, FontStyle.Regular)

        End With
    End Sub

    Private Sub LoadSettings()
        Try
            With Me
                .GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
                ' The alternating row colour comes from app settings, then the shared grid style
                ' is applied on top of it.
                .GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor : ClsGeneral.SetDatagridviewStyle(.GridEX1)
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            ' Saved dates are used only when the user setting allows it. Each date is applied only
            ' if Test_Date returns an empty string for it; otherwise today's date, set earlier, is
            ' kept.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocHSummurize_1) = "" Then
                    Me.UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportWhDocHSummurize_1
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocHSummurize_2) = "" Then
                    Me.UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportWhDocHSummurize_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                ' Called from FormClosed, so the dates in effect at closing are the ones restored
                ' on the next load.
                Settings_FDateSave.Default.FrmReportWhDocHSummurize_1 = Me.UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportWhDocHSummurize_2 = Me.UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SaveSettings()", Err.Description)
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


#End Region

#Region " General Methods of Form "

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Must follow InitializeComponent, because it uses the toolbar control created there.
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the same toolbar skin; for any other product the toolbar
            ' is left unchanged.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Secretarial
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
