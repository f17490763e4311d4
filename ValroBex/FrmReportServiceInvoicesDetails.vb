''' <summary>
''' Shows a read-only report of service invoice line items, filtered by a Persian date range, a good
''' chosen in ucfGood (limited to Fix_GoodType_ID 2), an invoice type from cboFix_WhDocType2_ID and
''' a where clause from the search controls. On load the form fills the combo, configures the good
''' picker and toolbar, and seeds both dates with today's Persian date or with saved dates. It then
''' calls Fill_Grid, which queries the reports layer, binds the result to GridEX1 and passes the
''' toolbar a captioned copy plus a one-row parameter table for printing and charting. After load, a
''' change of good, of invoice type or of either search clause calls Fill_Grid again, and each
''' refill tries to keep the selected row by its RowID. Viewing a row opens FrmNewWhDoc in view
''' mode, and on close the date range is stored when the user setting allows it.
''' </summary>
Public Class FrmReportServiceInvoicesDetails

#Region "Form Variables"
    ''' <summary>
    ''' Prefix for the location text written to the error log, so each entry names this form and the
    ''' routine that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportServiceInvoicesDetails\"

    ''' <summary>
    ''' RowID of the grid row selected just before a refill, or -1 when there was none; Fill_Grid
    ''' uses it to select the same record again after rebinding.
    ''' </summary>
    Private current_RowID As Long = -1

    ''' <summary>
    ''' Last query result bound to the grid; SetFastReportDataTable works on a copy so that removing
    ''' RowID for the report does not change the grid's columns.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Public so a caller can set it before showing the form: a value of 0 or more makes Fill_Combo
    ''' preselect that invoice type and disable the combo, while -1 leaves the combo free.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1

    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has run, so that binding and
    ''' preselecting the combo in Fill_Combo, which raise SelectedIndexChanged, do not query before
    ''' the dates and good picker are ready.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; set it to False before the form loads to keep the
    ''' designer's window state in that mode.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Extra SQL fragment passed as-is to the report query; FormLoadEvents resets it, so a value
    ''' set through the property before load is overwritten.
    ''' </summary>
    Private WhereCondition_ As String

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Closing stores the date range through SaveSettings; failures are logged, and LastErrorDesc_
    ''' keeps the message, instead of being shown to the user.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                                         Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub This_Form_Load(...) Handles Me.Load", _
                                        Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the floating search panel ucWhere2 and closes the form only when the
    ''' panel is already hidden; Insert, F2 and F3 copy the toolbar buttons and act only when the
    ''' matching button is visible.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                    Exit Sub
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
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                         "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                                         Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Home and End jump to the first and last grid row; the RowCount check keeps the grid from
    ''' moving when it is empty.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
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

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' Double-clicking a row does the same as the View button and F3.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "ToolBar Events"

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
    ''' Toggles the floating search panel; its clause is applied only when its own Search is
    ''' clicked.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' The clause from ucWhere1 replaces the current condition entirely, without being combined
    ''' with an earlier one, and the grid is queried again.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The panel is hidden before the refill so it does not cover the grid while the new rows load.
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

