' Shows a stock report of goods with their stock and order point, for one warehouse or for all of
' them, in a Janus grid. On load the warehouse combo is filled first, then the grid toolbar is set
' up, then the first query runs through Fill_Grid. After that, warehouse changes, the
' all-warehouses box and the two ucWhere search controls all feed Fill_Grid. Fill_Grid stores each
' result in dt_ and hands a captioned copy to the toolbar's report and chart. Errors are caught in
' each routine, stored in LastErrorDesc_ and written to ErrorLog, so the form keeps running.
Option Explicit On
Option Strict On
#Region " Imports "
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.GridSettings
Imports SR_DatabaseLayer
Imports MelriRia.Enums
Imports AmirLibrary.AmirValidation.Validating
#End Region

Partial Public Class FrmReportOrderPoint
#Region " Constants "
    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog location string in this form; the routine name is
    ''' appended to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportOrderPoint\"
#End Region
#Region "Members"
    ''' <summary>
    ''' RowID of the row that was current before the last refresh, or -1 if there was none;
    ''' Fill_Grid uses it to select the same good again after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    Private dt_ As New DataTable
    ''' <summary>
    ''' Stays False while the combo is filled and the first query runs, because setting the combo's
    ''' DataSource raises SelectedIndexChanged; FormLoadEvents sets it to True only after the first
    ''' Fill_Grid.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
#End Region
#Region " Properties "
    ''' <summary>
    ''' Only used when My.Settings.AppFormsViewMode is 0, to choose between maximized and the
    ''' designer's window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' Filter text passed to Reports.OrderPoint; it is replaced by whichever ucWhere control last
    ''' raised Search_Click.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region "Events Procedures"
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating search panel and closes the form only when that
            ' panel is already hidden; Insert, F2 and F3 act only when the matching toolbar button
            ' is visible, so keys follow the same rules as the buttons.
            Select Case e.KeyCode
                Case Keys.Escape
                    If (ucWhere2.Visible) Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert : If UcGridToolBar1.btnNew_Visible Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2 : If UcGridToolBar1.btnEdit_Visible Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3 : If UcGridToolBar1.btnView_Visible Then Call UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Home and End jump to the first or last row; the RowCount check avoids moving in an empty
    ''' grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home : If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End : If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' A double-click opens the same read-only view as the toolbar's View button.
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
    ''' <summary>
    ''' Toggles ucWhere2, which is the pop-up search panel; ucWhere1 stays on the form.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not (ucWhere2.Visible)
    End Sub
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub
    ''' <summary>
    ''' Same as ucWhere1's search, but it also hides the pop-up panel before refreshing.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
    ''' <summary>
    ''' Ignored until the form has finished its first load; see
    ''' Is_Fill_Grid_On_ComboBox_Selection_Change.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then Fill_Grid()
    End Sub
    ''' <summary>
    ''' Checking the box disables the combo, because a single warehouse no longer applies, and then
    ''' requeries.
    ''' </summary>
    Private Sub chkAllWarehouses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllWarehouses.CheckedChanged
        cboWarehouse_ID.Enabled = Not chkAllWarehouses.Checked
        Fill_Grid()
    End Sub
