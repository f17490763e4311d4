' Shows a read-only grid of received cheques from ChequeRecH.Select_Mature, filtered by the
' ChequeRecAlarmDays setting and an extra SQL condition. The constructor skins the toolbar, and
' Load runs FormLoadEvents, which sets a pass-through condition, fills the grid, then initialises
' the two search controls, the toolbar, the grid style and user access. Either search control
' replaces WhereCondition_ and calls Fill_Grid, which keeps the user on the same record across
' reloads. The View button or F3 opens the selected cheque in FrmNewChequeRecH. Handlers catch
' their own errors, store Err.Description in LastErrorDesc_ and write an ErrorLog entry.
Imports AmirLibrary
Imports AmirLibrary.AmirValidation.Validating
Imports SR_Common
Imports System.ServiceModel
Public Class FrmAlarmCheckRec
    ''' <summary>
    ''' Prefix for log entries; each routine appends its own name so error and trace logs show where
    ''' they came from.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmAlarmCheckRec\"

    ''' <summary>
    ''' RowID of the row that was current before a reload, or -1 for none; Set_current_RowID writes
    ''' it and Fill_Grid uses it to select that row again.
    ''' </summary>
    Private current_RowID As Long = -1
    Private dt_ As New DataTable
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' SQL fragment passed to Select_Mature. The default "and (1=1)" suggests conditions are
    ''' expected to begin with "and".
    ''' </summary>
    Private WhereCondition_ As String


    ''' <summary>
    ''' Read only in FormLoadEvents, so it has to be set before the form is shown.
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
    ''' Setting this does not reload the grid. FormLoadEvents overwrites it with "and (1=1)", so a
    ''' value set before the form loads is lost.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Call Me.SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Me.FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the pop-up search panel first and closes the form only when that panel is
    ''' hidden. Insert, F2 and F3 work only while the matching toolbar button is visible, so hiding
    ''' a button also turns off its key.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then Call UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The RowCount check keeps Home and End from moving within an empty grid.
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

    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#Region "ToolBar(UcGridToolBar1)"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click

    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click

    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click

    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub

    ''' <summary>
    ''' Shows or hides the pop-up search panel; its Search and Close events hide it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "ucWhere1"
    ''' <summary>
    ''' ucWhere1 stays on screen, so it only replaces the condition and reloads.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub
#End Region

#Region "ucWhere2"
    ''' <summary>
    ''' Hides the panel before the reload so the results are not covered.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        Me.ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub
#End Region

#Region "Sub Form Initialize ( FormLoadEvents )"
    Private Sub FormLoadEvents()

        Try
            Call Me.Fill_Combo()
            Me.Text = "لیست چکهای دریافتی وصول نشده که به سررسید آنها " + SR_Common.PublicVariables.AppSettings_.ChequeRecAlarmDays.ToString + " روز مانده است"
            If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized

            With UcGridToolBar1
                .UniqName = Me.Name + SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' Always-true condition gives the query a valid tail and returns every maturing cheque
            ' until the user searches.
            WhereCondition_ = "and (1=1)"
            Call Me.Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            Call Me.ucWhere1.UserControl_Load()
            Call Me.ucWhere2.UserControl_Load()
            Call UcGridToolBar1.UserControl_Load()

            Call Me.LoadSettings()
            Call Me.SetUserAccess()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub
#End Region

#Region "Grid & Fill Grid"
    Public Sub Fill_Grid()

        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.Enter)

        Try

            ' Disabling the panel blocks input during the query, and DoEvents lets the status
            ' label paint before the blocking database call. The Finally block restores both even
            ' when the call fails.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Must run before DataSource is replaced, because rebinding loses the grid's current
            ' row.
            Call Me.Set_current_RowID()

            Dim objBank As New SR_DatabaseLayer.Salesroom.ChequeRecH

            ' Each reload builds a new DataTable from the day threshold and the current condition.
            ' Nothing is kept from the previous result.
            dt_ = objBank.Select_Mature(SR_Common.PublicVariables.AppSettings_.ChequeRecAlarmDays, WhereCondition_)

            GridEX1.DataSource = dt_
            Call Me.SetFastReportDataTable()

            ' Looks up the remembered RowID in the new rows and moves to it, so a reload or search
            ' keeps the same cheque selected when it is still listed.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Fill_Grid()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.Exit)

    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' -1 is passed to GetNumericValue as the fallback, which matches the "no selection" value.
        current_RowID = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
    End Sub

#End Region

#Region "Combo & Fill Combo"

    Private Sub Fill_Combo()
    End Sub

#End Region

#Region "Show View Form(ShowViewForm)"
    ''' <summary>
    ''' Returns without action when the grid is empty, has no current row, or the current row has a
    ''' negative index. Otherwise it opens a non-modal FrmNewChequeRecH in View mode for that RowID,
    ''' with this form as its caller.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID_ As Long = GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        With New FrmNewChequeRecH
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = RowID_
            .Show()
        End With
    End Sub
#End Region

#Region "(LoadSettings & SaveSettings)"
    ''' <summary>
    ''' Alternating row colours come from My.Settings, and then the shared ClsGeneral grid style is
    ''' applied on top.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "(Set || Reset UserAccess)"
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it uses UcGridToolBar1, which
    ''' must already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Call Me.LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only DokanSpPlus and Fendebex skin the toolbar; every other product keeps its default look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.DokanSpPlus
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Fendebex
                    UcGridToolBar1.Set_ActiveSkin()

                Case Else

            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
