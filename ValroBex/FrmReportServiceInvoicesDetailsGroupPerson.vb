' Shows a grid of service-invoice quantities grouped by person for a chosen date range, service
' and invoice type. On load the form fills the invoice-type combo, limits the service picker, sets
' up the toolbar, sets both dates and then runs Fill_Grid. Later changes to the picker, the combo
' or either search panel all run Fill_Grid again. Fill_Grid calls the reporting layer with the
' dates, the service ID, the invoice type and WhereCondition_, binds the result, and gives the
' toolbar a copy for reports and charts. The two dates are stored on close and restored on the
' next load.
Option Explicit On

Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer
Imports ValroBex.ClsGeneral
Imports AmirLibrary


Public Class FrmReportServiceInvoicesDetailsGroupPerson

    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmReportServiceInvoicesDetailsGroupPerson\"
    ''' <summary>
    ''' Holds the RowID of the selected row while Fill_Grid reloads, so the same row can be selected
    ''' again afterwards; -1 means no row was selected.
    ''' </summary>
    Private current_RowID As Int64 = -1

    ''' <summary>
    ''' The table last returned by the report query; it is bound to GridEX1 and is also the source
    ''' of the fast-report copy.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' A caller sets this before the form loads to fix the invoice type; any value of 0 or more
    ''' selects that type in the combo and disables the combo.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1

#Region "Form Proertries"
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents. Binding the combo's DataSource
    ''' raises SelectedIndexChanged, and this flag stops those events from querying before the form
    ''' is ready.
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
    ''' Extra filter passed to the report query. It is replaced by the text that either ucWhere
    ''' panel returns from a search.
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

#End Region

#Region "ظواهر-فرم"

    ''' <summary>
    ''' Saving settings on close keeps the current date range for the next time the form opens.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' The first Escape hides the floating search panel if it is open; only a
                    ' second Escape closes the form.
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    ' Each shortcut key runs its toolbar action only when that toolbar button is
                    ' visible, so a hidden button also blocks its key.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "ظواهر-Grid"

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode

            Case Keys.Home
                ' The row count is checked first so that Home and End on an empty grid do nothing.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()

            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "ظواهر-ToolBar"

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

        ' The search button toggles ucWhere2 as a pop-up search panel, while ucWhere1 stays on the
        ' form.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "ظواهر-ucWhere"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' ucWhere2 is hidden before the reload so the panel does not cover the refreshed grid.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Choosing a different service reloads the report. Unlike the combo handler, this handler has
    ''' no flag check.
    ''' </summary>
    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
        Fill_Grid()
    End Sub

    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then

            Fill_Grid()

        End If
    End Sub


