' Shows a profit report for a chosen date range in a grid and passes the same data to a grid
' toolbar for printing and charting. On load, FormLoadEvents sets the window state and seeds both
' date pickers with today's date. It may then replace them with dates saved from the last session,
' run the query, initialize the toolbar and style the grid. Fill_Grid serves both the initial load
' and the search button. Closing the form writes the dates back when the user's save-dates setting
' is on, and each step logs and swallows its own errors.
Imports System.Data.SqlClient
Imports SR_Common
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary
Imports DevComponents.DotNetBar

Public Class FrmReportProfit

    ''' <summary>
    ''' Prefix for every log entry, so the error and trace logs identify this form and the routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportProfit\"
    ''' <summary>
    ''' Holds the latest query result, which is bound directly to the grid and copied for the
    ''' report; Fill_Grid replaces it on each run.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only in FormLoadEvents, so it must be set before the form loads to affect the window
    ''' state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

#Region " Form Properties "

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

#End Region

#Region " Form Load / UnLoad / Closing / Closed "

    ''' <summary>
    ''' Saves the chosen dates on close; a failure here is logged and does not stop the form from
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only Escape has an action; the other listed keys match but do nothing.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
                Case Keys.Insert
                Case Keys.F2
                Case Keys.F3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Home and End jump to the first or last row; the RowCount check avoids moving in an empty
    ''' grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Fill_Grid()
    End Sub

#End Region

#Region " Private Sub & Functions "

    Private Sub FormLoadEvents()
        Try

            ' Default mode maximizes only when IsShowMaximized_ is set, small-size mode forces
            ' Normal, and any other value leaves the window state unchanged.
            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormsViewMode.Default_ViewMode
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case SR_Common.Enums.FormsViewMode.SmallSize_ViewMode
                    Me.WindowState = FormWindowState.Normal
            End Select


            Fill_Combo()

            Set_ucf_Properties()

            ' UniqName includes the current user's row ID, so the toolbar's stored state is kept
            ' per user while the report name is shared.
            With UcGridToolBar1
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Both dates start as today, so the first query covers a single day unless saved dates
            ' replace them.
            Me.UcFarsiDate1.Value = FarsiDate.strFarsiDate
            Me.UcFarsiDate2.Value = FarsiDate.strFarsiDate

            ' Must run before Fill_Grid so that the first query uses the restored dates.
            LoadSettings_FDateSave()

            Fill_Grid()

            ' Called after Fill_Grid, so the toolbar initializes with its report and chart tables
            ' already assigned.
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
    End Sub

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.BeginRutine)
        Try

            ' The panel is disabled and DoEvents lets the status text repaint before the blocking
            ' query; Finally re-enables the panel even if the query throws.
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Dim sdo As New Reports()

            ' If Profit throws, dt_ and the grid keep their previous data and the report tables
            ' are not refreshed.
            dt_ = sdo.Profit(UcFarsiDate1.Value, UcFarsiDate2.Value)

            GridEX1.DataSource = dt_

            SetFastReportDataTable()


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            btnSearch.Focus()
        End Try
        ' The end trace comes after the Finally block, so it is written even when the query
        ' failed.
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.EndRutine)
    End Sub

    Private Sub SetFastReportDataTable()

        ' Captions are set on a copy so the grid's bound table is left unchanged. The result must
        ' contain RowDesc and Price columns, or this throws and Fill_Grid logs it.
        Dim dt As DataTable = dt_.Copy

        With dt.Columns
            .Item("RowDesc").Caption = "شرح"
            .Item("Price").Caption = "مبلغ"
        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        ' The same captioned copy feeds both the printed report and the chart.
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Builds a one-row parameter table with the from and to dates; on first load both columns hold
    ''' today's date.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"
            .Rows.Add(New Object() {UcFarsiDate1.Value, UcFarsiDate2.Value})
        End With
        Return dt

    End Function

    Private Sub Fill_Combo()
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If AppUserSettings_.IsSaveSearchFDate Then

                ' An empty result from Test_Date counts as a valid date. Only then does the stored
                ' value replace today's date, so a bad or blank stored value keeps the default.
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportProfit_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportProfit_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportProfit_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportProfit_2
                End If
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Saves only under the same setting that LoadSettings_FDateSave checks, so dates are
            ' restored only for users who opted to keep them.
            If AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportProfit_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportProfit_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region " Constructor & LoadProductSettings "

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it uses the toolbar control
    ''' created there.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the active skin; any other product value leaves the
            ' toolbar skin unchanged.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Accounting
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Salesroom
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region
End Class
