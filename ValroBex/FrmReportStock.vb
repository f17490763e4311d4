' Shows a stock report for one warehouse or for all warehouses in a grid, and opens a read-only
' product form for the selected row. Fill_Grid is the single refresh path. It is called on load,
' by both filter controls, by the warehouse combo and by the all-warehouses checkbox. Each refresh
' saves the selected row's RowID, reloads dt_ from Reports.Stock, gives the toolbar a captioned
' copy for reports and charts, and then reselects the row. WhereCondition_ is shared between the
' filter controls and Fill_Grid. Fill_Combo must run before the first Fill_Grid, because Fill_Grid
' reads the combo's SelectedValue.
Option Strict On
Public Class FrmReportStock

#Region " Class Memebers Desc "
    '**********************************************************************************
    'Class Name ->  FrmReportStock
    '**********************************************************************************
#End Region
#Region " FieldNames Constant "
    ''' <summary>
    ''' Prefix for the location strings written to the error and trace logs.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportStock\"
#End Region
#Region " Constructors "
    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it uses UcGridToolBar1, which
    ''' exists only once the designer code has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
#End Region
#Region " Class Members (Fields and Properties) "
    ''' <summary>
    ''' RowID of the row that was selected before a reload, or -1 for none; Fill_Grid uses it to
    ''' reselect that row after rebinding.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Holds the table from the last successful Reports.Stock call; if the call throws, the
    ''' previous table and grid binding stay in place.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has run, so index changes raised
    ''' while Fill_Combo binds the combo do not trigger a reload before WhereCondition_ is set.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    '******
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter text passed to Reports.Stock; it starts as an always-true condition on load and is
    ''' replaced by whichever filter control searches.
    ''' </summary>
    Private WhereCondition_ As String
    '******
    Public Property IsShowMaximized() As Boolean
        Get
            Return (IsShowMaximized_)
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this property does not refresh the grid; the caller must call Fill_Grid afterwards.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return (WhereCondition_)
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

