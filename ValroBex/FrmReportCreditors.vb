''' <summary>
''' Shows a searchable grid of creditors (person code, name, remaining credit, phone, mobile,
''' address) and opens a read-only person form for the chosen row. On load the form sets up the
''' toolbar, then binds the grid under an always-false filter so it starts empty. Real rows come
''' only when a search control passes its clause into WhereCondition_ and Fill_Grid reruns the
''' Reports.Creditors query. Each reload also sends a copy of the data, without RowID, to the
''' toolbar for its report and chart. Exceptions in most routines are caught, and Err.Description is
''' stored in LastErrorDesc_ and written to the error log under ClassFullName_.
''' </summary>
Public Class FrmReportCreditors
#Region "Constructor"
    Sub New()
        InitializeComponent()  'Initializes Designer

        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Both listed product editions apply the toolbar's active skin. Any other product value leaves
    ''' the toolbar as the designer built it.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case (SR_Common.PublicVariables.ProductName_)
                Case SR_Common.Enums.ProductName.MyneShop
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.MyneShop_Free
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
#End Region

#Region "Form Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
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
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape works in two steps: while the pop-up search panel is open it only hides that
            ' panel, and a second Escape closes the form.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Is = Keys.Insert
                    ' The shortcut keys fire a toolbar action only while its button is visible, so
                    ' the keyboard cannot reach an action the toolbar hides.
                    If Me.UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If

                Case Is = Keys.F2
                    If Me.UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If

                Case Is = Keys.F3
                    If Me.UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "GridEX Events"
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' Moving is guarded so Home and End do nothing on an empty grid.
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region "Toolbar Events"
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
        ' Toggles the pop-up search panel, while ucWhere1 stays in place on the form.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "Search Control Events"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The pop-up panel hides itself once its search is applied. A search from ucWhere1 leaves
        ' everything visible.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "Normal Functions"
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            Select Case My.Settings.AppFormsViewMode
                Case Is = SR_Common.Enums.FormViewMode.Maximized
                    ' The window is maximized only when both the user setting and IsShowMaximized_
                    ' ask for it. If the setting says Maximized but the flag is False, the
                    ' designer's window state is kept.
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Is = SR_Common.Enums.FormViewMode.Normal
                    Me.WindowState = FormWindowState.Normal
            End Select

            With Me.UcGridToolBar1
                ' The toolbar key includes the current user's RowID, so toolbar state is kept per
                ' form and per user. The toolbar is set up before Fill_Grid because Fill_Grid
                ' hands its tables to the toolbar.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Any value set through WhereCondition before load is replaced here. The always-false
            ' clause makes the first query return no creditors until a search supplies a real
            ' clause.
            WhereCondition_ = "and (1=0)"
            Fill_Grid()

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
    ''' <summary>
    ''' Each reload remembers the selected RowID, rebinds the grid to a fresh query, refreshes the
    ''' report copy, then finds that RowID again so the selection survives the refresh.
    ''' </summary>
    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Start)

        Try
            ' The panel is disabled and DoEvents runs so the status text is painted before the
            ' query blocks the UI thread. The Finally block always clears the text, re-enables the
            ' panel and focuses ucWhere1, even when the query fails.
            PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Set_current_RowID()

            Dim rep_ As New SR_DatabaseLayer.Salesroom.Reports()
            dt_ = rep_.Creditors(WhereCondition_)

            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' When no row was selected, current_RowID is -1, and that value is what the search
            ' looks for in the new data.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try

        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.End_)
    End Sub
    Private Sub Set_current_RowID()
        ' -1 is the fallback value for both an empty selection and a non-numeric RowID cell.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Return
        If IsNothing(GridEX1.CurrentRow) Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()

        ' The table is copied so that removing RowID for the report leaves the grid's bound table
        ' unchanged. If any named column is missing, an exception is thrown here and Fill_Grid's
        ' handler logs it.
        Dim fastrepDT As DataTable = dt_.Copy

        With fastrepDT.Columns
            .Remove("RowID")
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("Remainder").Caption = "مانده بستانکاری"
            .Item("PhoneNumber").Caption = "تلفن"
            .Item("MobileNumber").Caption = "موبایل"
            .Item("Adress").Caption = "آدرس"
        End With

        UcGridToolBar1.DataTableFastReport = fastrepDT
        ' The report and the chart receive the same copied table.
        UcGridToolBar1.DataTableChart = fastrepDT
    End Sub
    Private Sub ShowViewForm()
        ' The guards skip opening the form when the grid is empty, when no row is current, or when
        ' the current row has a negative index.
        If GridEX1.RowCount = 0 Then Return
        If IsNothing(GridEX1.CurrentRow) Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        Dim frm As New FrmNewPerson
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            ' A RowID cell that is not numeric reaches the person form as -1.
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            If My.Settings.IsFormOwnerActive Then .Owner = Me

            ' The person form opens without blocking (Show, not a dialog). Its owner is this form
            ' only when the IsFormOwnerActive setting is on.
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub Fill_Combo()

    End Sub

#End Region

#Region "Save & Load Settings"
    Private Sub LoadSettings()
        Try
            ' Alternating-row colours come from user settings, and ClsGeneral then applies the
            ' shared grid style.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "User Acces & Permissions"
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Propeties"
    Public Property IsShowMaximized() As Boolean
        Get
            ' This flag is read only once, during Load, so it must be set before the form is shown
            ' to have any effect.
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
            ' Setting the filter does not reload the grid; Fill_Grid must be called afterwards.
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region "Private Members"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportCreditors\"
    ''' <summary>
    ''' Holds the RowID that Fill_Grid selects again after each reload; -1 means no row.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' This is the table bound to GridEX1. The report and chart get copies of it, never this table
    ''' itself.
    ''' </summary>
    Private dt_ As New DataTable
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String
#End Region

End Class
