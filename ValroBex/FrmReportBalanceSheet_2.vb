' Shows a balance-sheet report in a grid that reloads from the database layer whenever a search
' supplies a new filter clause. On load, the form sets up the toolbar, fills the grid with a
' filter that matches nothing, and then initialises the two filter controls and the toolbar. Each
' search stores its clause in WhereCondition_ and calls Fill_Grid. Fill_Grid remembers the
' selected RowID, binds the new DataTable, passes a relabelled copy to the toolbar for printing
' and charting, and then reselects the remembered row. Most routines catch their own errors and
' log them under ClassFullName_ plus the routine name.
Imports DevComponents.DotNetBar.Controls
Imports SR_DatabaseLayer
Imports SR_Common
Imports System.Windows.Forms


Public Class FrmReportBalanceSheet_2
    ''' <summary>
    ''' Prefix for every error-log and trace-log routine name, so log entries show which form raised
    ''' them.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportBalanceSheet_2\"

#Region "Form Members ... "

    ''' <summary>
    ''' RowID of the row that was selected before the last reload, or -1 when no row was selected or
    ''' the value was not numeric.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result bound to GridEX1; the toolbar receives a copy of it, never this table itself.
    ''' </summary>
    Private dt_ As New DataTable
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Passed unchanged to BalanceSheet_2 on every Fill_Grid; only the search handlers and
    ''' FormLoadEvents assign it.
    ''' </summary>
    Private WhereCondition_ As String

#End Region

#Region "Public Properties ..."

    Public Property IsShowMaximized() As Boolean
        Get
            Return Me.IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            Me.IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not reload the grid; Fill_Grid must be called afterwards for the new
    ''' clause to take effect.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return Me.WhereCondition_
        End Get
        Set(ByVal value As String)
            Me.WhereCondition_ = value
        End Set
    End Property

#End Region

#Region "Form Events ... "

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", _
                Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Escape first hides the pop-up filter ucWhere2 if it is showing; the form closes only
            ' when that filter is already hidden.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    ' Each shortcut runs only while its toolbar button is visible, so hiding a
                    ' button also disables its key.
                    If UcGridToolBar1.btnNew_Visible Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then Call UcGridToolBar1_View_Click()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
            Err.Description)
        End Try
    End Sub

#End Region

#Region "Grid Events ... "

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown

        Select Case e.KeyCode


            Case Keys.Home
                ' The guard avoids moving on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select

    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Call UcGridToolBar1_Edit_Click()
    End Sub


    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "UcGridToolBar1 Events ... "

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
        ' Toggles the pop-up filter; its own search or close handler hides it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' ucWhere1 stays on screen after a search, whereas ucWhere2 is hidden before reloading.
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub


    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region "Form Procedure ... "

    Private Sub FormLoadEvents()
        Try

            Fill_Combo()
            ' Maximised needs both the application setting and IsShowMaximized_; the Normal
            ' setting ignores the property.
            If My.Settings.AppFormsViewMode = ApplicationFormsViewMode.Maximized Then
                If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
            ElseIf My.Settings.AppFormsViewMode = ApplicationFormsViewMode.Normal Then
                Me.WindowState = FormWindowState.Normal
            End If

            With UcGridToolBar1
                ' Appending the current user's RowID makes the toolbar name user-specific, e.g.
                ' user 7 gives FrmReportBalanceSheet_27, while UniqNameReport stays the same for
                ' every user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' The condition 1=0 is never true, so the first load brings back no rows until the
            ' user runs a search.
            WhereCondition_ = "and (1=0)"
            Fill_Grid()
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub FormLoadEvents()", _
                Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()

        Dim RutineName As String = _
        ClassFullName_ & "Sub Fill_Grid"

        TraceLog.WriteLog(RutineName, TraceLog.RutineLocation.Start)

        Try
            ' The panel is disabled and DoEvents lets the status label paint before the blocking
            ' database call; the Finally block re-enables the panel and clears the label even on
            ' failure.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current row must be read before DataSource is replaced, because rebinding
            ' discards the grid's selection.
            Call Set_current_RowID()

            Dim Rp As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = Rp.BalanceSheet_2(WhereCondition_)


            GridEX1.DataSource = dt_


            Call SetFastReportDataTable()

            ' Reselects the row whose RowID equals the remembered value; when that is -1 or the
            ' row is gone, no row is selected by this call.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ' Focus returns to the inline filter after every reload, successful or not.
            ucWhere1.Focus()
        End Try

        TraceLog.WriteLog(RutineName, TraceLog.RutineLocation.Finish)
    End Sub


    Private Sub Set_current_RowID()
        current_RowID = -1
        ' Any of these exits leaves current_RowID at -1, so no row is reselected after the reload.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A value that GetNumericValue cannot turn into a number falls back to its -1 argument.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
        Dim dt As DataTable
        ' Working on a copy lets RowID be removed and captions changed without altering the table
        ' bound to GridEX1.
        dt = dt_.Copy

        With dt.Columns
            ' Remove throws if RowID is absent, and a missing column below makes Item return
            ' Nothing; either exception ends up in Fill_Grid's catch.
            .Remove("RowID")
            ' Captions are the Persian labels for general account name, debit balance and credit
            ' balance, which the toolbar's report and chart can show.
            .Item("Fix_Acc1_ID_N").Caption = "نام حساب کل"

            .Item("BedPrice").Caption = "مانده بدهکار"
            .Item("BesPrice").Caption = "مانده بستانکار"

        End With

        ' The report and the chart share one table instance.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable()
        Return dt
    End Function


    Private Sub ShowViewForm()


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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent because it uses UcGridToolBar1, which the designer
        ' creates.
        LoadProductSettings()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub LoadProductSettings()
        Try
            ' Both listed products apply the same skin; any other product leaves the toolbar's
            ' skin unchanged.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.plusManager
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
