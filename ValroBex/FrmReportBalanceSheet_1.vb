' Shows a balance-sheet report for the date range in UcFarsiDate1 and UcFarsiDate2, filtered by a
' condition string that either search control can supply. On load the form sets up the grid
' toolbar, sets a condition that matches no rows and restores saved dates if the user allows it,
' then calls Fill_Grid. Fill_Grid fetches a DataTable from the reports layer, binds it to GridEX1,
' hands captioned copies to the toolbar for reports and charts, and reselects the row that was
' current before the refresh. The dates are saved when the form closes. Most handlers catch their
' own exceptions and log them rather than passing them on.
Imports SR_Common
Public Class FrmReportBalanceSheet_1
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportBalanceSheet_1\"
    ''' <summary>
    ''' RowID of the row that was selected before the last refresh, with -1 meaning none;
    ''' Set_current_RowID writes it and Fill_Grid reads it.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Holds the latest query result and is also the grid's data source, so any change made to it
    ''' shows in the grid.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only by FormLoadEvents, and only when the app view mode is Maximized; setting it to
    ''' False keeps the window state from the designer.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this before the form loads has no effect, because FormLoadEvents overwrites the
    ''' field; after load, the new value is used by the next Fill_Grid.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#Region "Form Events"
    ''' <summary>
    ''' Saves the date range on close; a failure is logged and does not stop the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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
    ''' The first Escape hides an open ucWhere2 and only a second Escape closes the form. Insert, F2
    ''' and F3 act only while the matching toolbar button is visible, so hiding a button also turns
    ''' off its shortcut.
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
                    If UcGridToolBar1.btnNew_Visible = True Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then Call UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount check keeps MoveFirst and MoveLast from running on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-clicking a row goes to the same handler as F2 and the toolbar Edit button.
        Call UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region
#Region "Tool bar events"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        Call ShowViewForm()
    End Sub
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the second search panel, which Escape, its own Close button or a search will
        ' hide again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        TraceLog.WriteLog(ClassFullName_ & "Sub ucWhere1_Search_Click", TraceLog.RutineLocation.Start)
        ' Unlike ucWhere2, this search control stays visible after a search and only stores the
        ' clause and refills the grid.
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub ucWhere1_Search_Click", TraceLog.RutineLocation.Finish)
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#Region "Form Load Methods"
    ''' <summary>
    ''' Order matters here: the toolbar gets its names, connection and owner before its
    ''' UserControl_Load runs, and saved dates replace today's date before the first Fill_Grid so
    ''' the first query uses the restored range. Grid styling comes after the fill. An exception
    ''' skips every remaining step.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case Enums.ShowMode.Maximized : If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case Enums.ShowMode.Normal : Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' Adding the current user's RowID to the form name keeps the toolbar's stored
                ' state separate for each user, while UniqNameReport is shared by all users of
                ' this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' Because 1=0 is never true, the first fill returns no rows until a search control
            ' supplies a real condition.
            WhereCondition_ = "and (1=0)"
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            Call LoadSettings_FDateSave()
            Call Fill_Grid()
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            Call SetUserAccess()
            Call LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status text is painted before the blocking
    ''' query. The Finally block re-enables the panel and moves focus to ucWhere1 even when the
    ''' query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' Must run before DataSource is replaced, because rebinding drops the grid's current
            ' row.
            Call Set_current_RowID()
            Dim Rpt As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = Rpt.BalanceSheet_1(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            GridEX1.DataSource = dt_
            Call SetFastReportDataTable()
            ' Moves the selection back to the row with the saved RowID, so a refresh keeps the
            ' user's place when that row is still in the result.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub
    Private Sub Set_current_RowID()
        TraceLog.WriteLog(ClassFullName_ & "Sub Set_current_RowID", TraceLog.RutineLocation.Start)
        Try
            ' Reset first, so an early exit or an exception leaves -1, meaning no row to reselect.
            current_RowID = -1
            If GridEX1.RowCount < 0 Then Exit Sub
            If IsNothing(GridEX1.CurrentRow) Then Exit Sub
            If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
            ' -1D is passed as the fallback for a non-numeric cell, and the result is converted to
            ' Long to match current_RowID.
            current_RowID = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_current_RowID()", Err.Description)
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Set_current_RowID", TraceLog.RutineLocation.Finish)
    End Sub
    ''' <summary>
    ''' Unlike the other methods, this one also shows the last error to the user, so a missing
    ''' column or caption failure is visible instead of only logged.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        TraceLog.WriteLog(ClassFullName_ & "Sub SetFastReportDataTable", TraceLog.RutineLocation.Start)
        Try
            With dt_
                With .Columns
                    ' dt_ is the same table the grid was just bound to, so changing captions also
                    ' changes the grid's source. RowID is removed only from a copy used by the
                    ' toolbar. Remove throws if RowID is missing, and the toolbar tables are then
                    ' left unset.
                    .Item("Fix_Acc1_ID_N").Caption = "نام حساب کل"
                    .Item("BedPrice").Caption = "گردش بدهکار"
                    .Item("BesPrice").Caption = "گردش بستانکار"
                End With
                ' The copy is taken after the captions are set, so the report and chart tables
                ' carry the same headings as the grid.
                Dim dtReport As DataTable = dt_.Copy()
                dtReport.Columns.Remove("RowID")
                UcGridToolBar1.DataTableFastReport = dtReport
                ' The parameters are rebuilt from the current date controls on every fill, so the
                ' report header matches the range that was queried.
                UcGridToolBar1.DataTableFastReportParams = Me.ReportParameters()
                UcGridToolBar1.DataTableChart = dtReport
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SetFastReportDataTable()", Err.Description)
            Call ClsGeneral.MsgLastError()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub SetFastReportDataTable", TraceLog.RutineLocation.Finish)
    End Sub
    ''' <summary>
    ''' Builds a one-row table with the from date and the to date as captioned columns. The local
    ''' dt_ hides the field of the same name, so the grid's table is left untouched.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        TraceLog.WriteLog(ClassFullName_ & "Function ReportParameters", TraceLog.RutineLocation.Start)
        Dim dt_ As New DataTable
        Try
            With dt_
                .Columns.Add("FDate_1")
                .Columns.Add("FDate_2")
                .Columns("FDate_1").Caption = "از تاریخ"
                .Columns("FDate_2").Caption = "تا تاریخ"
                .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value)
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Function ReportParameters()", Err.Description)
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Function ReportParameters", TraceLog.RutineLocation.Finish)
        Return dt_
    End Function
    Private Sub ShowViewForm()
    End Sub
    Private Sub Fill_Combo()
    End Sub
    ''' <summary>
    ''' Applies the app's alternating-row settings first and then the shared grid style helper.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            Call ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' A saved date replaces today's value only when Test_Date returns an empty string for it;
    ''' otherwise the date set in FormLoadEvents stays. Each date is checked on its own, so one can
    ''' be restored while the other is not.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportBalanceSheet_1_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportBalanceSheet_1_1
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportBalanceSheet_1_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportBalanceSheet_1_2
                End If
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Both dates are written together and saved only while the user setting is on, which
            ' matches the check in LoadSettings_FDateSave.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportBalanceSheet_1_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportBalanceSheet_1_2 = UcFarsiDate2.Value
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
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which only exists once
        ' the designer code has created it.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the same skin; any other product value leaves the
            ' toolbar's skin unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Amir
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesRoom
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
