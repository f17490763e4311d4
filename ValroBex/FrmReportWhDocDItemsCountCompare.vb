' Builds a report form that loads a table of goods with quantities for one warehouse document
' type, chosen in a combo, between two Farsi dates. Loading fills the combo, sets the window
' state, sets up the toolbar, seeds the dates with today or the saved dates, runs the first query,
' and only then lets combo changes requery. Fill_Grid passes the dates, the selected type and
' WhereCondition_ to the database layer and binds the result to GridEX1. It also gives the toolbar
' a relabelled copy of the result plus a parameters table for quick reports and charts. The two
' search controls replace WhereCondition_ and requery, and closing the form stores the dates.
Option Strict On

Imports SR_Common
Imports AmirLibrary

Public Class FrmReportWhDocDItemsCountCompare
    ''' <summary>
    ''' Prefixed to each routine name written to the error and trace logs, so entries show which
    ''' form and routine they came from.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportWhDocDItemsCountCompare\"
    ''' <summary>
    ''' -1 means no row is selected; Set_current_RowID resets it and then reads it from the current
    ''' row's RowID cell.
    ''' </summary>
    Private current_RowID As Long = -1

    ''' <summary>
    ''' Holds the last query result; each Fill_Grid replaces it, and SetFastReportDataTable works on
    ''' a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Callers set this before the form loads; Fill_Combo preselects the value and locks the combo
    ''' only when it is above -1, so the default -1 leaves the combo free.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1

    ''' <summary>
    ''' Kept False while Fill_Combo binds and preselects the combo and through the first Fill_Grid,
    ''' so selection changes during loading do not start a query before the dates and condition are
    ''' set.
    ''' </summary>
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False


    ' {<--------------------------------------------------------مقدمات اشکال زدایی و نمایش در تمام صفحه نمایشگر در پایان
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; mode 1 always opens the form in normal size.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property
    Private WhereCondition_ As String
    ''' <summary>
    ''' Condition text passed to the database layer on every query; loading sets it to "and (1=1)",
    ''' which matches every row, and each search then replaces it as a whole.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
    '---------------------------------------------------->}


    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors are only logged, so a failure while saving does not stop the form from
            ' closing.
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating search panel and closes the form only on a second
            ' press; Insert, F2 and F3 act only while the matching toolbar button is visible, so
            ' keys cannot do more than the buttons allow.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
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


    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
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
    ''' Shares the Edit path with F2 and the toolbar Edit button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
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
    ''' ucWhere1 stays on the form, while ucWhere2 is the toggled panel, which is hidden again after
    ''' its search.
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


    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        ' False until loading finishes; after that, picking another document type reruns the query
        ' with the current dates and condition.
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then
            Fill_Grid()
        End If
    End Sub


    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            ' Mode 0 maximizes only when IsShowMaximized is True, mode 1 forces normal size, and
            ' any other value keeps the designer's state.
            Select Case My.Settings.AppFormsViewMode
                Case 0  '{آخرین وضعیت}
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Adding the user's RowID makes this name differ per user, while UniqNameReport is
                ' the same for every user of this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            WhereCondition_ = "and (1=1)"

            ' Today's date is set first so LoadSettings_FDateSave can overwrite it; if saved dates
            ' are off or invalid, the report covers only today.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            LoadSettings_FDateSave()

            ' The first query runs before the flag is raised and before the search and toolbar
            ' controls finish loading.
            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.sbeg)

        Try
            ' Disabling the panel and calling DoEvents lets the status text paint before the
            ' blocking query; Finally clears it and enables the panel again even when the query
            ' fails.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Dim objReports As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = objReports.WhDocD_Items_CountCompare(UcFarsiDate1.Value, UcFarsiDate2.Value, CType(cboFix_WhDocType2_ID.SelectedValue, SR_Common.Enums.Fix_WhDocType2), WhereCondition_)

            GridEX1.DataSource = dt_

            ' If the query or relabelling throws, execution skips to Catch, and the toolbar keeps
            ' the tables from the previous successful run.
            SetFastReportDataTable()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.send)
    End Sub
    Private Sub Set_current_RowID()
        ' Starts at -1 so every early exit (no current row, or a negative index) leaves "no row";
        ' a non-numeric RowID cell also gives -1 through the -1D default.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub
    Private Sub SetFastReportDataTable()
        ' A copy is used so dropping Good_ID and changing captions do not touch the table bound to
        ' the grid. The result must contain Good_ID and the four named columns; otherwise Remove
        ' or Item fails, and Fill_Grid catches and logs it.
        Dim dt_fast_Report As DataTable = dt_.Copy

        With dt_fast_Report.Columns
            .Remove("Good_ID")

            .Item("Good_ID_C").Caption = "کد کالا/خدمات"
            .Item("Good_ID_N").Caption = "نام کالا/خدمات"
            .Item("Quantity").Caption = "مقدار"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
        End With

        UcGridToolBar1.DataTableFastReport = dt_fast_Report
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()

        ' The chart gets the same relabelled copy as the quick report.
        UcGridToolBar1.DataTableChart = dt_fast_Report
    End Sub
    ''' <summary>
    ''' Returns one row with the two dates and the combo's display text, not its ID, so printed
    ''' reports show the type's name; the column captions are the Persian labels.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt_Params As New DataTable
        With dt_Params
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("InvoiceType")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("InvoiceType").Caption = "نوع فاکتور"

            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_WhDocType2_ID.Text)
        End With
        Return dt_Params
    End Function
    Private Sub ShowViewForm()
    End Sub
    Private Sub Fill_Combo()
        Dim objFix_WhDocType2 As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        ' Fills the combo with every invoice type; RowID becomes the value passed to the query as
        ' the enum, and RowName is shown.
        Dim dt As DataTable = objFix_WhDocType2.Select_All_Invoices("")

        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' Preselecting and disabling pins the report to the document type the caller chose.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If

    End Sub

    Private Sub LoadSettings()
        Try
            ' Applied last in loading, after the grid is bound and the controls have loaded.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                ' Test_Date returning an empty string is taken as a valid date, so only valid
                ' stored dates replace today's.
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Mirrors LoadSettings_FDateSave: dates are stored only when the user setting is on,
            ' under the same two keys this form reads.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportWhDocDItemsCountCompare_2 = UcFarsiDate2.Value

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

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs in the constructor, before Load; Compact and Light apply the toolbar skin, and
        ' every other product changes nothing.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Compact
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Light
                    UcGridToolBar1.Set_ActiveSkin()

                Case Else

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
