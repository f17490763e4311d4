' Shows accounting document headers in a master grid, filtered by two Farsi date boxes and a
' where-clause fragment, and shows the detail lines of the selected header in a second grid. On
' load, FormLoadEvents sets the window state, configures the toolbar, restores saved dates and
' runs the first Fill_Grid. Fill_Grid reloads dt_ from DocH, tries to reselect the previously
' current RowID, and hands a trimmed copy to the toolbar for reports and charts. Each current-cell
' change calls Fill_Grid_2, which reloads the detail grid from DocD. The date range is saved on
' close and restored on load when the user setting IsSaveSearchFDate is on.
Imports SR_Common

Public Class FrmReportDoc

    ''' <summary>
    ''' Prefix for the routine names written to ErrorLog and TraceLog, so each entry shows which
    ''' form and routine it came from.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportDoc\"

    ''' <summary>
    ''' RowID of the row that was current before a reload; -1 means no row. Fill_Grid uses it to
    ''' find that row again after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest header query result; it is bound to GridEX1 and is the source of the copy sent to the
    ''' toolbar's report and chart.
    ''' </summary>
    Private dt_ As DataTable = New DataTable()
    ''' <summary>
    ''' Read only when My.Settings.AppFormsViewMode is 0; the other modes ignore it.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Passed as the third argument to DocH.Select_All. Either where control's search replaces it
    ''' completely.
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

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Persists the current date range so the next open can restore it.
            SaveSettings()
        Catch ex As Exception
            ' As in every handler here, the error is recorded in LastErrorDesc_ and the log and is
            ' not rethrown, so the form stays open.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating search panel and closes the form only when that
            ' panel is already hidden. Insert, F2 and F3 act only while the matching toolbar
            ' button is visible.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        ' Fires on every cell change, including moves between columns of the same row, so the
        ' detail query reruns each time.
        Fill_Grid_2()
    End Sub
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home

                ' The RowCount check keeps Home and End from moving on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()


            Case Keys.End

                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Goes to the edit handler without checking btnEdit_Visible, unlike the F2 key.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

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
        ' Toggles the floating search panel; its Search and Close events hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The docked where control keeps its visibility after a search, while ucWhere2 below is
        ' hidden once its search is applied.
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

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        Try
            ' The button is disabled while each row index is added to the selection. Errors are
            ' swallowed, and Finally re-enables the button even if adding fails.
            btnSelectAll.Enabled = False

            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try

    End Sub
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub

    Private Sub FormLoadEvents()
        Try

            ' Order matters: dates are set to today, then overridden by saved values, before the
            ' first Fill_Grid, so the first query uses the restored range. The user controls,
            ' access rules and grid styles are set up after that fill.
            Fill_Combo()

            ' Mode 0 maximizes only if IsShowMaximized_ is set, mode 1 forces Normal, and mode 2
            ' keeps the state set in the designer.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
                Case 2

            End Select

            Set_ucf_Properties()

            With UcGridToolBar1
                ' The toolbar key combines the form name with the user's RowID, so it differs per
                ' user. The report key uses only the form name.
                .UniqName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With


            ' Seeds the filter with a fragment whose test 1=0 is false for every row. This stays
            ' in place until a where control supplies a clause.
            WhereCondition_ = "and (1=0)"
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            LoadSettings_FDateSave()

            Fill_Grid()

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
    End Sub


    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.Open)

        Try
            ' The panel is disabled and DoEvents runs so the status label is painted before the
            ' blocking query.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' The current RowID must be captured before DataSource is replaced, because rebinding
            ' discards the grid's current row.
            Set_current_RowID()
            Dim oDal As New SR_DatabaseLayer.Accounting.DocH

            dt_ = oDal.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' Reselects the row whose RowID equals the value saved before the reload.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ' Finally clears the status, re-enables the panel and focuses ucWhere1 even when the
            ' query failed.
            ucWhere1.Focus()
        End Try

        TraceLog.WriteLog(ClassFullName_ + "Sub Fill_Grid", TraceLog.RutineLocation.Close)
    End Sub
    Private Sub Set_current_RowID()
        ' Resets to -1 first, so any early exit leaves "no row". -1 is also passed as the fallback
        ' argument when reading the RowID cell.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub

        If IsNothing(GridEX1.CurrentRow) Then Exit Sub

        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns and changing captions does not alter dt_, which
        ' is still bound to GridEX1. Every named column must exist. A missing one makes Remove or
        ' Item(...).Caption throw, and the error is caught and logged in Fill_Grid.
        Dim dt As DataTable = dt_.Copy()
        With dt.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Remove("Fix_DocHType_ID")
            .Remove("FinancialYear_ID")
            .Remove("RelateRowID")
            .Item("FDate").Caption = "تاریخ سند"
            .Item("MDate").Caption = "تاریخ میلادی"
            .Item("Fix_DocHType_ID_N").Caption = "نوع سند"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("UniqueIdentifierValue")

        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        ' The same trimmed table feeds both the report and the chart.
        UcGridToolBar1.DataTableChart = dt
    End Sub
    Private Function ReportParameters() As DataTable
        ' One-row table holding the from and to dates, given to the report as its parameters.
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"

            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value)
        End With

        Return dt
    End Function
    Public Sub Fill_Grid_2()

        ' Stays -1 when there is no current row or its index is negative. The detail query still
        ' runs with -1 and binds whatever it returns.
        Dim DocH_ID As Int64 = -1

        If Not IsNothing(GridEX1.CurrentRow) Then
            If GridEX1.CurrentRow.RowIndex >= 0 Then
                DocH_ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
            End If
        End If

        Dim oDal As New SR_DatabaseLayer.Accounting.DocD
        ' The empty second argument is passed as the detail filter. This method has no Try, so
        ' exceptions go to the CurrentCellChanged handler.
        Dim dt As DataTable = oDal.Select_All_2(DocH_ID, "")
        GridEX2.DataSource = dt
    End Sub

    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
    End Sub
    Private Sub DeleteRecord()
    End Sub

    Private Sub Fill_Combo()
    End Sub

    Private Sub LoadSettings()
        Try

            ' Both grids get the same alternating-row settings before the shared styling in
            ' ClsGeneral is applied.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)
            ClsGeneral.SetDatagridviewStyle(GridEX2)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                ' Each saved date is checked by Test_Date on its own, so one can be restored while
                ' the other keeps today's date.
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportDoc_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportDoc_1
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportDoc_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportDoc_2
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Counterpart of LoadSettings_FDateSave: it writes and saves both dates only when the
            ' same user setting is on.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate = True Then
                Settings_FDateSave.Default.FrmReportDoc_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportDoc_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()

        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which that call creates.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the toolbar skin; any other product keeps the toolbar's
            ' default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Amir_Sitan : UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Omid : UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