#End Region
#Region "Form Functions"
    ''' <summary>
    ''' Fill_Combo runs before Fill_Grid so the combo has a selected warehouse to read, and the
    ''' toolbar gets its names and connection before Fill_Grid gives it report tables.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            ' Mode 0 maximizes only when IsShowMaximized is True; mode 1 forces Normal; any other
            ' value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0 : If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1 : Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' The user's RowID is appended to the form name, so the toolbar key is separate
                ' for each user, while the report key is shared.
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With
            ' An always-true condition, so the first load applies no extra filter.
            WhereCondition_ = "and (1=1)"
            Call Fill_Grid()
            ' From here on, choosing another warehouse refreshes the grid at once.
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            Call ucWhere1.UserControl_Load()
            Call ucWhere2.UserControl_Load()
            Call UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' The panel is disabled and DoEvents is called so the status text is painted before
            ' the blocking database call; the Finally block restores both even when the query
            ' fails.
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' The current RowID must be read before DataSource is replaced, because rebinding
            ' loses the current row.
            Call Set_current_RowID()
            Dim Wh_ID As Int64 = -1
            ' Wh_ID stays -1 when all warehouses are checked; if the combo has no selection,
            ' SelectedValue is Nothing and CType turns it into 0.
            If Not chkAllWarehouses.Checked Then Wh_ID = CType(cboWarehouse_ID.SelectedValue, Int64)
            Dim _Reports As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = _Reports.OrderPoint(Wh_ID, WhereCondition_)
            GridEX1.DataSource = dt_
            ' Builds the report and chart tables from dt_; if a column named there is missing from
            ' the query result, the exception skips the Find below and is logged.
            SetFastReportDataTable()
            ' Selects the row whose RowID matches the saved one, e.g. 57 before refresh means row
            ' 57 is current again if it is still in the result; a saved -1 matches nothing.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub
    ''' <summary>
    ''' Resets to -1 first, so with no current row, or the new-row position with a negative index,
    ''' nothing is restored after the refresh.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A RowID cell that cannot be read as a number gives -1 through the fallback argument.
        current_RowID = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy, so removing RowID and changing captions does not touch the table bound
        ' to GridEX1.
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            ' RowID is dropped so the report and chart show only business columns; the captions
            ' become the localized column headers.
            .Remove("RowID")
            .Item("RowCode").Caption = "بارکد کالا"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"
            .Item("RowName").Caption = "نام کالا"
            .Item("RowNameEN").Caption = "نام لاتین کالا"
            .Item("RowNameAlias").Caption = "نام اختصاری کالا"
            .Item("Stock").Caption = "موجودی"
            .Item("OrderPoint").Caption = "نقطه سفارش"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            .Item("GoodCategory_ID_N").Caption = "طبقه بندی کالا"
        End With
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dt
    End Sub
    ''' <summary>
    ''' Returns a one-row, one-column table with the warehouse name shown in the report header: a
    ''' fixed all-warehouses text when the box is checked, otherwise the combo's display text.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt_Params As New DataTable, WH_Name As String
        With dt_Params
            .Columns.Add("WarehouseName") : .Columns("WarehouseName").Caption = "انبار"
            WH_Name = "" : If chkAllWarehouses.Checked Then WH_Name = "همه انبارها" Else WH_Name = cboWarehouse_ID.Text
            .Rows.Add(WH_Name)
        End With
        Return dt_Params
    End Function
    ''' <summary>
    ''' Does nothing when the grid is empty or no data row is current; otherwise it opens FrmNewGood
    ''' in View mode for the current good, non-modally.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim frm As New FrmNewGood
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .RowID_ = System.Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            ' The owner link is set only when the app setting asks for it.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show() : .Focus()
        End With
    End Sub
    Private Sub Fill_Combo()
        With (New SR_DatabaseLayer.Salesroom.Warehouse)
            ' Only active warehouses are listed; RowID is the value that Fill_Grid passes as
            ' Wh_ID, and RowName is what the user sees and what the report header prints.
            Dim dt As DataTable = .Select_All(IsActive.Yes, "")
            With cboWarehouse_ID
                .DataSource = dt
                .ValueMember = "RowID"
                .DisplayMember = "RowName"
            End With
        End With
    End Sub
#End Region
#Region " LoadSettings "
    ''' <summary>
    ''' Applies the app-wide alternating row colours, then the shared grid style from ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            With GridEX1
                .AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
                .AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            End With
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
#End Region
#Region " SaveSettings "
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region
#Region " SetUserAccess "
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region
#Region "Constructor"
    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent, because it uses UcGridToolBar1,
    ''' which the designer code creates.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Applies the toolbar skin only for the two Fendebex product values; any other product keeps
    ''' the default look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case Enums.ProductName.SalesroomFendebex : UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesroomFendebexPro : UcGridToolBar1.Set_ActiveSkin()
                Case Else
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region
End Class
