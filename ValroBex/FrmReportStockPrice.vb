' Shows a grid of per-item stock quantities with unit and total purchase and sale values, either
' for one warehouse or for all of them, narrowed by a condition fragment from two search controls.
' On load the form fills the warehouse combo, sets the window state, configures the toolbar and
' runs Fill_Grid once; only after that can combo changes refresh the grid. Fill_Grid remembers the
' selected RowID, fetches a new table, binds it, hands a captioned copy to the toolbar for reports
' and charts, and then reselects the remembered row. Keys and double-clicks go through the toolbar
' handlers, and viewing opens the item form read-only for the current row.
Imports AmirLibrary
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmReportStockPrice

    ''' <summary>
    ''' Log entries start with this prefix followed by the method name, e.g. "ValroBex\Public Class
    ''' FrmReportStockPrice\Sub Fill_Grid()".
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex" & "\" _
                                                   & "Public Class " & "FrmReportStockPrice" & "\"

    ''' <summary>
    ''' RowID of the row that was selected before a refresh, with -1 meaning none; Fill_Grid
    ''' searches for it after rebinding so the selection survives a reload.
    ''' </summary>
    Private current_RowID As Int64 = -1

    ''' <summary>
    ''' Holds the last table returned by the report query; Fill_Grid sets it and
    ''' SetFastReportDataTable copies it.
    ''' </summary>
    Private dt_ As DataTable = New DataTable()

    ''' <summary>
    ''' Stays False until FormLoadEvents has run the first Fill_Grid, because binding the combo in
    ''' Fill_Combo raises SelectedIndexChanged before the toolbar and the where condition are set
    ''' up.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    Public Sub New()

        ' This call is required by the windows form designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the SR and RayanRestaurant product values apply the toolbar skin; other products skip
    ''' the call, and errors are logged so construction still completes.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            ' نحوه فراخوانی متد های متفاوت در بین محصولات
            ' Calling different methods in products 
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.SR
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.RayanRestaurant
                    UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Sub LoadProductSettings()", Err.Description)

        End Try

    End Sub

    Private IsShowMaximized_ As Boolean = True

    ''' <summary>
    ''' When True and the view mode is Replace, loading the form maximizes it.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    Private WhereCondition_ As String

    ''' <summary>
    ''' Fragment appended to the report query; either search control replaces it, and load starts it
    ''' as "and (1=1)", which is always true and so filters nothing.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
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
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating search panel if it is open and closes the form only
            ' when the panel is already hidden; Insert, F2 and F3 run a toolbar action only while
            ' that button is visible, so the keys cannot reach hidden actions.
            Select Case e.KeyCode

                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)

        End Try
    End Sub
#Region " Controls Event "

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' The RowCount check stops Home and End from moving on an empty grid.
        Select Case e.KeyCode
            Case Keys.Home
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
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not (ucWhere2.Visible)
    End Sub

    ''' <summary>
    ''' The docked search control only replaces the condition and reloads; the floating one below
    ''' also hides itself first.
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

    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        ' Ignored until form load has finished its first fill; see the flag above.
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Fill_Grid()
        End If

    End Sub

    Private Sub chkAllWarehouses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllWarehouses.CheckedChanged
        ' While all warehouses are checked the combo is disabled, since Fill_Grid then sends -1
        ' instead of the combo's value.
        cboWarehouse_ID.Enabled = Not (chkAllWarehouses.Checked)
        Fill_Grid()
    End Sub

#End Region

#Region " Form Events "
    ''' <summary>
    ''' Order matters: the combo is bound before the first fill so a warehouse can be read, toolbar
    ''' properties are set before Fill_Grid gives it report tables, and the combo refresh flag is
    ''' raised only after that fill.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            Fill_Combo()

            ' Replace mode maximizes only if IsShowMaximized is True; StartPosition mode always
            ' restores the Normal state.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Replace

                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Enums.AppFormsViewMode.StartPosition
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' The toolbar's unique name adds the current user's RowID to the form name, so it
                ' differs per user, while the report name is the form name alone.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Private Sub FormLoadEvents()", Err.Description)

        End Try
    End Sub

