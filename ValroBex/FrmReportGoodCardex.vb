' Shows a stock card (cardex) report for one good over a Farsi date range, for either one
' warehouse or all active warehouses. On load, FormLoadEvents fills the warehouse combo, limits
' the good picker, sets up the toolbar and dates, and runs a first Fill_Grid with a condition that
' is never true, so the grid starts empty. Fill_Grid sends the dates, the good, the warehouse and
' WhereCondition_ to Reports.GoodCardex and binds the result. It also builds a renamed copy of the
' result, plus a parameter row, for the toolbar's fast report and chart. Filter searches,
' warehouse changes and the all-warehouses box each refill the grid, and double-clicking a row
' opens its warehouse document read-only. The search dates are restored on load and saved on close
' when the user setting allows it.
Imports SR_Common
Imports SR_Common.Enums
Imports DevComponents.DotNetBar
Imports AmirLibrary

Public Class FrmReportGoodCardex
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportGoodCardex\"

#Region " Property "
    ''' <summary>
    ''' RowID of the row that was selected just before a refill, or -1 when there was none.
    ''' Fill_Grid uses it to select the same row again after rebinding.
    ''' </summary>
    Dim current_RowID As Long = -1

    ''' <summary>
    ''' The last table returned by GoodCardex, which is bound to GridEX1. SetFastReportDataTable
    ''' works on a copy of it, so the grid keeps its RowID column.
    ''' </summary>
    Dim dt_ As New DataTable

    ''' <summary>
    ''' Stays False while FormLoadEvents runs, so binding the combo in Fill_Combo does not trigger a
    ''' refill before the dates and the good picker are set. It becomes True after the first
    ''' Fill_Grid.
    ''' </summary>
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Read only when AppFormsViewMode is 0. A caller must set it before the form loads.
    ''' </summary>
    Dim IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' SQL fragment passed as the last argument of GoodCardex. A search replaces it rather than
    ''' adding to it, and FormLoadEvents overwrites any value set before Load.
    ''' </summary>
    Dim WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region " HOT KEYS "
    ''' <summary>
    ''' The first Escape hides the floating filter panel and a second one closes the form. Insert,
    ''' F2 and F3 act only while the matching toolbar button is visible, so hot keys follow the
    ''' toolbar's visibility.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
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
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
               Err.Description)
        End Try
    End Sub
#End Region

#Region " GridEX1 EVENTS "

    ''' <summary>
    ''' The RowCount check keeps Home and End from moving in an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles GridEX1.KeyDown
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

    ''' <summary>
    ''' A double-click behaves exactly like the toolbar's View button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#End Region

#Region " UCGRIDTOOLBAR1 EVENTS "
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
    ''' Toggles the floating filter. Its own Search and Close events hide it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region " UCWHERE EVENTS "
    ''' <summary>
    ''' The docked filter stays visible. Its clause replaces WhereCondition_ and the grid is
    ''' refilled straight away.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region " UCF Good EVENTS "

    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed

    End Sub
#End Region

#Region " Combobox"

    ''' <summary>
    ''' Reacts only after loading has finished, because of the flag set in FormLoadEvents.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Fill_Grid()
        End If
    End Sub

    ''' <summary>
    ''' Checking the box disables the combo, and Fill_Grid then passes -1 as the warehouse id
    ''' instead of the combo's value.
    ''' </summary>
    Private Sub chkAllWarehouses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllWarehouses.CheckedChanged
        cboWarehouse_ID.Enabled = Not chkAllWarehouses.Checked
        Fill_Grid()
    End Sub


#End Region

