' Shows a read-only report of invoice line items for one good, filtered by a Farsi date range, an
' invoice-type combo and an optional search clause, in a Janus GridEX. On load the form fills the
' combo and configures the good lookup and toolbar. It then sets the date pickers, builds the
' first grid fill, and turns on combo-driven refreshes. Every refresh goes through Fill_Grid,
' which queries SR_DatabaseLayer, binds the result, and hands a captioned copy to the toolbar for
' fast reports and charts. Double-click or F3 opens the selected document in FrmNewWhDoc in view
' mode, and the chosen dates are saved on close when the user setting allows.
Option Explicit On
Option Strict On

Imports SR_Common


Public Class FrmReportGoodInvoicesDetails
    ' *** Declarations
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                             "Public Class FrmReportGoodInvoicesDetails\"

    ' *** Member Variables
    Private current_RowID As Long = -1 'GridEx1
    ''' <summary>
    ''' Result of the last report query and the grid's DataSource; SetFastReportDataTable works from
    ''' a copy of it, so the grid's columns stay untouched.
    ''' </summary>
    Private dt_ As DataTable = New DataTable

    ' *** Property Variables
    ' combo if set before form LOading
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1
    ''' <summary>
    ''' Stays False until the first fill in FormLoadEvents is done. Binding the combo's DataSource
    ''' raises SelectedIndexChanged, and without this guard that would query the database before
    ''' dates, lookup and toolbar are ready.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False


    ' ____________ Public Properties ____________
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
    ''' Extra condition text passed to the report query. FormLoadEvents overwrites it with its own
    ''' starting value, and both search controls replace it with the clause they build.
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

    ' ____________ Events ____________
    Private Sub ThisForm_FormClosed(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                    Handles Me.FormClosed
        Try
            ' Pairs with LoadSettings_FDateSave: the dates on screen at close become the starting
            ' dates next time, if the per-user option is on.
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                              Err.Description)
        End Try
    End Sub


    Private Sub ThisForm_Load(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles Me.Load
        Try
            Call FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub This_Form_Load(...) Handles Me.Load", _
                              Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles Me.KeyDown
        Try

            ' Insert, F2 and F3 mirror the toolbar buttons and act only while the matching button
            ' is visible, so a hidden button cannot be bypassed from the keyboard.
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape first dismisses the floating search panel; only a second Escape
                    ' closes the form.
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

                Case Else

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                              Err.Description)
        End Try
    End Sub

    ' -----------------------------------------------------------------------
    Private Sub GridEX1_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles GridEX1.KeyDown

        ' Home and End jump to the first or last grid row; the RowCount check avoids moving in an
        ' empty grid.
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()

            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, _
                                       ByVal e As Janus.Windows.GridEX.RowActionEventArgs) _
                                       Handles GridEX1.RowDoubleClick
        ' Double-click behaves like the View button, including its guards against having no
        ' current row.
        UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, _
                                          ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                          Handles GridEX1.ColumnButtonClick
    End Sub

    ' -----------------------------------------------------------------------
    Private Sub UcGridToolBar1_Add_Click() _
                                           Handles UcGridToolBar1.Add_Click

        ShowNewForm()
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() _
                                             Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() _
                                           Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub
    Private Sub UcGridToolBar1_View_Click() _
                                           Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub
    Private Sub UcGridToolBar1_Search_Click() _
                                            Handles UcGridToolBar1.Search_Click
        ' The toolbar's search button only toggles the second search panel; the search itself runs
        ' from that panel's own event.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) _
                                    Handles ucWhere1.Search_Click
        ' The docked search control keeps showing after a search, whereas ucWhere2 below is a
        ' pop-up that hides before the grid reloads.
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) _
                                    Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
    End Sub
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        ' The guard is False during loading, so only user changes after the first fill trigger a
        ' requery.
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Fill_Grid()
        End If
    End Sub

    ' ____________ Private Voids ____________
    Private Sub FormLoadEvents()
        Try

            ' --- Set Form View Mode
            Select Case My.Settings.AppFormsViewMode
                ' 0 maximizes only if the caller left IsShowMaximized True; any value other than 0
                ' or 1 keeps the designer's window state.
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized

                Case 1
                    Me.WindowState = FormWindowState.Normal

                Case Else
            End Select

            ' The combo and the good lookup must be set up before Fill_Grid, because it reads the
            ' combo's SelectedValue and ucfGood.ReturnId.
            Call Fill_Combo()

            Call Set_ucf_Properties()

            ' --- Initialize ucGridToolBar
            With UcGridToolBar1
                ' The toolbar name includes the current user's RowID, so two users of this form
                ' get different names, while the report name is shared.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that is never true: if the query appends it, the first fill returns an
            ' empty grid until the user runs a search that supplies a real clause.
            WhereCondition_ = "and (1=0)"

            ' Both pickers start at today's date; LoadSettings_FDateSave may replace them right
            ' after.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate

            ' Saved dates are restored before the first fill so that fill uses them.
            Call LoadSettings_FDateSave()
            Call Fill_Grid()

            ' From here on, combo selection changes refill the grid.
            Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True

            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()
            Call SetUserAccess()

            Call LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub FormLoadEvents()", _
                              Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try

            Dim st As String

            ' Restricts the good lookup to rows with Fix_GoodType_ID=1.
            st = " (Fix_GoodType_ID=1)" & vbCrLf

            With Me.ucfGood
                .ConnectionString = PublicVariables.CnString
                .WhereClause = st
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub Set_ucf_Properties()", _
                              Err.Description)
        End Try
    End Sub


    ' ____________ Public Voids ____________
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & _
                          "Sub Fill_Grid", _
                          TraceLog.RutineLocation.RutineBegin)
        Try
            ' The panel is disabled while the query runs, and DoEvents lets the status text paint
            ' before the blocking call; the Finally block always undoes both.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            Call My.Application.DoEvents()

            ' The current RowID has to be captured before the DataSource is replaced, because
            ' rebinding changes the current row.
            Call Set_current_RowID() ' ذخیره رکورد فعلی گرید

            Dim myObj As New SR_DatabaseLayer.Salesroom.Reports()
            ' With no combo selection, SelectedValue is Nothing and CInt turns it into 0, so the
            ' query receives invoice type 0.
            dt_ = myObj.GoodInvoiceItems(UcFarsiDate1.Value, _
                                         UcFarsiDate2.Value, _
                                         CLng(ucfGood.ReturnId), _
                                         CType(CInt(cboFix_WhDocType2_ID.SelectedValue), Enums.Fix_WhDocType2), _
                                         WhereCondition_)
            GridEX1.DataSource = dt_

            ' Rebuilt on every fill so the toolbar's report and chart always match the grid. A
            ' missing expected column throws here and lands in this method's Catch, which skips
            ' the selection restore.
            Call SetFastReportDataTable()

            ' Reselects the row whose RowID equals the saved value; when current_RowID is -1 or
            ' that row is gone, nothing matches.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub Fill_Grid()", _
                              Err.Description)
        Finally
            ' Runs on success and failure alike, so the form never stays disabled with a stale
            ' status message.
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & _
                          "Sub Fill_Grid", _
                          TraceLog.RutineLocation.RutineEnd)
    End Sub
    Private Sub Set_current_RowID()

        ' Reset first so every early exit below leaves -1, meaning nothing to restore.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub

        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' Reads the RowID cell of the current row, passing -1 as GetNumericValue's fallback value.
        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub
    Private Sub SetFastReportDataTable()
        ' DataTable.Copy duplicates structure and rows, so removing RowID and changing captions
        ' here does not alter the grid's bound table.
        Dim table As DataTable = dt_.Copy()
        With table.Columns
            ' Remove throws if RowID is absent, and Item returns Nothing for a missing name, so
            ' setting Caption would fail. The query result must contain every column named below.
            .Remove("RowID")
            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("Quantity").Caption = "مقدار"
            .Item("MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            .Item("UnitPrice").Caption = "بهای واحد"
            .Item("DiscountPercent").Caption = "درصد تخفیف"
            .Item("DiscountPrice").Caption = "مبلغ تخفیف"
            .Item("TaxPercent").Caption = "درصد مالیات"
            .Item("TaxPrice").Caption = "مبلغ مالیات"
            .Item("TotalPrice").Caption = "جمع مبلغ"
            .Item("CalculatedQuantity").Caption = "مقدار برمبنای واحد جزء"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری جزء"
            .Item("RowDesc").Caption = "شرح"
        End With


        ' The same captioned copy serves both the fast report and the chart, with the parameters
        ' table as the report header.
        Me.UcGridToolBar1.DataTableFastReport = table
        Me.UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        Me.UcGridToolBar1.DataTableChart = table

    End Sub
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Columns.Item("AccountCode").Caption = "بارکد کالا"
            .Columns.Item("AccountName").Caption = "نام کالا"

            ' A single row of header values: the date range plus the selected good's code and
            ' description, in the same order as the four columns above.
            .Rows.Add(New Object() {UcFarsiDate1.Value, _
                                    UcFarsiDate2.Value, _
                                    ucfGood.ReturnCode, _
                                    ucfGood.ReturnDesc})

        End With

        Return dt

    End Function



    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
        ' Nothing is opened for an empty grid or when there is no valid current row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' Get View RowID
        Dim prmRowID As Long = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        ' Get prmFix_WhDocType1_ID & prmFix_WhDocType2
        Dim Fix_WhDocType1_ID As Enums.Fix_WhDocType1 = CType(0, Enums.Fix_WhDocType1)
        Dim Fix_WhDocType2 As Enums.Fix_WhDocType2 = CType(0, Enums.Fix_WhDocType2)
        Dim myObj As New SR_DatabaseLayer.Salesroom.WhDocH()
        ' Both document types stay at 0 when the lookup by this RowID returns no rows, and the
        ' form is still opened with those values.
        Dim dt As DataTable = myObj.Select_By_RowID(prmRowID)
        If dt.Rows.Count > 0 Then
            Fix_WhDocType1_ID = CType(CInt(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType1_ID"), 0D)), Enums.Fix_WhDocType1)
            Fix_WhDocType2 = CType(CInt(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType2_ID"), 0D)), Enums.Fix_WhDocType2)
        End If

        ' Call Form
        Dim IFrm As New ValroBex.FrmNewWhDoc()
        ' Opened non-modally in view mode with a back reference to this form; ownership is set
        ' only when IsFormOwnerActive is on, which keeps the child above this form.
        With IFrm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewForm
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2
            .RowID_ = prmRowID
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()
        Dim myObj As SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        myObj = New SR_DatabaseLayer.Salesroom.Fix_WhDocType2

        Dim dt As DataTable = myObj.Select_All_Invoices("")

        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' Runs after binding, because SelectedValue can only match a RowID once the DataSource and
        ' ValueMember are in place.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub LoadSettings()", _
                              Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                ' Each saved date is applied separately, and only when Test_Date returns an empty
                ' string for it. Otherwise that picker keeps today's date.
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_1
                End If

                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub LoadSettings_FDateSave()", _
                              Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Nothing is written when the per-user option is off, so the saved values from the
            ' last time it was on remain.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportGoodInvoicesDetails_2 = UcFarsiDate2.Value

                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub SaveSettings()", _
                              Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub SetUserAccess()", _
                              Err.Description)
        End Try
    End Sub


    ' ____________ Public Methods ____________
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try

            ' Called from the constructor, before Load. UOSys and SalesSupervisor get the same
            ' toolbar skin, and other products keep the default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.UOSys
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.SalesSupervisor
                    UcGridToolBar1.Set_ActiveSkin()

                Case Else
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub LoadProductSettings()", _
                              Err.Description)
        End Try
    End Sub

End Class
