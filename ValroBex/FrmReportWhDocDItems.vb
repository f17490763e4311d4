' Shows WhDocD item rows between two Farsi dates, filtered by a WhDocType2 combo and a where
' clause from two filter controls, in a grid with a report and chart toolbar. Load fills the
' combo, sets the window state and toolbar, seeds the dates (restoring saved ones when the user
' setting allows), runs the first query, and only then lets combo changes trigger refreshes.
' Fill_Grid queries the reports layer, binds the grid, gives the toolbar a captioned copy plus a
' parameter table, and reselects the previously current row by RowID. Viewing a row opens its
' header document read-only, and closing the form may save the dates.
Imports SR_Common.Enums
Imports SR_Common
Imports SR_DatabaseLayer
Imports System.Data.SqlClient
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports ValroBex.ClsGeneral

Public Class FrmReportWhDocDItems

    ''' <summary>
    ''' Prefix written into every error log entry from this form, so each catch block can report
    ''' where it failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" + _
                                             "Public Class FrmReportWhDocDItems\"

    ''' <summary>
    ''' RowID of the row that was current before the last refresh; -1 means no row, so the reselect
    ''' in Fill_Grid finds nothing.
    ''' </summary>
    Private current_RowID As Long = -1
    Private dt_ As New DataTable
    ''' <summary>
    ''' Set by the caller before the form loads; any value above -1 makes Fill_Combo preselect that
    ''' type and disable the combo.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has run, so the SelectedIndexChanged
    ''' raised while Fill_Combo binds the combo does not query before the dates and where condition
    ''' are set.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Passed to WhDocD_Items as True only for the query run during load, then set to False for
    ''' every later refresh.
    ''' </summary>
    Private IsEmptyResult_ As Boolean = True

    ''' <summary>
    ''' Only consulted when My.Settings.AppFormsViewMode is 0; mode 1 always opens the form in
    ''' normal size.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Any value set through the property before load is overwritten by FormLoadEvents with "and
    ''' (1=1)", and the filter controls replace it on each search.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    ''' <summary>
    ''' Save errors are logged, not raised, so the form still closes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the ucWhere2 panel if it is open, and only a second Escape closes the
    ''' form. Insert, F2 and F3 act only when the matching toolbar button is visible; the Add and
    ''' Edit handlers have empty bodies, so F3 is the only one with an effect.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                        Exit Sub
                    End If

                    Me.Close()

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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' The RowCount checks keep MoveFirst and MoveLast from running on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub


    ''' <summary>
    ''' Double-clicking a row behaves exactly like the View button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(sender As Object, e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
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
    ''' The where clause replaces the stored condition as a whole; dates and combo type are passed
    ''' to the query separately, so they still apply.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The popup filter panel is hidden before the refresh so the grid is visible when results
    ''' arrive.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    ''' <summary>
    ''' Ignored until load has finished, which prevents an extra query while the combo is being
    ''' bound.
    ''' </summary>
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Fill_Grid()
        End If
    End Sub


    ''' <summary>
    ''' The order matters: the combo must be bound and the dates and where condition set before the
    ''' first Fill_Grid, and combo-driven refresh is enabled only after it.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            Fill_Combo()

            Select Case My.Settings.AppFormsViewMode

                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = Windows.Forms.FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = Windows.Forms.FormWindowState.Normal

            End Select


            With UcGridToolBar1
                ' The toolbar's unique name includes the current user's RowID, so its saved state
                ' is kept per user, while the report name is per form only.
                .UniqName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With


            WhereCondition_ = "and (1=1)"

            ' Both dates start as today; LoadSettings_FDateSave may then replace them with saved
            ' values.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            Fill_Grid()

            IsEmptyResult_ = False
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ' The filter controls and toolbar are initialised after the first query has already
            ' filled the grid.
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Public so other forms can ask this one to refresh. Errors are logged and the grid keeps
    ''' whatever it last showed.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.StartRutine)

        Try
            ' Disabling the panel and calling DoEvents lets the status text paint and blocks input
            ' before the query runs on the UI thread.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current RowID must be captured before the DataSource is replaced, because
            ' rebinding loses the selection.
            Set_current_RowID()


            Dim Reports_ As New SR_DatabaseLayer.Salesroom.Reports

            dt_ = Reports_.WhDocD_Items(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_WhDocType2_ID.SelectedValue, IsEmptyResult_, WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' Searches the RowID column for the saved id to restore the selection. For example, if
            ' row 57 was current and is still in the new result, it becomes current again; if it
            ' is gone or the id was -1, nothing matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even after a failure, so the panel is never left disabled; focus then returns
            ' to the ucWhere1 filter.
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try

        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.EndRutine)
    End Sub

    ''' <summary>
    ''' Leaves -1 whenever there is no usable current row, and passes -1 as the fallback when the
    ''' RowID cell cannot be read as a number.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    ''' <summary>
    ''' Works on a copy so removing the two id columns does not touch dt_, which stays bound to the
    ''' grid and is still needed by ShowViewForm for WhDocH_ID.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            .Remove("WhDocH_ID")

            ' Captions are the Persian headings the report and chart show; each name must match a
            ' column returned by WhDocD_Items or Item returns Nothing and the assignment throws.
            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Good_ID_C").Caption = "کد کالا/خدمات"
            .Item("Good_ID_N").Caption = "نام کالا/خدمات"
            .Item("Quantity").Caption = "مقدار"
            .Item("MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            .Item("UnitPrice").Caption = "بهای واحد"
            .Item("DiscountPercent").Caption = "درصد تخفیف"
            .Item("DiscountPrice").Caption = "مبلغ تخفیف"
            .Item("TaxPercent").Caption = "درصد مالیات"
            .Item("TaxPrice").Caption = "مبلغ مالیات"
            .Item("TotalPrice").Caption = "جمع مبلغ"
            .Item("RowDesc").Caption = "شرح"

        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()

        ' The chart gets the same trimmed, captioned table as the report.
        UcGridToolBar1.DataTableChart = dt


    End Sub

    ''' <summary>
    ''' Builds a single-row table of the current filter: both dates and the combo's display text,
    ''' not its id, so the report shows readable values.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("InvoiceType")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("InvoiceType").Caption = "نوع فاکتور"

            .Rows.Add(UcFarsiDate1.Value,
                      UcFarsiDate2.Value,
                      cboFix_WhDocType2_ID.Text)

        End With

        Return dt
    End Function

    ''' <summary>
    ''' Opens the header of the current row's document read-only and non-modally. The guards return
    ''' quietly on an empty grid or when no real row is current.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim WhDocH_ID As Long = GetNumericValue(GridEX1.CurrentRow.Cells("WhDocH_ID").Value, -1)

        Dim dt As DataTable
        Dim Fix_WhDocType1_ID As Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ID As Fix_WhDocType2 = 0
        Dim WhDocH_ As New SR_DatabaseLayer.Salesroom.WhDocH

        dt = WhDocH_.Select_By_RowID(WhDocH_ID)

        ' If the header lookup returns no row, both type ids stay 0 and the view form still opens
        ' with that RowID.
        If dt.Rows.Count > 0 Then

            Fix_WhDocType1_ID = GetNumericValue(dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ID = GetNumericValue(dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)

        End If



        Dim Frm As New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ViewMode
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = WhDocH_ID

            ' The view form is owned by this one only when the IsFormOwnerActive setting is on.
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Binding the DataSource raises SelectedIndexChanged, which is why Fill_Grid is gated by
    ''' Is_Fill_Grid_On_ComboBox_Selection_Change at this point.
    ''' </summary>
    Private Sub Fill_Combo()

        Dim Fix_WhDocType2_ As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        Dim dtFix_WhDocType2 As DataTable
        dtFix_WhDocType2 = Fix_WhDocType2_.Select_All_Invoices("")
        With cboFix_WhDocType2_ID
            .DataSource = dtFix_WhDocType2
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' Locking the combo keeps a caller-chosen type fixed for the life of the form.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Applied last in FormLoadEvents, after the grid has its first data.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only runs when the user setting is on, and a saved value is applied only when
    ''' FarsiDate.Test_Date returns an empty string for it; otherwise today's date stays.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocDItems_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportWhDocDItems_1
                End If

                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocDItems_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportWhDocDItems_2
                End If
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors LoadSettings_FDateSave: the same setting gates both, and both use the same two
    ''' per-form keys.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportWhDocDItems_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportWhDocDItems_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings must come after InitializeComponent because it uses UcGridToolBar1.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the Fendebex and DCStore products apply the toolbar's active skin; other products keep
    ''' the default look.
    ''' </summary>
    Public Sub LoadProductSettings()

        Try

            Select Case PublicVariables.ProductName_

                Case Is = Enums.ProductName.Fendebex

                    UcGridToolBar1.Set_ActiveSkin()

                Case Is = Enums.ProductName.DCStore

                    UcGridToolBar1.Set_ActiveSkin()

                Case Else

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try


    End Sub


End Class