#Region " SUBS "
    ''' <summary>
    ''' The order of steps matters here. Fill_Combo and Set_ucf_Properties run before Fill_Grid,
    ''' which reads the combo's SelectedValue and ucfGood.ReturnId. The dates are first set to today
    ''' and then may be replaced by saved ones. The combo flag is turned on only after the first
    ''' fill.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            ' Mode 0 maximizes only if IsShowMaximized is True, and mode 1 forces the normal size.
            ' Any other value keeps the window state set at design time.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            Call Fill_Combo()

            Call Set_ucf_Properties()

            With UcGridToolBar1
                ' Adding the current user's RowID gives each user a separate toolbar name.
                ' UniqNameReport uses only the form name.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' The condition is never true, so the first fill returns no rows until the user runs a
            ' search.
            WhereCondition_ = "and (1=0)"

            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            LoadSettings_FDateSave()

            Call Fill_Grid()

            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()

            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub FormLoadEvents()", _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Limits the good picker to rows with Fix_GoodType_ID=1.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try

            Dim WhereClause As String
            WhereClause = " (Fix_GoodType_ID=1)" & vbCrLf

            ucfGood.ConnectionString = PublicVariables.CnString
            ucfGood.WhereClause = WhereClause

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Sub Set_ucf_Properties()", _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status text paints before the blocking query.
    ''' The selected RowID is remembered before the new table replaces the data source. The Finally
    ''' block clears the status, re-enables the panel and focuses ucWhere1, even when the query
    ''' fails.
    ''' </summary>
    Sub Fill_Grid()
        TraceLog.WriteLog("ValroBex\Public Class FrmReportGoodCardex\" _
                        & "Sub Fill_Grid", _
                        TraceLog.RutineLocation.Enter)
        Try
            Me.PanelBackGround.Enabled = False

            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Set_current_RowID()
            Dim rptGrid As New SR_DatabaseLayer.Salesroom.Reports
            ' -1 is sent when all warehouses are checked. Otherwise the combo's SelectedValue is
            ' converted with CLng.
            Dim Warehouse_ID_ As Long = -1
            If Not Me.chkAllWarehouses.Checked Then
                Warehouse_ID_ = CLng(Me.cboWarehouse_ID.SelectedValue)
            End If

            dt_ = rptGrid.GoodCardex( _
                    Me.UcFarsiDate1.Value, _
                    Me.UcFarsiDate2.Value, _
                    CLng(ucfGood.ReturnId), _
                    Warehouse_ID_, WhereCondition_)

            Me.GridEX1.DataSource = dt_
            Call SetFastReportDataTable()
            ' Looks in the new RowID column for the value remembered in Set_current_RowID, so the
            ' selection survives the refill. If SetFastReportDataTable throws, this step is
            ' skipped because control jumps to the Catch.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Sub Fill_Grid()", _
               Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""

            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog("ValroBex\Public Class FrmReportGoodCardex\" _
                        & "Sub Fill_Grid", _
                        TraceLog.RutineLocation.Exit_)

    End Sub

    ''' <summary>
    ''' Starts at -1 so that each early exit leaves "no selection". The value otherwise comes from
    ''' the current row's RowID cell, with -1 given as the second argument to GetNumericValue.
    ''' </summary>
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

        current_RowID = Convert.ToInt64(AmirValidation.Validating.GetNumericValue( _
                            GridEX1.CurrentRow.Cells("RowID").Value _
                            , -1))

    End Sub

    ''' <summary>
    ''' Works on a copy, so removing RowID and changing captions leaves the grid's table unchanged.
    ''' If GoodCardex returns a table missing any named column, Remove or Item fails, and the error
    ''' is logged by Fill_Grid's Catch.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt_Fast As DataTable = dt_.Copy


        With dt_Fast.Columns

            .Remove("RowID")

            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Fix_WhDocType2_ID_N").Caption = "نوع سند"
            .Item("CalculatedInputValue").Caption = "وارده"
            .Item("CalculatedOutputValue").Caption = "صادره"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"


        End With

        ' The same renamed copy feeds both the fast report and the chart.
        UcGridToolBar1.DataTableFastReport = dt_Fast
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dt_Fast
    End Sub

    ''' <summary>
    ''' Builds a one-row table of report header values: the two dates, the good's code and
    ''' description (stored under AccountCode and AccountName), and the warehouse label.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")
            .Columns.Add("WarehouseName")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "بارکد کالا"
            .Columns("AccountName").Caption = "نام کالا"
            .Columns("WarehouseName").Caption = "انبار"


            Dim WarehouseName_ As String = ""
            ' With all warehouses checked, a fixed label is used instead of the combo's text.
            If Me.chkAllWarehouses.Checked Then
                WarehouseName_ = "همه انبارها"
            Else
                WarehouseName_ = Me.cboWarehouse_ID.Text
            End If
            .Rows.Add(UcFarsiDate1.Value, _
                    UcFarsiDate2.Value, _
                    ucfGood.ReturnCode, _
                    ucfGood.ReturnDesc, _
                    WarehouseName_)


        End With
        Return dt
    End Function

    Private Sub ShowNewForm()

    End Sub

    Private Sub ShowEditForm()

    End Sub
    ''' <summary>
    ''' Treats the selected cardex row's RowID as the RowID of a warehouse document header. The
    ''' header's two type codes are loaded so FrmNewWhDoc opens with the right document kind. The
    ''' form is shown modelessly in view mode.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Long
        WhDocH_RowID = Convert.ToInt64(AmirValidation.Validating.GetNumericValue( _
                            GridEX1.CurrentRow.Cells("RowID").Value _
                            , -1))
        Dim Fix_WhDocType1_ As Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ As Fix_WhDocType2 = 0
        Dim WhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
        Dim dt As DataTable = WhDocH.Select_By_RowID(WhDocH_RowID)

        ' If no header row is found, both type values stay 0, but the view form is still opened
        ' with that RowID.
        If dt.Rows.Count > 0 Then
            Fix_WhDocType1_ = CType(Convert.ToInt32(AmirValidation.Validating.GetNumericValue( _
                                                dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)), Fix_WhDocType1)
            Fix_WhDocType2_ = CType(Convert.ToInt32(AmirValidation.Validating.GetNumericValue( _
                                               dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)), Fix_WhDocType2)
        End If

        Dim Frm As New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.FormView
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = WhDocH_RowID
            ' The form is owned by this one only when the IsFormOwnerActive setting is on.
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub DeleteRecord()

    End Sub