#Region "متد های اصلاح شده"


    ''' <summary>
    ''' Runs the load steps in order. The combo and the service filter must be set before the first
    ''' Fill_Grid reads them, and the combo flag is set only after that fill. Any error is logged
    ''' and not rethrown, so a failed step stops the rest of loading silently.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            Select Case My.Settings.AppFormsViewMode
                Case 0 'MDI
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case 1 'Tabed
                    Me.WindowState = FormWindowState.Normal

            End Select

            Fill_Combo()

            Set_ucf_Properties()

            With UcGridToolBar1
                ' The current user's RowID is part of the toolbar's unique name, so each user has
                ' separate toolbar state for this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' Starts with a condition that is always true, so the first fill adds no filter of its
            ' own.
            WhereCondition_ = "and (1=1)"

            ' Both dates start at today, and LoadSettings_FDateSave may then replace them with the
            ' stored range.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()


        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try

            ' Restricts the service picker to records with Fix_GoodType_ID=2.
            Dim whr As String = " (Fix_GoodType_ID=2)" & vbNewLine

            ucfGood.ConnectionString = PublicVariables.CnString
            ucfGood.WhereClause = whr
        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status text is drawn before the query blocks
    ''' the UI thread. The Finally block always re-enables the panel and clears the status text,
    ''' even if the query fails. A failure is logged and leaves the previous grid contents in place.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The selected row must be captured before DataSource is replaced, because rebinding
            ' loses the current row.
            Set_current_RowID()
            Dim Repo As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = Repo.ServiceInvoiceItemsGroupByPerson(UcFarsiDate1.Value, _
                                                         UcFarsiDate2.Value, _
                                                                CLng(ucfGood.ReturnId), _
                                                                CType(cboFix_WhDocType2_ID.SelectedValue, Fix_WhDocType2), _
                                                                WhereCondition_)

            ' Binding dt_ directly means the grid shows exactly the columns the query returns.
            GridEX1.DataSource = dt_


            ' The report copy is rebuilt on every fill, so toolbar reports and charts always match
            ' what the grid shows.
            SetFastReportDataTable()

            ' Selects the row whose RowID matches the one saved before the reload. If that row is
            ' gone, or current_RowID is -1, no row matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Final)
    End Sub

    Private Sub Set_current_RowID()
        ' Reset first, so every early exit leaves -1.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' Reads RowID through GetNumericValue with a default of -1 instead of converting the cell
        ' value directly.
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub


    ''' <summary>
    ''' DataTable.Copy gives a separate table, so removing RowID and changing captions here does not
    ''' affect the table bound to the grid. The code expects the columns RowID, Person_ID_C,
    ''' Person_ID_N and Quantity; if any is missing, the exception reaches Fill_Grid's handler.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt_fast As DataTable

        dt_fast = dt_.Copy
        With dt_fast.Columns
            .Remove("RowID")
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("Quantity").Caption = "تعداد"
        End With

        UcGridToolBar1.DataTableFastReport = dt_fast
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()

        ' The chart uses the same copy as the fast report, without the RowID column.
        UcGridToolBar1.DataTableChart = dt_fast

    End Sub


    ''' <summary>
    ''' Builds a one-row table that holds the report header values: the date range, the service's
    ''' code and description, and the invoice-type text shown in the combo. The column names and
    ''' captions refer to accounts, but the values come from the service picker.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        ReportParameters = New DataTable

        With ReportParameters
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

            ' The values are added in the same order as the five columns above, so the order of
            ' both must match.
            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfGood.ReturnCode, ucfGood.ReturnDesc, cboFix_WhDocType2_ID.Text)

        End With
    End Function

    Private Sub ShowNewForm()
    End Sub

    Private Sub ShowEditForm()
    End Sub

    Private Sub ShowViewForm()
        ' Returns without opening anything when the grid is empty or no data row is selected.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' Opens FrmNewPerson read-only for the RowID of the selected grid row. It uses Show, not
        ' ShowDialog, so several views can be open at once.
        Dim f As New FrmNewPerson

        With f
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ReadOnly
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            ' The view is owned by this form only when the IsFormOwnerActive setting is on; owned
            ' forms stay above their owner and close with it.
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If

            .Show()
            .Focus()

        End With
    End Sub

    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()
        Dim dtInvoice As DataTable

        Dim repo As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        ' Loads every invoice type; each combo item's value is its RowID and its display text is
        ' its RowName.
        dtInvoice = repo.Select_All_Invoices("")

        With Me.cboFix_WhDocType2_ID
            .DataSource = dtInvoice
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If

    End Sub

#End Region

#Region "تنظیمات"
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            SetDatagridviewStyle(GridEX1)
        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then

                ' A stored date replaces today's date only when FarsiDate.Test_Date returns an
                ' empty string for it, and each of the two dates is checked on its own.
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_1
                End If

                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_2
                End If
            End If

        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of LoadSettings_FDateSave: both dates are written, and Save persists them, only when
    ''' the user setting for saving search dates is on.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportServiceInvoicesDetailsGroupPerson_2 = UcFarsiDate2.Value

                Settings_FDateSave.Default.Save()
            End If

        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

#End Region

#Region "محدودیت ها"
    Private Sub SetUserAccess()
        Try


        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent because it uses UcGridToolBar1, which
    ''' that call creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try

            ' Salesroom and Restaurant both apply the toolbar's active skin; any other product
            ' leaves the toolbar unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Restaurant
                    UcGridToolBar1.Set_ActiveSkin()
            End Select


        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
