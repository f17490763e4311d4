' Shows an account-book report in a Janus GridEX grid for one account of a chosen type over a
' Persian date range. On load the form fills the account-type combo, points the ucfAcc2RowID
' lookup at the table for that type, sets the dates and runs Fill_Grid once; only after that does
' a combo change refill the grid. Fill_Grid sends the dates, type, chosen account id and a where
' fragment from the ucWhere controls to the Reports layer, then binds the result. The same table
' and a one-row parameter table go to the toolbar for reports and charts. Failures are logged to
' SR_Common.ErrorLog and kept in LastErrorDesc_.
Imports AmirLibrary.AmirValidation
Imports SR_Common.PublicVariables
Imports Janus.Windows.GridEX.EditControls

Public Class FrmReportAccountBook
#Region "Class Level Fields"
    ''' <summary>
    ''' Prefix joined with the routine name to build the location string that each catch block
    ''' writes to the error log.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmReportAccountBook\"
    ''' <summary>
    ''' Starts at -1, which means no row; Set_current_RowID keeps -1 unless a current grid row
    ''' supplies a numeric RowID.
    ''' </summary>
    Private current_RowID As Int64 = -1
    Private WithEvents dt_ As DataTable = New DataTable()
    ''' <summary>
    ''' A caller sets this public field before the form loads; Fill_Combo preselects any value above
    ''' -1 and locks the combo, so the form stays on one account type.
    ''' </summary>
    Public cboFix_Acc2Type_SelectedValue_ As Integer = -1
    ''' <summary>
    ''' Stays False while the form loads, so SelectedValueChanged fired by binding and preselecting
    ''' the combo does not refill the grid before the dates and the lookup are ready.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Read only in FormLoadEvents and only when AppFormsViewMode is 0, so setting it after the
    ''' form has loaded has no effect.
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
    ''' FormLoadEvents overwrites the backing field with a fragment that matches no row, so a value
    ''' set before loading is replaced; later values come from the ucWhere Search events.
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
#Region "Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The date range is saved only when the user's IsSaveSearchFDate setting is on; errors
            ' are logged and the form still closes.
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the popup search panel if it is open and only closes the form on
            ' the next press; Insert, F2 and F3 act only while the matching toolbar button is
            ' visible, so a hidden button also blocks its shortcut.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                        Exit Sub
                    End If
                    Me.Close()
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                        Exit Sub
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                        Exit Sub
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' RowCount is checked first so Home and End do nothing on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double-click does the same as the toolbar Edit button or F2.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#Region "UcGridToolBar1"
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
        ' ucWhere2 is a popup search panel that this button shows or hides; ucWhere1 stays on the
        ' form.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region
#Region "ucWhereBuilder1"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The fragment from the search control replaces the whole stored condition and is not
        ' added to it, so each search starts from scratch.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
#End Region
#Region "ucWhereBuilder2"
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The popup is hidden before the refill, so it does not cover the grid while the query
        ' runs.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region
#Region "btnSelectAll"
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled while rows are added to the selection; Finally enables it
            ' again even if adding fails, and the error is discarded.
            btnSelectAll.Enabled = False

            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
#End Region
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub
#Region "cboFix_Acc2Type"
    Private Sub cboFix_Acc2Type_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_Acc2Type.SelectedValueChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            ' The account chosen before belongs to the previous type's table, so it is cleared to
            ' -1 before the lookup is pointed at the new table and the grid is refilled.
            ucfAcc2RowID.ID = -1
            Set_ucf_Properties()
            Fill_Grid()
        End If
    End Sub
#End Region
    Private Sub ucfAcc2RowID_selectedID_Changed() Handles ucfAcc2RowID.selectedID_Changed

    End Sub
#End Region
#Region "Routines"
    Private Sub FormLoadEvents()

        Try
            ' Mode 0 maximizes only when IsShowMaximized is True, and mode 1 forces a normal
            ' window; any other mode keeps the window state from the designer.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            ' The combo must be bound before Set_ucf_Properties, which picks the lookup table from
            ' the combo's SelectedValue.
            Fill_Combo()
            Set_ucf_Properties()

            With UcGridToolBar1
                ' Appending the current user's RowID to the form name gives each user a separate
                ' toolbar identity, while the report name is the same for all users.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me

            End With

            ' The where condition is set to a fragment that is never true, so the first Fill_Grid
            ' during load is given a condition that matches no row.
            WhereCondition_ = "and (1=0)"
            ' Both dates default to today's Persian date; LoadSettings_FDateSave then replaces
            ' each date with its saved value when that value passes validation.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            Fill_Grid()

            ' Combo changes may refill the grid only from here on, after the first fill.
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            ' Each case sets the table, id, code and description fields and the two captions used
            ' by the lookup; a type with no case leaves the previous settings in place. Coffer and
            ' ExpenseType use RowName as both code and description.
            ucfAcc2RowID.ConnectionString = CnString
            With ucfAcc2RowID
                Select Case cboFix_Acc2Type.SelectedValue

                    Case SR_Common.Enums.Fix_Acc2Type.Coffer
                        .TableName = "Coffer" : .FieldId = "RowID" : .FieldCode = "RowName" : .FieldDesc = "RowName"
                        .FieldCodeCaption = "کد سیستمی صندوق" : .FieldDescCaption = "نام صندوق"

                    Case SR_Common.Enums.Fix_Acc2Type.Person
                            .TableName = "Person" : .FieldId = "RowID" : .FieldCode = "RowCode" : .FieldDesc = "RowName"
                            .FieldCodeCaption = "کد شخص" : .FieldDescCaption = "نام شخص"

                    Case SR_Common.Enums.Fix_Acc2Type.BankAccount
                            .TableName = "BankAccount" : .FieldId = "RowID" : .FieldCode = "RowCode" : .FieldDesc = "RowName"
                            .FieldCodeCaption = "شماره حساب" : .FieldDescCaption = "نام حساب"

                    Case SR_Common.Enums.Fix_Acc2Type.ExpenseType
                            .TableName = "ExpenseType" : .FieldId = "RowID" : .FieldCode = "RowName" : .FieldDesc = "RowName"
                            .FieldCodeCaption = "کد سیستمی نوع هزینه" : .FieldDescCaption = "نوع هزینه"
                End Select
            End With

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        Try
            ' The panel is disabled and DoEvents is called so the status text is painted before
            ' the query blocks the UI thread; Finally clears the text, enables the panel and
            ' focuses the search control again, even if the query fails.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Dim r As New SR_DatabaseLayer.Salesroom.Reports
            ' The lookup's ReturnId is -1 after a type change until the user picks an account. If
            ' AccountBook throws, dt_ and the grid keep the previous results.
            dt_ = r.AccountBook(UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_Acc2Type.SelectedValue, ucfAcc2RowID.ReturnId, WhereCondition_)

            Me.GridEX1.DataSource = dt_
            ' Runs after binding, so the captions and the report parameters match the table the
            ' grid now shows.
            SetFastReportDataTable()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
    End Sub
    Private Sub Set_current_RowID()
        Try
            current_RowID = -1
            ' Each check exits with current_RowID still at -1, so callers can treat -1 as no
            ' usable row.
            If Me.GridEX1.RowCount < 0 Then Exit Sub
            If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
            If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
            ' GetNumericValue returns -1 when the RowID cell cannot be read as a number, so the
            ' no-row value stays the same.
            current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_current_RowID()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub
    Private Sub SetFastReportDataTable()
        Try
            Dim dt As DataTable = dt_
            ' These captions are set on the same table the grid is bound to. If any named column
            ' is missing, Item returns Nothing and the error handler runs, so the toolbar keeps
            ' its previous report and chart tables.
            With dt.Columns
                .Item("FDate").Caption = "تاریخ"
                .Item("RowDesc").Caption = "شرح"
                .Item("BedPrice").Caption = "مبلغ بدهکار"
                .Item("BesPrice").Caption = "مبلغ بستانکار"
                .Item("Remainder").Caption = "مانده حساب"
                .Item("RemainderType").Caption = "نوع مانده حساب"
            End With

            ' The report and the chart both receive this same DataTable instance, so a change to
            ' one is seen by the other.
            UcGridToolBar1.DataTableFastReport = dt
            UcGridToolBar1.DataTableFastReportParams = ReportParameters()
            UcGridToolBar1.DataTableChart = dt
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SetFastReportDataTable()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-row table of string columns: from-date, to-date, account code and account name,
    ''' all read from the controls when the grid is filled. On an error the table is returned as far
    ''' as it was built, which may mean with no row.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim p As New DataTable()
        Try
            With p
                .Columns.Add("FDate_1")
                .Columns.Add("FDate_2")
                .Columns.Add("AccountCode")
                .Columns.Add("AccountName")

                .Columns("FDate_1").Caption = "از تاریخ"
                .Columns("FDate_2").Caption = "تا تاریخ"
                .Columns("AccountCode").Caption = "کد حساب"
                .Columns("AccountName").Caption = "نام حساب"

                ' The values come from the controls at fill time, so the report header shows the
                ' range and account that were queried, not later edits to the controls.
                .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfAcc2RowID.ReturnCode, ucfAcc2RowID.ReturnDesc)
            End With
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Function ReportParameters()", Err.Description)
        End Try
        Return p
    End Function

    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
    End Sub
    Private Sub DeleteRecord()

    End Sub
    Private Sub Fill_Combo()
        Dim ft2 As New SR_DatabaseLayer.Salesroom.Fix_Acc2Type
        ' An empty filter string is passed, so every account type is loaded into the combo.
        Dim dt As DataTable = ft2.Select_All("")
        With Me.cboFix_Acc2Type
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        If cboFix_Acc2Type_SelectedValue_ > -1 Then
            ' Setting SelectedValue here raises SelectedValueChanged, but the fill flag is still
            ' False during load, so no grid refill runs.
            Me.cboFix_Acc2Type.SelectedValue = cboFix_Acc2Type_SelectedValue_
            Me.cboFix_Acc2Type.Enabled = False
        End If
    End Sub

    Private Sub LoadSettings()
        Try
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' The alternating-row settings are applied before the shared style, so the shared
            ' style is applied last and takes precedence where the two overlap.
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                ' A saved date is copied in only when Test_Date returns an empty string for it,
                ' which the code treats as valid; otherwise today's date stays.
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportAccountBook_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportAccountBook_1
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportAccountBook_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportAccountBook_2
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            If SR_Common.PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                ' This writes and saves the current control values under the keys that
                ' LoadSettings_FDateSave reads back.
                Settings_FDateSave.Default.FrmReportAccountBook_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportAccountBook_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which must already exist;
        ' the SalesRoom and Accounting products both apply the toolbar's active skin, and other
        ' products are left unchanged.
        LoadProductSettings()
    End Sub

    Sub LoadProductSettings()
        Try
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesRoom
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Accounting
                    UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region
End Class
