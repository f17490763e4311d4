' Shows a report of one person's cheque payments between two Farsi dates, narrowed by an extra
' filter string that the search controls supply. On load the form sets its window state, wires up
' the toolbar and sets both dates to today or to saved dates. It then fills the grid while the
' filter is still the always-false "and (1=0)", and the filter changes only when a search is run.
' Fill_Grid queries the database layer and binds the grid. It also gives the toolbar a captioned
' copy of the data and a one-row parameters table for reports and charts, then tries to reselect
' the previously current row. When the form closes, the dates are saved if the user's settings
' allow it.
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports SR_Common
Public Class FrmReportPersonCheckPays
    ''' <summary>
    ''' Prefix that every ErrorLog and TraceLog entry from this form uses to name the failing
    ''' routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportPersonCheckPays\"  '## Class full name

#Region "Form Properties"
    ''' <summary>
    ''' RowID of the row that was current before the last refresh, or -1 when there was none;
    ''' Set_current_RowID writes it and Fill_Grid searches for it after rebinding.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Result of the last query; the grid is bound to it, and SetFastReportDataTable works on a
    ''' copy so the grid's columns are left as they are.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Used only when My.Settings.AppFormsViewMode is 0; mode 1 always opens the form in the normal
    ''' window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter text passed unchanged to PersonCheckPays; the search controls replace it and
    ''' FormLoadEvents starts it as "and (1=0)".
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

#Region "This Form Controls events"
    ''' <summary>
    ''' Errors while saving are logged and not rethrown, so closing is never blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape first hides the open search panel and closes the form only when the panel is already
    ''' hidden. Insert, F2 and F3 act only when the matching toolbar button is visible, which keeps
    ''' the keyboard in line with user access.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "grid events"
    ''' <summary>
    ''' The RowCount check keeps MoveFirst and MoveLast from running on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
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

#Region "toolbar methods"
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
    ''' Toggles the pop-up search panel; its Search_Click refills the grid and its Close_Click only
    ''' hides it.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "where userControl events"
    ''' <summary>
    ''' The embedded search control replaces the whole filter, not adds to it, and refills the grid
    ''' right away.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' Hides the pop-up panel before the refill, so the panel is already closed while the query
    ''' runs.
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

#Region "Others methods"

    Private Sub ucfPerson_selectedID_Changed() Handles ucfPerson.selectedID_Changed
    End Sub
    ''' <summary>
    ''' The order matters here. The person picker gets its connection string and the dates are set
    ''' before the first Fill_Grid, which reads both. LoadSettings_FDateSave runs after the dates
    ''' are set to today so that valid saved dates can overwrite them.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            Fill_Combo()
            Set_ucf_Properties()
            With UcGridToolBar1
                ' A per-user key: for example, user RowID 7 gives the form name followed by "7",
                ' so each user gets separate toolbar state.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            WhereCondition_ = "and (1=0)"
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            ' Must follow the two lines above; when saving is off or a saved date fails the check,
            ' today's date stays.
            LoadSettings_FDateSave()
            Fill_Grid()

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
    Private Sub Set_ucf_Properties()
        Try
            ucfPerson.ConnectionString = PublicVariables.CnString
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Enter)
        Try
            ' Disabling the panel and calling DoEvents lets the status label paint and stops input
            ' before the blocking query runs.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' Captures the selected RowID before the DataSource is replaced, because rebinding
            ' loses the current row.
            Set_current_RowID()
            Dim db As New SR_DatabaseLayer.Salesroom.Reports
            ' If CLng(ucfPerson.ReturnId) or the query throws, the Catch logs the error and the
            ' grid keeps its previous data source.
            dt_ = db.PersonCheckPays(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfPerson.ReturnId), WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' Searches every row for the saved RowID; when nothing matches, such as when
            ' current_RowID is -1, the grid's current row is not changed by this call.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs on success and on failure, so the panel is always enabled again and the status
            ' text is cleared.
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Exit)
    End Sub
    ''' <summary>
    ''' Resets to -1 first, so any early exit means "no previous selection".
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' GetNumericValue is given -1 as its fallback, so a non-numeric RowID cell also leaves -1.
        current_RowID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub
    Private Sub SetFastReportDataTable()
        Dim temp As DataTable
        ' Works on a copy because removing RowID and setting captions on dt_ would change the grid
        ' bound to it.
        temp = dt_.Copy
        With temp.Columns
            ' The query result must contain RowID and each column named below. Remove throws
            ' ArgumentException for a missing column, and Item returns Nothing for a missing
            ' column, so setting its Caption throws; Fill_Grid's Catch logs either error.
            .Remove("RowID")
            .Item("FDate1").Caption = "تاریخ دریافت"
            .Item("FDate2").Caption = "سررسید"
            .Item("PageSerial").Caption = "شماره چک"
            .Item("ChequePrice").Caption = "مبلغ چک"
            .Item("BankAccount_ID_C").Caption = "شماره حساب"
            .Item("BankAccount_ID_N").Caption = "حساب بانکی"
            .Item("Regard").Caption = "بابت"
            .Item("RowDesc").Caption = "توضیحات"
            .Item("Fix_ChequePayStatus_ID_N").Caption = "وضعیت چک"
        End With
        ' The same captioned copy serves both the fast report and the chart.
        UcGridToolBar1.DataTableFastReport = temp
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = temp
    End Sub
    ''' <summary>
    ''' Builds a single row for the report header from the current date range and the selected
    ''' person's code and description.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim temp As New DataTable
        With temp
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "کد شخص"
            .Columns("AccountName").Caption = "نام شخص"

            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfPerson.ReturnCode, ucfPerson.ReturnDesc)
        End With
        Return temp
    End Function
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
      
    End Sub
    ''' <summary>
    ''' Returns quietly when the grid is empty or has no valid current row.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A non-numeric RowID cell yields -1, which is still passed to the view form.
        Dim RowID As Int64 = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        ' Opens the cheque payment form read-only for the chosen RowID; it is owned by this form
        ' only when IsFormOwnerActive is set.
        With New FrmNewChequePayH
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = RowID
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
    End Sub
    Private Sub Fill_Combo()
    End Sub
    Private Sub LoadSettings()
        Try
            ' Grid colours come from application settings, and then ClsGeneral applies the shared
            ' grid style.
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                ' The saved value is applied only when FarsiDate.Test_Date returns an empty string
                ' for it.
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonCheckPays_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportPersonCheckPays_1
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonCheckPays_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportPersonCheckPays_2
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves both dates to Settings_FDateSave only when the user has turned on saving of search
    ''' dates; otherwise nothing is stored.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportPersonCheckPays_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportPersonCheckPays_2 = UcFarsiDate2.Value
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
#End Region

#Region "Constructor"
    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it uses UcGridToolBar1, which
    ''' the designer code creates.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Product_3 and Product_4 both apply the toolbar's active skin; any other product value leaves
    ''' the toolbar as the designer set it.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Product_3
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Product_4
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