#End Region
#Region " Class Classes "
#Region " Class FrmReportStock Form Events "
    ''' <summary>
    ''' Errors from SaveSettings are only logged, so the form still closes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The first Escape hides the ucWhere2 search panel if it is open, and a second Escape closes
    ''' the form. Insert, F2 and F3 act only while the matching toolbar button is visible.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                        Exit Sub
                    Else
                        Me.Close()
                        Exit Sub
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        Call UcGridToolBar1_Add_Click()
                        Exit Sub
                    End If

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        Call UcGridToolBar1_Edit_Click()
                        Exit Sub
                    End If

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        Call UcGridToolBar1_View_Click()
                        Exit Sub
                    End If

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Both moves are guarded by RowCount &gt; 0, so Home and End do nothing on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If Me.GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If Me.GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select
    End Sub
    ''' <summary>
    ''' A double-click follows the same path as the View button.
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
        Call ShowViewForm()
    End Sub
    ''' <summary>
    ''' Toggles the pop-up search panel without reloading.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not (ucWhere2.Visible)
    End Sub
    ''' <summary>
    ''' ucWhere1 stays visible after a search, whereas ucWhere2 is hidden before the reload.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        Me.WhereCondition_ = WhereClasue
        Call Me.Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        Me.WhereCondition_ = WhereClasue
        Me.ucWhere2.Visible = False
        Call Me.Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub

    ''' <summary>
    ''' The guard stops the reloads that the combo's data binding would cause during load.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then Me.Fill_Grid()
    End Sub
    ''' <summary>
    ''' When the box is checked, the combo is disabled and Fill_Grid sends -1 as the warehouse id.
    ''' </summary>
    Private Sub chkAllWarehouses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllWarehouses.CheckedChanged
        cboWarehouse_ID.Enabled = Not (chkAllWarehouses.Checked)
        Call Fill_Grid()
    End Sub
    ''' <summary>
    ''' Index 0 shows a stock of 12.3456 as 12 (N0), index 1 shows it as 12.346 (N3), and index 2
    ''' clears the format so the raw value shows. Any failure, such as a missing Stock column, is
    ''' silently ignored.
    ''' </summary>
    Private Sub cboStockFormatString_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStockFormatString.SelectedIndexChanged
        Try
            Select Case cboStockFormatString.SelectedIndex
                Case 0 'Rounded
                    GridEX1.CurrentTable.Columns("Stock").FormatString = "N0"
                Case 1 'RoundedToThree
                    GridEX1.CurrentTable.Columns("Stock").FormatString = "N3"
                Case 2 'accurate
                    GridEX1.CurrentTable.Columns("Stock").FormatString = ""
            End Select
        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub FormLoadEvents()
        Try

            ' The format index is set before the grid is first filled.
            cboStockFormatString.SelectedIndex = 0
            '*****
            Call Fill_Combo()
            '*****
            Select Case My.Settings.AppFormsViewMode
                ' Mode 0 maximizes only when IsShowMaximized_ is True; other modes leave the
                ' designer's window state unchanged.
                Case 0 'Maximized
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1 'Normal
                    Me.WindowState = FormWindowState.Normal
            End Select
            '*****
            With UcGridToolBar1
                ' UniqName includes the current user's RowID, while UniqNameReport uses only the
                ' form name.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            '*****
            WhereCondition_ = "and (1=1)"
            Call Fill_Grid()
            ' Combo-driven reloads are enabled only now that the combo is bound and
            ' WhereCondition_ is set.
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            '*****
            Call ucWhere1.UserControl_Load()
            Call ucWhere2.UserControl_Load()
            Call UcGridToolBar1.UserControl_Load()
            '*****
            Call SetUserAccess()
            Call LoadSettings()
            '============================
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The panel is disabled and DoEvents lets the status label repaint before the blocking query
    ''' runs. The Finally block clears the label, re-enables the panel and focuses ucWhere1 even
    ''' when loading fails.
    ''' </summary>
    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Begin)
        Try
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            '*******
            My.Application.DoEvents()
            ' The selection is captured before DataSource is replaced, because rebinding discards
            ' the current row.
            Call Set_current_RowID()

            '*******
            Dim Reports As SR_DatabaseLayer.Salesroom.Reports
            ' -1 requests all warehouses and is kept when chkAllWarehouses is checked.
            Dim WarehouseRowID As Int64 = -1
            ' This needs cboWarehouse_ID to be bound already by Fill_Combo, so that SelectedValue
            ' holds a RowID.
            If chkAllWarehouses.Checked = False Then WarehouseRowID = CType(cboWarehouse_ID.SelectedValue, Long)

            Reports = New SR_DatabaseLayer.Salesroom.Reports
            dt_ = Reports.Stock(WarehouseRowID, WhereCondition_)
            GridEX1.DataSource = dt_
            '===========
            Call SetFastReportDataTable()
            ' Reselects the row whose RowID matches the one saved before the reload.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            '*******

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            '*******
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.End)
    End Sub

    ''' <summary>
    ''' Leaves -1 when there is no current row or its index is negative; a cell value that is not
    ''' numeric also converts to the fallback of -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Long)
    End Sub
    ''' <summary>
    ''' Works on a copy, so removing RowID leaves the grid's own table intact. Every listed column
    ''' must exist; if one is missing, the call throws, the error is logged by Fill_Grid's handler,
    ''' and the row reselection is skipped. The same copy feeds both the report and the chart.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt_fast_report_ As System.Data.DataTable = dt_.Copy()
        With dt_fast_report_.Columns
            'Remove Unused Columns*******************************
            .Remove("RowID")
            '*****************************************************
            .Item("RowCode").Caption = "بارکد کالا"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"
            .Item("RowName").Caption = "نام کالا"
            .Item("RowNameEN").Caption = "نام لاتین کالا"
            .Item("RowNameAlias").Caption = "نام اختصاری کالا"
            .Item("Stock").Caption = "موجودی"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            .Item("GoodCategory_ID_N").Caption = "طبقه بندی کالا"
        End With
        UcGridToolBar1.DataTableFastReport = dt_fast_report_
        UcGridToolBar1.DataTableFastReportParams = Me.ReportParameters()
        UcGridToolBar1.DataTableChart = dt_fast_report_
    End Sub
    ''' <summary>
    ''' Builds a one-row, one-column table holding the warehouse label shown on the report: a fixed
    ''' text when all warehouses are selected, otherwise the combo's displayed name.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("WarehouseName")
            .Columns("WarehouseName").Caption = "انبار"
            '-----------------------------------------------
            Dim WarehouseName As String = ""
            If chkAllWarehouses.Checked = True Then
                WarehouseName = "همه انبارها"
            Else
                WarehouseName = cboWarehouse_ID.Text
            End If
            '-----------------------------------------------
            .Rows.Add(WarehouseName)
        End With
        Return (dt)
    End Function

    ''' <summary>
    ''' Needs a non-empty grid and a current row with a non-negative index. It opens FrmNewGood in
    ''' View mode for that row's RowID, or -1 if the cell is not numeric, as a non-modal window that
    ''' is owned by this form only when IsFormOwnerActive is set.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim newFrm As New FrmNewGood
        With newFrm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Long)
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Loads warehouses with IsActive.All, so inactive warehouses are listed too. With ValueMember
    ''' set to RowID, SelectedValue yields the id that Fill_Grid converts to Long.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim DataTableWarehouse As DataTable
        Dim SR_Warehouse As New SR_DatabaseLayer.Salesroom.Warehouse
        DataTableWarehouse = SR_Warehouse.Select_All(SR_Common.Enums.IsActive.All, "")
        With cboWarehouse_ID
            .DataSource = DataTableWarehouse
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
    End Sub

    ''' <summary>
    ''' Runs last in FormLoadEvents, so the style settings apply to the grid after it has been
    ''' filled.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ValroBex.ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub
    Private Sub SaveSettings()
        Try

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

#End Region
    ''' <summary>
    ''' Both product values apply the same toolbar skin; any other product value leaves the toolbar
    ''' unchanged.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesRoom
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Runako
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