#End Region

#Region " Grid "
    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status label repaints and no input arrives
    ''' during the query; the Finally block clears the label, re-enables the panel and focuses
    ''' ucWhere1 whether or not the query failed.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try

            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Set_current_RowID()
            ' -1 asks for all warehouses; for example, with the box unchecked and combo value 5,
            ' the query gets 5.
            Dim currWarehouse_ID_ As Int64 = -1
            If chkAllWarehouses.Checked = False Then currWarehouse_ID_ = cboWarehouse_ID.SelectedValue

            Dim r_ As New SalesRoom.Reports()

            dt_ = r_.StockPrice( _
                                currWarehouse_ID_, _
                                WhereCondition_ _
                                )
            GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Looks up the row whose RowID equals the remembered value; when it is -1 or that row
            ' is gone from the new data, nothing matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Sub Fill_Grid()", Err.Description)

        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)

    End Sub

    ''' <summary>
    ''' Resets to -1 first so every early exit leaves "no selection"; a RowID cell that is not
    ''' numeric also yields -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    ''' <summary>
    ''' Works on a copy so that removing RowID and setting captions leaves the grid's bound table
    ''' alone; each column named here must be in the query result, or the exception ends up logged
    ''' by Fill_Grid's handler.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt_FastReport As DataTable = dt_.Copy
        With dt_FastReport.Columns
            .Remove("RowID")

            .Item("RowCode").Caption = "بارکد کالا"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"
            .Item("RowName").Caption = "نام کالا"
            .Item("RowNameEN").Caption = "نام لاتین کالا"
            .Item("RowNameAlias").Caption = "نام اختصاری کالا"

            .Item("Stock").Caption = "موجودی"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"

            .Item("PurchasePrice").Caption = "بهای خرید واحد"
            .Item("SalePrice").Caption = "بهای فروش واحد"
            .Item("StockPurchasePrice").Caption = "ارزش بر مبنای خرید"
            .Item("StockSalePrice").Caption = "ارزش بر مبنای فروش"

            .Item("GoodCategory_ID_N").Caption = "طبقه بندی کالا"


        End With

        ' The same captioned copy feeds both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt_FastReport
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dt_FastReport
    End Sub

    ''' <summary>
    ''' Builds a one-row table with a single warehouse-name column for the report header: a fixed
    ''' all-warehouses text when the box is checked, otherwise the combo's displayed text.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable()
        With dt
            .Columns.Add("WarehouseName")
            .Columns("WarehouseName").Caption = "انبار"

            Dim WarehouseName_ As String = ""
            If chkAllWarehouses.Checked Then
                WarehouseName_ = "همه انبارها"
            Else
                WarehouseName_ = cboWarehouse_ID.Text
            End If

            .Rows.Add(WarehouseName_)
        End With

        Return dt

    End Function

    ''' <summary>
    ''' Needs a selected data row; the item form opens in view mode with that row's RowID (-1 if not
    ''' numeric), and it is owned by this form only when IsFormOwnerActive is set.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim Frm_ As New FrmNewGood()
        With Frm_
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

#End Region

#Region " User Methods "

    ''' <summary>
    ''' Lists active warehouses only, with RowID as the value and RowName as the text; the local dt_
    ''' hides the field, so the report table is untouched.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim sr_ As New SalesRoom.Warehouse()

        Dim dt_ As DataTable = sr_.Select_All(Enums.IsActive.ActiveItems, "")

        With cboWarehouse_ID
            .DataSource = dt_
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
    End Sub

#End Region

#Region " Settings "
    ''' <summary>
    ''' Applies the alternating row colours from settings, then the shared grid style helper.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Private Sub LoadSettings()", Err.Description)

        End Try
    End Sub
    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Sub SaveSettings()", Err.Description)

        End Try
    End Sub
#End Region

#Region " User Access "
    Private Sub SetUserAccess()
        Try
            ' بسته به نوع کاربر می توانیم از اینجا برخی محدودیت ها را بر فرم اعمال کنیم
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                           "Private Sub SetUserAccess()", Err.Description)

        End Try
    End Sub
#End Region

End Class
