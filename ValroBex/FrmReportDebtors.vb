' Shows a debtors report in a grid and opens a read-only person form for the selected row.
' Fill_Grid fetches a DataTable from the data layer's Debtors query, filtered by WhereCondition_,
' and binds it to GridEX1. It also passes a captioned copy of that table to the toolbar for
' reports and charts. On load the form runs one query whose condition is never true, so the grid
' starts with columns but no rows. Either search control then sets the condition and reloads the
' grid. Before each reload the selected RowID is remembered, and after the reload the grid tries
' to select that row again.
Option Strict On
Option Explicit On

Imports SR_Common

Public Class FrmReportDebtors

#Region " Constants Variables"
    Const ClassFullName_ As String = "ValroBex\Public Class FrmReportDebtors\"

    ''' <summary>
    ''' Holds the RowID of the row that was selected before a reload, or -1 when no usable row was
    ''' selected.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Holds the latest query result, replaced on each Fill_Grid; the grid is bound to this table
    ''' and the report copy is taken from it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; other view modes ignore it.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Passed unchanged to the Debtors query by Fill_Grid.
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

    ''' <summary>
    ''' Setting this does not refresh the grid, and FormLoadEvents overwrites it during load.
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

#Region " Handles "

    ''' <summary>
    ''' Errors while saving are logged and swallowed, so closing the form always goes ahead.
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

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                ' The first Escape only hides the search pop-up if it is open; the form closes on
                ' the next Escape.
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                ' Each shortcut works only while its toolbar button is visible, so hiding a button
                ' also disables its key.
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' Checking RowCount first keeps MoveFirst and MoveLast from running on an empty
                ' grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()

            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-clicking a row has the same effect as pressing View or F3.
        UcGridToolBar1_View_Click()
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
        ' Toggles the pop-up search panel; ucWhere1 stays on the form all the time.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        ' Unlike ucWhere1, this search panel hides itself before the grid reloads.
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The order matters: the toolbar's names, connection and owner are set before its
    ''' UserControl_Load runs, and settings are applied last, after the grid is already bound.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            ' Mode 0 maximizes only when IsShowMaximized is set, mode 1 forces a normal window,
            ' and any other value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select


            With UcGridToolBar1
                ' Adding the current user's RowID gives each user a separate toolbar key, while
                ' the report key is shared by all users of the form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With


            ' A condition that is never true binds the query's column layout to the grid without
            ' returning any rows.
            WhereCondition_ = "and (1=0)"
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

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.First)
        Try
            ' The panel is disabled and DoEvents lets the status text paint before the blocking
            ' query runs; the Finally block re-enables the panel even when the query fails.
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' This must run before DataSource is replaced, because it reads the current row of the
            ' old data.
            Set_current_RowID()
            Dim m_Dal As New SR_DatabaseLayer.Salesroom.Reports

            dt_ = m_Dal.Debtors(WhereCondition_)
            GridEX1.DataSource = dt_
            ' If the result lacks any column that SetFastReportDataTable names, the error is
            ' logged, but the grid stays bound to the new data.
            SetFastReportDataTable()

            ' Selects the row whose RowID equals the remembered value. For example, if RowID 42
            ' was selected and still exists after the reload, that row becomes current again.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Last)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' An empty or non-numeric RowID cell falls back to -1.
        current_RowID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
    End Sub

    Private Sub SetFastReportDataTable()
        ' The copy lets RowID be removed and captions be set without changing the table bound to
        ' the grid; the report and the chart share this one copy.
        Dim m_tbl As DataTable = dt_.Copy()
        With m_tbl.Columns
            .Remove("RowID")
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Item("Remainder").Caption = "مانده بدهکاری"
            .Item("PhoneNumber").Caption = "تلفن"
            .Item("MobileNumber").Caption = "موبایل"
            .Item("Adress").Caption = "آدرس"
        End With
        UcGridToolBar1.DataTableFastReport = m_tbl
        UcGridToolBar1.DataTableChart = m_tbl
    End Sub

    Private Sub ShowViewForm()
        ' Does nothing when there is no data row to view.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim Obj_ As New FrmNewPerson
        With Obj_
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.ViewMode
            ' The selected row's RowID is passed to the person form, which opens in view mode.
            .RowID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            ' Show is modeless, so several view forms can be open at once; the owner is set only
            ' when the IsFormOwnerActive setting is on.
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub Fill_Combo()
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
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

#Region " Constructors "


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Runs from the constructor after InitializeComponent, so the toolbar already exists. Retail
    ''' and Salesroom apply the active skin, and every other product keeps the default look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Accounting

                Case SR_Common.Enums.ProductName.Retail
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Salesroom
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
