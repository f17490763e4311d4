' Shows one person's invoice detail lines between two Farsi dates in a Janus grid, loaded through
' SR_DatabaseLayer.Salesroom.Reports. On load the form sets its window state, gives the person
' finder and toolbar the connection string, puts today's date in both date boxes and may replace
' them with saved dates, then fills the grid. The search controls replace the shared
' WhereCondition_ fragment and refill the grid. Each fill hands a captioned copy of the result to
' the toolbar's report and chart, then tries to reselect the row that was current before.
' Double-click or F3 opens the selected document read-only, and the dates are saved again when the
' form closes.
Imports AmirLibrary
Imports SR_Common

Public Class FrmReportPersonInvoicesDetails
    ''' <summary>
    ''' Prefix for every error and trace log entry, so each entry names this form as well as the
    ''' routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportPersonInvoicesDetails\"
    ''' <summary>
    ''' RowID of the row that was selected before the last refill. -1 means no row, and Fill_Grid
    ''' searches for this value after rebinding.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Latest query result, bound directly to the grid. SetFastReportDataTable works on a copy so
    ''' that its column removal never reaches the grid.
    ''' </summary>
    Private dt_ As New DataTable
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Extra condition text passed as the last argument of the report query. The search controls
    ''' overwrite it with their own text.
    ''' </summary>
    Private WhereCondition_ As String
    ''' <summary>
    ''' Read only when My.Settings.AppFormsViewMode is 0, and only during Load, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this does not refill the grid. FormLoadEvents also overwrites it with its default,
    ''' so a value set before Load is discarded.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#Region " Form Events "
    ''' <summary>
    ''' The dates are saved on close. A failure is only logged, so it never stops the form from
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape first hides the floating search panel when it is open, so only a second Escape closes
    ''' the form. Insert, F2 and F3 trigger toolbar actions only while the matching button is
    ''' visible.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If Me.ucWhere2.Visible Then
                        Me.ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If (Me.UcGridToolBar1.btnNew_Visible) Then
                        Me.UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If (Me.UcGridToolBar1.btnEdit_Visible) Then
                        Me.UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If (Me.UcGridToolBar1.btnView_Visible) Then
                        Me.UcGridToolBar1_View_Click()
                    End If
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The RowCount check keeps Home and End from moving in an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveFirst()
            Case Keys.End
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' Double-click uses the same path as the View button and F3.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Me.UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub


    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        Me.ShowNewForm()
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        Me.DeleteRecord()
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        Me.ShowEditForm()
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        Me.ShowViewForm()
    End Sub
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Shows or hides the floating search panel without running a search.
        Me.ucWhere2.Visible = Not Me.ucWhere2.Visible
    End Sub
    ''' <summary>
    ''' The embedded search panel applies its condition at once and stays visible. The floating
    ''' panel below hides itself before refilling.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        Me.WhereCondition_ = WhereClasue
        Me.Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        Me.WhereCondition_ = WhereClasue
        Me.ucWhere2.Visible = False

        Me.Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub


    Private Sub ucfPerson_selectedID_Changed() Handles ucfPerson.selectedID_Changed
    End Sub
