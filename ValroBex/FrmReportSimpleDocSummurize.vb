Imports System.ComponentModel
Imports System.Data
Imports MelriRia
Imports MelriRia.Enums
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports SR_Common
Imports SR_Common.ErrorLog
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports Janus.Windows.GridEX

''' <summary>
''' Report form that totals one simple-document type over a Farsi date range, grouped per day or per
''' month, and shows the totals in GridEX1 and optionally in Chart1. Fill_Grid is the single refresh
''' path: it runs once during loading, after either search control, and after a combo change once
''' loading has finished. Each refresh also passes copies of the data to the toolbar for printing
''' and charting.
''' </summary>
Public Class FrmReportSimpleDocSummurize
    '**** همیشه پر شود
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportSimpleDocSummurize\"
    '** سطر انتخاب شده
    Dim current_RowID As Int64 = -1
    '** جدولی که اطلاعات در آن لود می شود
    Dim dt_ As New DataTable
    '**** می تواند از بیرون مقدار دهی شود
    '**** قبل از بارگیری لود مقدار دهی شده و پس از لود شدن فرم مقدار کمبوباکس را ست میکند
    Public cboFix_SimpleDocType_SelectedValue_ As Int32 = -1
    '**** دستور فیل گرید در زمان انتخاب کمبوباکس 
    '**** در اولین بار فرم روی false است تا از فراخوانی فیل گرید توسط دستور زیر جلوگیری شود
    '**** پس از فیل کمبوها در تابع فیل کومبو روی مقدار ترو تنظیم میشود
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    '----------------------------------------------------------------------------------------------
#Region "#Properties"
    ''' <summary>
    ''' Read only in FormLoadEvents, and only when AppFormsViewMode is 0. A caller must set it
    ''' before the form loads. With the default True the form opens maximized, and with False it
    ''' keeps its designed state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
        Get
            Return IsShowMaximized_
        End Get
    End Property
    ''' <summary>
    ''' Passed unchanged as the last argument to both summary queries. FormLoadEvents resets it to
    ''' "and (1=1)", so a value assigned before the form loads is replaced. After that only the
    ''' search controls change it, and setting the property by itself does not refresh the grid.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
        Get
            Return WhereCondition_
        End Get
    End Property
#End Region
    '----------------------------------------------------------------------------------------------
#Region "#Constructor"
    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it uses UcGridToolBar1, which
    ''' only exists after the designer code has run.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Only the Auto_Expert and Restaurant products get the toolbar's active skin. Every other
    ''' product keeps the toolbar as designed.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Auto_Expert
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Restaurant
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else
            End Select
        Catch ex As Exception
            ' Error pattern used across the form: the error is not rethrown. Its description goes
            ' to LastErrorDesc_ and to the log, tagged with ClassFullName_ plus a routine label,
            ' so the form stays open.
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# 0. ThisForm_Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Persists the date range, but only when the user setting for saving search dates is
            ' on.
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape is handled in two steps. If the ucWhere2 search panel is open, the first
            ' press only hides it, and a second press closes the form. Insert, F2 and F3 act only
            ' while the matching toolbar button is visible, so hidden buttons also disable their
            ' shortcuts.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False : Exit Sub
                    End If
                    Me.Close()
                    Exit Sub
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                        Exit Sub
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                        Exit Sub
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# A. GridEX1_Events"
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Home and End jump to the first or last row. The RowCount check keeps the move calls from
        ' running on an empty grid.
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
        ' Double-clicking a row goes through the same handler as the toolbar Edit button and the
        ' F2 key.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# B.1. ucGridToolBar_Events"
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
        ' Toggles the floating search panel. Escape and that panel's own close button also hide
        ' it.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# B. ucWhere_Events"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The clause from the search control replaces the previous condition completely rather
        ' than adding to it. The grid is then reloaded with the current dates, type and grouping.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The panel is hidden before the query runs, so the grid is visible while it reloads.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# C. Edit Controls Events"
    Private Sub cboFix_SimpleDocType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_SimpleDocType.SelectedIndexChanged
        ' Binding the combo's DataSource in Fill_Combo raises this event before the form has
        ' finished loading. The flag only becomes True after the first Fill_Grid in
        ' FormLoadEvents, so those early changes do not start extra queries.
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Fill_Grid()
        End If
    End Sub
    Private Sub optDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDaily.CheckedChanged, optMonthly.CheckedChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
        End If
    End Sub
    Private Sub chkShowGraph_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowGraph.CheckedChanged
        With Chart1
            ' The chart is laid exactly over the grid by copying the grid's position and size at
            ' the moment the box is toggled. Later resizing of the grid is not followed.
            .Location = GridEX1.Location
            .Size = GridEX1.Size
            .Visible = chkShowGraph.Checked
        End With
    End Sub
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# 1. FormLoad Sub"
    '----------------------------------------------------------------------------------------------
    Private Sub FormLoadEvents()
        Try
            ' Runs first so the combo already has its data and any preset value before Fill_Grid
            ' reads SelectedValue.
            Fill_Combo()
            '---
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            '---
            With UcGridToolBar1
                ' Appending the current user's RowID makes the toolbar's unique name different for
                ' each user. The report name stays just the form name.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            '----
            Me.WhereCondition_ = "and (1=1)"
            '----
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            ' Both dates start at today's Farsi date. The next call may replace them with saved
            ' dates.
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            LoadSettings_FDateSave()
            ' The first query runs here, before the flag is set True and before the user controls
            ' are loaded.
            Fill_Grid()
            '----
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            '---
            SetUserAccess()
            ' Grid styling is applied last, after the grid already has its data source.
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# 2. Fill Data Subs"
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' The panel is disabled and a status text is shown. DoEvents lets the label repaint
            ' before the blocking database call. The Finally block always clears the text and
            ' re-enables the panel, even when the query fails.
            PanelBackGround.Enabled = False : lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            Dim sm As New SR_DatabaseLayer.Salesroom.Reports
            ' The daily or monthly query gets the same four arguments: both dates, the selected
            ' type's RowID from the combo's ValueMember, and the current condition. If neither
            ' option is checked, dt_ keeps its previous table.
            If optDaily.Checked Then
                dt_ = sm.SimpleDoc_DailySum(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_SimpleDocType.SelectedValue, WhereCondition_)
            ElseIf optMonthly.Checked Then
                dt_ = sm.SimpleDoc_MonthlySum(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_SimpleDocType.SelectedValue, WhereCondition_)
            End If
            GridEX1.DataSource = dt_
            ' The chart and the report tables are rebuilt from the new dt_ on every refresh. An
            ' exception in either one is caught below, after the grid has already been rebound.
            Fill_Chart()
            SetFastReportDataTable()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = "" : Me.PanelBackGround.Enabled = True : ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub
    ''' <summary>
    ''' Resets to -1, then reads the current row's RowID cell. GetNumericValue falls back to -1 when
    ''' that value is not numeric, so -1 means no usable selection.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then
            Exit Sub
        ElseIf IsNothing(GridEX1.CurrentRow) = True Then
            Exit Sub
        ElseIf GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' A copy is used so that setting captions for the report does not change the table bound
        ' to the grid and chart. The FDate, CountRecords and DocPrice columns must exist. If one
        ' is missing, the exception ends up in Fill_Grid's handler.
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Item("FDate").Caption = "تاریخ"
            .Item("CountRecords").Caption = "تعداد اسناد"
            .Item("DocPrice").Caption = "جمع مبالغ اسناد"
        End With
        UcGridToolBar1.DataTableFastReport = dt
        '----------------------------------------------------------------------------------------------
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        ' The same captioned copy serves both as the report data and as the toolbar's chart data.
        UcGridToolBar1.DataTableChart = dt
    End Sub
    ''' <summary>
    ''' Builds a one-row table of text columns that describe the current filters for the printed
    ''' report. It uses the combo's displayed name, not its RowID, and leaves the grouping text
    ''' empty if neither option is checked.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt_Params As New DataTable
        With dt_Params
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("DocType")
            .Columns.Add("DailyOrMonthly")
            '---
            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Columns.Item("DocType").Caption = "نوع سند"
            .Columns.Item("DailyOrMonthly").Caption = "روزانه یا ماهانه"
            '---
            Dim DailyOrMonthly As String = ""
            If optDaily.Checked Then
                DailyOrMonthly = "روزانه"
            ElseIf optMonthly.Checked Then
                DailyOrMonthly = "ماهانه"
            End If
            ' (داده ها ) -> .Rows.Add(...string...) گاهی از اوقات اگر سطری هم  به گزارش ارسال نشود باعث بروز خطای زیر میشود
            'Index and length must refer to a location within the string.
            'Parameter name: length
            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_SimpleDocType.Text, DailyOrMonthly)
        End With
        Return dt_Params
    End Function
    Private Sub ShowViewForm()
    End Sub
    Private Sub Fill_Combo()
        Dim sm As New SR_DatabaseLayer.Salesroom.Fix_SimpleDocType
        ' The empty argument is passed as the filter, so the combo lists the rows that Select_All
        ' returns for it.
        Dim dt As DataTable = sm.Select_All("")
        '---
        With cboFix_SimpleDocType
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        '---
        If cboFix_SimpleDocType_SelectedValue_ > -1 Then
            cboFix_SimpleDocType.SelectedValue = cboFix_SimpleDocType_SelectedValue_
            cboFix_SimpleDocType.Enabled = False
        End If
    End Sub
    Private Sub Fill_Chart()
        With Chart1
            ' Binds to dt_ itself, not the captioned copy, and plots DocPrice against FDate on the
            ' first series. Labels show the values with thousands separators, so 1234567 appears
            ' as 1,234,567.
            .DataSource = dt_
            '-------
            .Series(0).ValueMemberX = "FDate"
            .Series(0).ValueMembersY = "DocPrice"
            '-------
            .Series(0).ShowLabelAsValue = True
            .Series(0).Font = New Font("tahoma", 8, FontStyle.Regular)
            .Series(0).LabelFormat = "#,##0"
            .Series(0).SmartLabels.Enabled = True
            '-------
            .DataBind()
            '-------------------------------------------------------------
            'Axis-------
            .ChartAreas("Default").AxisX.Margin = False
            ' An interval of 1 prints every date. A -90 angle turns the labels vertical so that
            ' long runs of daily dates do not overlap.
            .ChartAreas("Default").AxisX.Interval = 1
            .ChartAreas("Default").AxisX.MajorGrid.Enabled = False
            .ChartAreas("Default").AxisX.LabelStyle.Font = New Font("tahoma", 8, FontStyle.Regular)
            .ChartAreas("Default").AxisX.LabelStyle.FontAngle = -90
            '------------------------------------------------------------'
            .ChartAreas("Default").AxisY.LabelStyle.Format = "#,##0"
            .ChartAreas("Default").AxisY.LabelStyle.Font = New Font("tahoma", 8, FontStyle.Regular)
        End With
    End Sub
    '----------------------------------------------------------------------------------------------
#End Region
    '----------------------------------------------------------------------------------------------
#Region "# 3. LoadSettings & SaveSettings & SetUserAccess"
    '----------------------------------------------------------------------------------------------
    Private Sub LoadSettings()
        Try
            ' تنظیمات نمایش گرید
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            Call ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings_FDateSave()
        Try
            ' Each saved date is applied only when FarsiDate.Test_Date returns an empty string for
            ' it. Otherwise today's date, set just before this call, stays in place. The two dates
            ' are checked independently.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportSimpleDocSummurize_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportSimpleDocSummurize_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportSimpleDocSummurize_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportSimpleDocSummurize_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' This is the counterpart of LoadSettings_FDateSave and is gated by the same user
            ' setting. Both dates are written to the form's own two keys, then Save persists them
            ' for the next opening.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportSimpleDocSummurize_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportSimpleDocSummurize_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------
#End Region
    '----------------------------------------------------------------------------------------------
End Class
