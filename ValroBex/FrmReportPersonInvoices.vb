Imports Janus.Windows.GridEX
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmReportPersonInvoices

    ''' <summary>
    ''' Prefix joined to each routine's own signature text in ErrorLog and TraceLog calls, so every
    ''' log entry names both this form and the routine that wrote it.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmReportPersonInvoices\"

    ''' <summary>
    ''' RowID of the grid row that was current just before the last reload. Fill_Grid fills it
    ''' through Set_current_RowID and searches for it after rebinding, so the user's selection
    ''' survives a refresh; -1 means there is no row to restore.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest result of the report query. It is the grid's data source and the table that
    ''' SetFastReportDataTable copies for the toolbar's report and chart tables.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Consulted only when the AppFormsViewMode setting is 0. In that case True maximizes the form
    ''' on load.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter text handed to the report query with the dates and the person. The default "and
    ''' (1=1)" adds no restriction, and the search controls replace it with their own clause.
    ''' </summary>
    Private WhereCondition_ As String
#Region "enable form modes"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' FormLoadEvents overwrites the backing field with the default before the first Fill_Grid, so
    ''' a value set before the form loads does not filter the first query.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region
#Region "Start"
    ''' <summary>
    ''' Product settings are applied right after InitializeComponent, so the toolbar skin is already
    ''' set before the Load event runs FormLoadEvents.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
#Region "Form Events"
    ''' <summary>
    ''' Saves the chosen date range when the form closes. As in every handler here, an exception is
    ''' stored in LastErrorDesc_ and logged, and it never propagates, so the close still goes ahead.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Form-level shortcuts. Insert, F2 and F3 act only while the matching toolbar button is
    ''' visible, so hiding a button also disables its key.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' The first Escape only hides the floating search panel. The form closes on
                    ' Escape only when that panel is already hidden.
                    If ucWhere2.Visible Then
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

    ''' <summary>
    ''' Home and End jump to the first and last grid rows. The RowCount check avoids moving inside
    ''' an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' A double-click opens the same read-only document view as F3 and the toolbar's View button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region
#Region "Grid Toolbar"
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
    ''' Toggles the second search panel. Its own Search and Close handlers hide it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region
#Region "ucWhere"
    ''' <summary>
    ''' Both search controls return a where clause that replaces WhereCondition_, and then the query
    ''' is rerun with the current dates and person.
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
    Private Sub ucfPerson_selectedID_Changed() Handles ucfPerson.selectedID_Changed
    End Sub