#Region " Fill_Combo "
    ''' <summary>
    ''' Lists only active warehouses. Setting DataSource raises SelectedIndexChanged, which is
    ''' ignored during load because of Is_Fill_Grid_On_ComboBox_Selection_Change.
    ''' </summary>
    Private Sub Fill_Combo()

        Dim dt As DataTable
        Dim Warehouse As New SR_DatabaseLayer.Salesroom.Warehouse
        dt = Warehouse.Select_All(IsActive.Active, "")

        With cboWarehouse_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

    End Sub
#End Region

#End Region

#Region " DataGrid Settings "
    ''' <summary>
    ''' Applies alternating row colors from settings, then the shared grid style from ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            Call ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub LoadSettings()", _
               Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' When date saving is on, a stored date replaces today's date only when Test_Date returns an
    ''' empty string for it. Each of the two dates is checked on its own.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodCardex_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportGoodCardex_1
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodCardex_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportGoodCardex_2
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub LoadSettings_FDateSave()", _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The counterpart of LoadSettings_FDateSave. It writes both current dates and persists them,
    ''' but only while the same user setting is on.
    ''' </summary>
    Private Sub SaveSettings()
        Try

            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportGoodCardex_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportGoodCardex_2 = UcFarsiDate2.Value

                Settings_FDateSave.Default.Save()
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Sub SaveSettings()", _
               Err.Description)
        End Try
    End Sub
#End Region

#Region " USER ACCESS "
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub SetUserAccess()", _
               Err.Description)
        End Try
    End Sub
#End Region

#Region " SHARED "

    ''' <summary>
    ''' The skin is applied in the constructor, so it is already set before Load runs
    ''' FormLoadEvents.
    ''' </summary>
    Sub New()
        InitializeComponent()

        ''Load Shared Color on Form
        Call LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Both listed products call the same skin method. Any other product name leaves the toolbar's
    ''' default look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SaleRoomSystem
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.SupermarketSystem
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Sub LoadProductSettings()", _
               Err.Description)
        End Try
    End Sub


#End Region

#Region " Events "
    ''' <summary>
    ''' Saves the search dates when the form closes. Any error is only logged, so closing is never
    ''' blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Load delegates everything to FormLoadEvents, which logs its own errors, so this Catch sees
    ''' only failures that escape it.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
               "ValroBex\Public Class FrmReportGoodCardex\" _
               & "Private Sub This_Form_Load(...) Handles Me.Load", _
               Err.Description)
        End Try
    End Sub
#End Region


End Class