#Region "Form Controls Events"

    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' Ignored during form load; see Is_Fill_Grid_On_ComboBox_Selection_Change.
    ''' </summary>
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Not Is_Fill_Grid_On_ComboBox_Selection_Change Then Exit Sub
        Fill_Grid()
    End Sub

#End Region

#Region "General Sub Routines"

    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized_ is True, mode 1 forces the normal state,
            ' and any other value leaves the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            ' Must run before Fill_Grid, because the query casts the combo's SelectedValue to the
            ' invoice type.
            Fill_Combo()

            ' The good picker needs its connection and filter before Fill_Grid reads its ReturnId.
            Set_ucf_Properties()

            With UcGridToolBar1
                ' Adding the current user's RowID gives each user a different toolbar key, while
                ' UniqNameReport stays the same for all users.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that filters nothing, so the first query is limited only by dates, good
            ' and invoice type.
            WhereCondition_ = "and (1=1)"

            ' Both dates start as today, so the first query covers a single day unless saved dates
            ' replace them.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate

            ' Runs after the defaults so that saved dates override them, and before Fill_Grid so
            ' that the first query already uses them.
            LoadSettings_FDateSave()

            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub Set_ucf_Properties()
        Try
            ' Limits the good picker to goods whose Fix_GoodType_ID is 2.
            Const _whereClause As String = " (Fix_GoodType_ID=2)" & vbCrLf
            ucfGood.ConnectionString = SR_Common.PublicVariables.CnString
            ucfGood.WhereClause = _whereClause
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Start)
        Try
            ' Disabling the panel and calling DoEvents paints the status text before the blocking
            ' query and stops filter changes while it runs.
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Captured before DataSource is replaced, because rebinding loses the current row.
            Set_current_RowID()

            Dim _Report As New SR_DatabaseLayer.Salesroom.Reports

            ' If the combo has no selection, its Nothing value converts to enum value 0; if the
            ' query throws, the catch logs the error and the grid keeps its previous rows.
            dt_ = _Report.ServiceInvoiceItems( _
                    UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfGood.ReturnId), _
                    CType(cboFix_WhDocType2_ID.SelectedValue, SR_Common.Enums.Fix_WhDocType2), _
                    Me.WhereCondition_ _
                    )

            GridEX1.DataSource = dt_

            ' Runs after binding so the report and chart tables match what the grid shows.
            SetFastReportDataTable()

            ' Selects the row whose RowID matches the one captured before the query, so a refresh
            ' keeps the user's place.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Sub Fill_Grid()", _
                                            Err.Description)
        Finally
            ' Runs whether or not the query failed, so the panel is always enabled again and focus
            ' returns to the search box.
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try

        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Finish)
    End Sub

    Private Sub Set_current_RowID()
        ' Reset first so that every early exit leaves no row to find again.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A RowID cell that is not numeric gives the default -1 in place of an error.
        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    ''' <summary>
    ''' Gives the toolbar a copy of the result without RowID and with display captions on each
    ''' remaining column; the same table serves both the printed report and the chart.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim temp_dt As DataTable
        temp_dt = dt_.Copy()
        With temp_dt.Columns
            .Remove("RowID")

            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("Quantity").Caption = "تعداد"
            .Item("UnitPrice").Caption = "بهای واحد"
            .Item("DiscountPercent").Caption = "درصد تخفیف"
            .Item("DiscountPrice").Caption = "مبلغ تخفیف"
            .Item("TaxPercent").Caption = "درصد مالیات"
            .Item("TaxPrice").Caption = "مبلغ مالیات"
            .Item("TotalPrice").Caption = "جمع مبلغ"
            .Item("RowDesc").Caption = "شرح"
        End With
        UcGridToolBar1.DataTableFastReport = temp_dt

        UcGridToolBar1.DataTableFastReportParams = ReportParameters()

        UcGridToolBar1.DataTableChart = temp_dt
    End Sub

    ''' <summary>
    ''' Builds a one-row table of the active filters for the report header: the date range, the
    ''' good's code and description, and the invoice type.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")
            .Columns.Add("InvoiceType")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "کد خدمات"
            .Columns("AccountName").Caption = "نام خدمات"
            .Columns("InvoiceType").Caption = "نوع فاکتور"

            ' The combo's Text is used, so the report shows the invoice type's display name rather
            ' than its ID.
            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfGood.ReturnCode, ucfGood.ReturnDesc, cboFix_WhDocType2_ID.Text)
        End With
        Return dt
    End Function

    Private Sub ShowNewForm()
    End Sub

    Private Sub ShowEditForm()
    End Sub

    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A RowID cell that is not numeric gives -1, which is then passed to the lookup below.
        Dim RowID_ As Long = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        Dim Fix_WhDocType1_ID As SR_Common.Enums.Fix_WhDocType1 = Nothing
        Dim Fix_WhDocType2_ID As SR_Common.Enums.Fix_WhDocType2 = Nothing

        ' This local dt_ hides the form field, so the header lookup does not replace the table
        ' bound to the grid.
        Dim dt_ As DataTable
        Dim o_ As New SR_DatabaseLayer.Salesroom.WhDocH
        dt_ = o_.Select_By_RowID(RowID_)
        ' If no header row is found, both document types stay at enum value 0 and the view form
        ' still opens with the grid's RowID.
        If dt_.Rows.Count > 0 Then
            Fix_WhDocType1_ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType1_ID"), 0D), SR_Common.Enums.Fix_WhDocType1)
            Fix_WhDocType2_ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType2_ID"), 0D), SR_Common.Enums.Fix_WhDocType2)
        End If

        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = RowID_
            ' Owning the child keeps it above this form; it is applied only when the
            ' IsFormOwnerActive setting is on.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()
        ' Loads the invoice types with an empty filter and binds RowID as the value and RowName as
        ' the displayed text.
        Dim _Fix_WhDocType2 As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        Dim dt As DataTable = _Fix_WhDocType2.Select_All_Invoices("")

        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' Setting SelectedValue here raises SelectedIndexChanged, which does not query because the
        ' load flag is still False.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If

    End Sub

    Private Sub LoadSettings()
        Try
            ' Applied after the first Fill_Grid, so the grid already has its columns when
            ' ClsGeneral styles it.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each saved date is checked and applied separately, so one stored date can be used while the
    ''' other keeps today's default.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_1
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_2
                End If
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

            ' Dates are written, and Save persists them, only when the user's IsSaveSearchFDate
            ' setting is on, so turning it off keeps the last stored pair.
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportServiceInvoicesDetails_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Shared & Public Procedures & Functions"

    Sub New()
        InitializeComponent()

        ' Must follow InitializeComponent, because it calls into UcGridToolBar1, which does not
        ' exist before the designer code runs.
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' PrimeSR keeps the toolbar's default skin, EasySR and ATSR apply the active skin, and
            ' any other product value changes nothing.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.PrimeSR
                Case SR_Common.Enums.ProductName.EasySR
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.ATSR
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                                        "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
