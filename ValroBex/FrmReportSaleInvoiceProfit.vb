' Lists sale invoices with their profit between two Farsi dates, narrowed by a where clause, in a
' Janus grid. It also hands a captioned copy of the same data to the grid toolbar for fast reports
' and charts. On load it sets up the toolbar, defaults both dates to today, then restores saved
' dates before the first query runs. Each search control replaces WhereCondition_ and calls
' Fill_Grid again, which re-selects the previously current row by RowID. Viewing a row opens
' FrmNewWhDoc for that warehouse document, and closing the form saves the date range.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.ClsMatchCode_Enums
Imports ValroBex.ClsGeneral

Imports SR_DatabaseLayer
Imports AmirLibrary
Imports Janus.Windows.GridEX.EditControls


Imports System.Data.SqlClient

Public Class FrmReportSaleInvoiceProfit
    ''' <summary>
    ''' Prefix for every error and trace log entry, so each entry names this form and the routine
    ''' that wrote it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportSaleInvoiceProfit\"
    ''' <summary>
    ''' RowID of the row that was current before the last refill, or -1 when there was none;
    ''' Fill_Grid uses it to find that row again after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
#Region "Properties"
    ''' <summary>
    ''' Latest query result; it is bound to the grid and copied for the report and chart, so it is
    ''' replaced on every refill.
    ''' </summary>
    Private dt_ As New DataTable

    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Only consulted when AppFormsViewMode is 0; mode 1 always opens the form in normal size.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ' set this in every case you call this FRM for every purpose of use
    Private WhereCondition_ As String
    ''' <summary>
    ''' FormLoadEvents resets the backing field to "and (1=1)", so the clause that reaches the query
    ''' is either that default or the last clause sent by a search control.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#End Region
#Region "Form Event Procedures"
    ''' <summary>
    ''' Persists the date range; any error is logged and not rethrown, so closing always completes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape first hides the ucWhere2 search panel if it is open, and only a second Escape closes
    ''' the form. Insert, F2 and F3 act only when the matching toolbar button is visible, so the
    ''' keys never bypass what the toolbar hides.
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
                    If Me.UcGridToolBar1.btnNew_Visible = True Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If Me.UcGridToolBar1.btnEdit_Visible = True Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If Me.UcGridToolBar1.btnView_Visible = True Then Call UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The RowCount check keeps Home and End from moving in an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    ''' <summary>
    ''' Double-click opens the same view as the toolbar View button and F3.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Call UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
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
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' The inline search replaces the whole condition rather than adding to the previous one.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' The panel is hidden before the refill so it does not cover the new results.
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
#Region "Sub And Functions..."
    ''' <summary>
    ''' Order matters: the toolbar identity is set before UserControl_Load, and the dates are first
    ''' set to today and then possibly overridden by saved values before the first Fill_Grid, so the
    ''' first query already uses the restored range.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            Select Case My.MySettings.Default.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' Combining the form name with the user's RowID gives the toolbar a name that is
                ' distinct per form and per user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' The default begins with "and" and tests 1=1, so it adds no restriction to the query.
            WhereCondition_ = "and (1=1)"
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            Call LoadSettings_FDateSave()
            Call Fill_Grid()
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            Call LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status text paints before the query blocks the
    ''' UI thread. The Finally block always clears the label, re-enables the panel and focuses
    ''' ucWhere1, even when the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Beginning)
        Try
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' Must run before DataSource is replaced, since afterwards CurrentRow would belong to
            ' the new data.
            Call Set_current_RowID()
            Dim c As New Salesroom.Reports
            ' The query takes the two date controls as the range and appends WhereCondition_.
            dt_ = c.WhDocH_SaleInvoiceProfit(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            GridEX1.DataSource = dt_
            ' Runs after every successful load, so the report and chart data always match what the
            ' grid shows.
            SetFastReportDataTable()
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Ending)
    End Sub
    ''' <summary>
    ''' The reset to -1 comes first so every early exit leaves -1 behind; -1 is also passed as the
    ''' fallback when the RowID cell is read.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    ''' <summary>
    ''' Works on a copy, so removing RowID and renaming captions never touches the table bound to
    ''' the grid. If the query result lacks any of these columns, the exception is logged by
    ''' Fill_Grid after the grid has already been bound.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("PayablePrice").Caption = "مبلغ قابل پرداخت"
            .Item("PurchaseTotalPrice").Caption = "بهای تمام شده"
            .Item("Profit").Caption = "سود فاکتور"
        End With
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        ' The chart receives the same trimmed, captioned copy as the fast report.
        UcGridToolBar1.DataTableChart = dt
    End Sub
    ''' <summary>
    ''' Builds a one-row table whose columns FDate_1 and FDate_2 match the report's parameter names.
    ''' It holds the dates as they were at the last refill, so the report header matches the data
    ''' even if the date controls are edited later.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim _Rpt As New DataTable
        With _Rpt
            '    PARAMETER[@FDate_1] ,PARAMETER[@FDate_2]
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"

            .Rows.Add(New Object() {UcFarsiDate1.Value, UcFarsiDate2.Value})
        End With
        Return _Rpt
    End Function
    ''' <summary>
    ''' Looks up the document header by the selected RowID to learn both document types, then opens
    ''' it non-modally in FrmNewWhDoc with mode 2. Repeated calls open separate windows.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID_ As Int64 = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim dt_temp As DataTable

        ' Both types stay 0 when no header row is found for the RowID, and the form is still
        ' opened.
        Dim Fix_WhDocType1_ID_ As Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ As Fix_WhDocType2 = 0

        Dim c As New SR_DatabaseLayer.Salesroom.WhDocH
        dt_temp = c.Select_By_RowID(RowID_)
        If dt_temp.Rows.Count > 0 Then
            Fix_WhDocType1_ID_ = AmirValidation.Validating.GetNumericValue(dt_temp.Rows(0).Item("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ = AmirValidation.Validating.GetNumericValue(dt_temp.Rows(0).Item("Fix_WhDocType2_ID"), 0)
        End If

        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me

            .FormMode_ = 2
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = RowID_

            'set Owner to get @ gridex .FontChanged event 
            If My.MySettings.Default.IsFormOwnerActive = True Then .Owner = Me

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub Fill_Combo()
    End Sub
    ''' <summary>
    ''' Runs after the first Fill_Grid, so the grid style is applied to already-bound data.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' A saved date is applied only when FarsiDate.Test_Date returns an empty string for it;
    ''' otherwise that control keeps today's date set in FormLoadEvents.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Both dates are written without validation; they are checked only when the next load reads
    ''' them.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportSaleInvoiceProfit_2 = UcFarsiDate2.Value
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings needs UcGridToolBar1, so it must follow InitializeComponent.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The Salesroom and Accounting products both apply the toolbar's active skin, and any other
    ''' product leaves the toolbar's skin unchanged.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Salesroom

                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Accounting
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region


End Class