#End Region
#Region "Sub"
    ''' <summary>
    ''' The order of steps matters. The person picker gets its connection string and the date fields
    ''' get today's date, or a saved date, before Fill_Grid runs the first query. The toolbar and
    ''' search controls are initialised after that, and grid styling is applied last.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            ' A value of 0 maximizes only when IsShowMaximized is True, and 1 forces a normal
            ' window. Any other value leaves the window state set in the designer.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            Fill_Combo()
            '----------------------------------
            Set_ucf_Properties()
            '----------------------------------
            With UcGridToolBar1
                ' Adding the current user's RowID gives each user a separate toolbar key for this
                ' form. The report key is the form name alone, so all users share it.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            '----------------------------------
            WhereCondition_ = "and (1=1)"
            ' Both date fields start at today's Persian date. LoadSettings_FDateSave may then
            ' replace them with saved values.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate
            '----------------------------------
            LoadSettings_FDateSave()
            Fill_Grid()
            '----------------------------------
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            '----------------------------------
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
    ''' <summary>
    ''' Reloads the report in these steps: disable the panel and show a progress message, remember
    ''' the current row, query the selected person's invoices between the two dates with
    ''' WhereCondition_, rebind the grid, refresh the report tables, and reselect the remembered
    ''' row. The Finally block re-enables the panel and clears the message even when the query
    ''' fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Lets the disabled panel and the status text repaint before the blocking database
            ' call.
            My.Application.DoEvents()
            '----------------------------------
            Set_current_RowID()
            Dim rpt As New Salesroom.Reports
            '----------------------------------
            dt_ = rpt.PersonInvoices( _
                                UcFarsiDate1.Value, _
                                UcFarsiDate2.Value, _
                                CLng(Me.ucfPerson.ReturnId), _
                                WhereCondition_ _
                                )
            ' If the query or the CLng conversion of the person id throws, this assignment is
            ' skipped and the grid keeps its previous rows.
            GridEX1.DataSource = dt_
            ' After the report tables are rebuilt, the grid searches the RowID column for the
            ' remembered id. When current_RowID is -1, or the id is no longer in the result, no
            ' row matches.
            SetFastReportDataTable()
            '----------------------------------
            Me.GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Exit_)
    End Sub
    ''' <summary>
    ''' Stores the current row's RowID in current_RowID. It stays -1 when there is no current row,
    ''' when the row index is negative, or when GetNumericValue cannot read a number from the cell.
    ''' </summary>
    Private Sub Set_current_RowID()
        '----------------------------------
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '----------------------------------
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub
    ''' <summary>
    ''' Builds a copy of the result for printing and charts. The RowID key column is dropped and the
    ''' remaining columns get Persian captions, while dt_ and the grid stay unchanged. If the query
    ''' result lacks any of these named columns, the call throws and Fill_Grid's Catch logs the
    ''' error.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dtFR As DataTable = dt_.Copy
        With dtFR.Columns
            .Remove("RowID")
            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
            .Item("PayablePrice").Caption = "مبلغ فاکتور"
            .Item("RowDesc").Caption = "شرح"
        End With
        UcGridToolBar1.DataTableFastReport = dtFR
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        UcGridToolBar1.DataTableChart = dtFR
    End Sub
    ''' <summary>
    ''' Returns a one-row table of report header values: the date range, plus the person code and
    ''' name currently shown by the picker, each column with a Persian caption.
    ''' </summary>
    Private Function ReportParameters() As DataTable


        Dim dtParam As New DataTable
        With dtParam
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Columns.Item("AccountCode").Caption = "کد شخص"
            .Columns.Item("AccountName").Caption = "نام شخص"

            .Rows.Add( _
                             UcFarsiDate1.Value, _
                             UcFarsiDate2.Value, _
                             ucfPerson.ReturnCode, _
                             ucfPerson.ReturnDesc _
                             )
        End With

        Return dtParam

    End Function
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    ''' <summary>
    ''' Opens the selected invoice read-only. It stops quietly when the grid is empty or has no
    ''' valid current row. The document header is looked up by RowID so that both document type ids
    ''' can be passed to FrmNewWhDoc.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '---------------------------------------
        Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim Fix_WhDocType1_ID As Int32 = CType(Enums.Fix_WhDocType1.None, Int32)
        Dim Fix_WhDocType2 As Enums.Fix_WhDocType2 = CType(Enums.Fix_WhDocType2.None, Int32)
        With New Salesroom.WhDocH
            Dim dt As DataTable = .Select_By_RowID(RowID)
            ' If no header row comes back, both types stay None, and the form still opens with
            ' this RowID.
            If dt.Rows.Count > 0 Then
                ' A missing or non-numeric type value becomes 0.
                Fix_WhDocType1_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)
                Fix_WhDocType2 = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)
            End If
        End With
        '----------------------------------------------
        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me

            .FormMode_ = Enums.FrmNewEditModes.View_

            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID

            .Fix_WhDocType2_ = Fix_WhDocType2

            .RowID_ = RowID

            ' The owner is set only while the IsFormOwnerActive setting is on. The view form is
            ' shown modeless in both cases.
            If My.Settings.IsFormOwnerActive Then .Owner = Me

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()

    End Sub
#Region "Settings"
    Private Sub LoadSettings()
        Try
            '-----------------------------------

            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the last saved date range only when the user setting allows it. A saved date
    ''' replaces today's default only if Test_Date accepts it, and each field is checked on its own.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = False Then Exit Sub
            '==========================================
            If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonInvoices_1) = "" Then
                UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportPersonInvoices_1
            End If
            If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonInvoices_2) = "" Then
                UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportPersonInvoices_2
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors LoadSettings_FDateSave: it checks the same user flag and writes the same two
    ''' settings keys, so the dates saved here are read back the next time the form opens.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = False Then Exit Sub
            '-----------------------------------
            Settings_FDateSave.Default.FrmReportPersonInvoices_1 = UcFarsiDate1.Value
            Settings_FDateSave.Default.FrmReportPersonInvoices_2 = UcFarsiDate2.Value
            Settings_FDateSave.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region
#Region "Common"
    ''' <summary>
    ''' Both listed products apply the toolbar skin, and any other product keeps the default look.
    ''' The constructor calls this before the form loads.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try

            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomII
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesroomI
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region
End Class