#End Region
#Region " Form Routines "
    ''' <summary>
    ''' Order matters here. The person finder needs its connection string before Fill_Grid reads
    ''' ReturnId. Saved dates must replace today's date before the first fill, so that the first
    ''' query already uses the restored range. Grid styling runs after the data is bound.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            Fill_Combo()
            Set_ucf_Properties()

            With Me.UcGridToolBar1
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With


            ' An always-true condition, so the first query filters only by the date range and the
            ' person.
            Me.WhereCondition_ = "and (1=1)"


            ' Both ends of the range default to today, which gives a one-day report unless saved
            ' dates replace them.
            Me.UcFarsiDate1.Value = FarsiDate.strFarsiDate()
            Me.UcFarsiDate2.Value = FarsiDate.strFarsiDate()


            Me.LoadSettings_FDateSave()
            Fill_Grid()

            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            Me.ucfPerson.ConnectionString = PublicVariables.CnString

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the panel and shows a status text, and DoEvents lets the label repaint before the
    ''' blocking query. It then remembers the current RowID, queries, rebinds, passes a report copy
    ''' to the toolbar and reselects the row. Finally clears the status and re-enables the panel
    ''' even when the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineStart)
        Try
            'فعال و غیر فعال کردن گرید و پانل بک گراند
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..." : My.Application.DoEvents()

            ' Must run before DataSource is replaced, because after rebinding the current row
            ' belongs to the new data.
            Set_current_RowID()

            Dim C As New SR_DatabaseLayer.Salesroom.Reports
            ' The person, the dates and WhereCondition_ are read at call time, so any change to
            ' them takes effect only on the next fill.
            Me.dt_ = C.PersonInvoicesDetails(Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, CType(ucfPerson.ReturnId, Long), WhereCondition_)
            Me.GridEX1.DataSource = Me.dt_

            Me.SetFastReportDataTable()

            ' Searches the RowID column for the remembered value. When no row was selected before,
            ' the value searched for is -1.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1) ' پیدا کردن رکورد مربوط به قبل بازیابی اطلاعات

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineEnd)
    End Sub
    ''' <summary>
    ''' Starts at -1 so that every early exit leaves "no row selected".
    ''' </summary>
    Private Sub Set_current_RowID()
        Me.current_RowID = -1
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' -1 is passed as the second argument, matching the no-selection value used above.
        Me.current_RowID = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    ''' <summary>
    ''' The query result must contain RowID and every column captioned below. Remove fails on a
    ''' missing column, and Item returns Nothing for one, so setting its Caption throws.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim localDt As DataTable = Me.dt_.Copy
        With localDt.Columns
            ' RowID is taken out only from the copy, so the grid keeps it for reselection and for
            ' opening documents.
            .Remove("RowID")

            .Item("FDate").Caption = "تاریخ"
            .Item("DocNo").Caption = "شماره"
            .Item("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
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
        ' The same captioned table feeds both the report and the chart, so they always show
        ' identical columns.
        Me.UcGridToolBar1.DataTableFastReport = localDt
        Me.UcGridToolBar1.DataTableFastReportParams = Me.ReportParameters()

        Me.UcGridToolBar1.DataTableChart = localDt
    End Sub
    ''' <summary>
    ''' Builds a one-row table of report header values: the date range, plus the code and name
    ''' currently returned by the person finder.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dtParams As New DataTable
        With dtParams
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("AccountCode")
            .Columns.Add("AccountName")

            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Columns.Item("AccountCode").Caption = "کد شخص"
            .Columns.Item("AccountName").Caption = "نام شخص"

            ' Values are matched to the four columns by position, so this order must follow the
            ' Columns.Add order above.
            .Rows.Add(New Object() {Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, Me.ucfPerson.ReturnCode, Me.ucfPerson.ReturnDesc})
        End With

        Return dtParams
    End Function
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    ''' <summary>
    ''' Needs a valid current row. Both document type ids stay 0 unless WhDocH returns a header row.
    ''' For example, if the selected RowID is 57 and Select_By_RowID returns no rows, FrmNewWhDoc
    ''' opens in view mode with RowID 57 and both types 0.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim current_RowID As Long
        Dim current_Fix_WhDocType1_ID As SR_Common.Enums.Fix_WhDocType1
        Dim current_Fix_WhDocType2_ID As SR_Common.Enums.Fix_WhDocType2
        Dim ChildForm As FrmNewWhDoc

        current_RowID = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
        current_Fix_WhDocType1_ID = 0
        current_Fix_WhDocType2_ID = 0

        Dim c As New SR_DatabaseLayer.Salesroom.WhDocH
        Dim dt As DataTable = c.Select_By_RowID(current_RowID)
        If dt.Rows.Count > 0 Then
            current_Fix_WhDocType1_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)
            current_Fix_WhDocType2_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)
        End If


        ChildForm = New FrmNewWhDoc
        With ChildForm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.ViewMode
            .Fix_WhDocType1_ID_ = current_Fix_WhDocType1_ID
            .Fix_WhDocType2_ = current_Fix_WhDocType2_ID
            .RowID_ = current_RowID

            ' An owned form stays above this form and minimizes with it, so ownership is applied
            ' only when the setting asks for it.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()
    End Sub
    ''' <summary>
    ''' Applies alternating row colors from settings first, then the shared grid style from
    ''' ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        With Me
            Try
                .GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
                .GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

                ClsGeneral.SetDatagridviewStyle(.GridEX1)

            Catch ex As Exception
                PublicVariables.LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Runs only when the user setting allows it. Each saved date is applied only when
    ''' FarsiDate.Test_Date returns an empty string for it; otherwise today's date from
    ''' FormLoadEvents stays.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        With Me
            Try
                If (PublicVariables.AppUserSettings_.IsSaveSearchFDate) Then
                    If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_1) = "" Then .UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_1
                    If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_2) = "" Then .UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_2
                End If
            Catch ex As Exception
                PublicVariables.LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Writes and persists both dates only when the user setting is on, which matches the condition
    ''' LoadSettings_FDateSave checks on the next load.
    ''' </summary>
    Private Sub SaveSettings()
        With Me
            Try
                If (PublicVariables.AppUserSettings_.IsSaveSearchFDate) Then
                    Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_1 = .UcFarsiDate1.Value
                    Settings_FDateSave.Default.FrmReportPersonInvoicesDetails_2 = .UcFarsiDate2.Value
                    Settings_FDateSave.Default.Save()
                End If
            Catch ex As Exception
                PublicVariables.LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
            End Try
        End With
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The product skin is applied right after InitializeComponent, so the toolbar is styled before
    ''' Load runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.LoadProductSettings()

        'Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Both listed product values call Set_ActiveSkin in the same way. Any other product value
    ''' leaves the toolbar's skin untouched.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomFree
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesroomOrginal
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
