' Shows a per-account report for one account type over a date range in a grid. It also hands a
' captioned copy of the result to the toolbar for its fast report and chart. On load,
' FormLoadEvents fills the type combo, sets both dates to today, optionally restores saved dates
' and runs Fill_Grid once with a filter that can never be true. Only after that does it let combo
' changes trigger refills. The two search controls replace WhereCondition_ and refill, and closing
' the form stores the dates when the user setting allows it.
Option Strict On
Imports SR_Common
Imports AmirLibrary

Public Class FrmReportBalanceSheet_1_Acc2

    ''' <summary>
    ''' Prefix written into every error and trace log entry so each entry names this form and the
    ''' routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportBalanceSheet_1_Acc2\"

#Region " Propertieses "
    ''' <summary>
    ''' Read only by FormLoadEvents, and only when AppFormsViewMode is 0, so it must be set before
    ''' the form loads.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' Extra filter text that Fill_Grid passes to the report query. FormLoadEvents overwrites it
    ''' with "and (1=0)", so a value set through the property before Load is lost.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region " Private Definitions "
    ''' <summary>
    ''' RowID of the row selected before a refill, so Fill_Grid can select it again afterwards; -1
    ''' means no row was selected.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last query result bound to the grid; each Fill_Grid replaces it, and SetFastReportDataTable
    ''' works on a copy.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Stays False while loading, so that binding the combo's DataSource cannot start a query
    ''' before the dates and filter are set.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
#End Region

#Region " Form Related Events "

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

            ' Escape first hides the ucWhere2 search panel and only closes the form on a second
            ' press. Insert, F2 and F3 act only when the matching toolbar button is visible, so
            ' they follow the toolbar's access rules.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If Me.UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If Me.UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If Me.UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

#End Region

#Region " GridEX Events "
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Home and End jump to the first and last row; the RowCount check keeps an empty grid from
        ' moving.
        Select Case e.KeyCode
            Case Keys.Home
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
        ' A double-click goes through the same handler as the toolbar's Edit button.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region

#Region " UcGridToolBar Events "

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click

        ShowViewForm()

    End Sub

#End Region

#Region " Search Controls Events "

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the pop-up search panel; Escape or its close button also hides it.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' ucWhere1 applies its clause at once and stays on screen, unlike ucWhere2, which hides
        ' itself before refilling.
        Me.WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        Me.WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

    Private Sub cboFix_Acc2Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFix_Acc2Type.SelectedIndexChanged
        ' Skips the initial combo binding during load; after that, every type change reruns the
        ' report.
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            Call Fill_Grid()
        End If

    End Sub

#Region " Private Routines "

    Private Sub FormLoadEvents()
        Try

            ' The combo is filled first because Fill_Grid casts its SelectedValue to the
            ' account-type enum.
            Call Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Combining the form name with the current user's RowID gives the toolbar a key
                ' that differs per user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A clause that is never true, passed to the first fill as the filter; the user's
            ' search replaces it.
            Me.WhereCondition_ = "and (1=0)"

            ' Both dates start at today; LoadSettings_FDateSave may then replace them with stored
            ' values.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            LoadSettings_FDateSave()

            Call Fill_Grid()
            ' Combo-driven refills are enabled only now, after the first fill has run with the
            ' final dates.
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so other code can force a refresh with the current dates, type and filter.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Entry)
        Try
            ' Disables the panel and shows a status text, then DoEvents lets the label repaint
            ' before the query blocks the UI thread.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Must run before the DataSource is replaced, because rebinding changes the grid's
            ' current row.
            Set_current_RowID()

            Dim objReports As New SR_DatabaseLayer.Salesroom.Reports()

            dt_ = objReports.BalanceSheet_1_Acc2( _
                                            UcFarsiDate1.Value _
                                            , UcFarsiDate2.Value _
                                            , CType(cboFix_Acc2Type.SelectedValue, SR_Common.Enums.Fix_Acc2Type) _
                                            , Me.WhereCondition_)

            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            ' Reselects the row whose RowID equals the one captured before the refill; when
            ' nothing was selected the value searched for is -1.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even after a failed query, so the panel is never left disabled.
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Exit_)
    End Sub
    Private Sub Set_current_RowID()
        Me.current_RowID = -1
        ' Resets to -1 first, so every early exit leaves "no selection" rather than a stale id.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' The RowID cell is read as a number with -1 passed as the fallback. For example, a
        ' selected row whose RowID is 57 yields 57.
        Me.current_RowID = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing RowID and setting captions does not alter the table
        ' bound to the grid.
        Dim dt As System.Data.DataTable = dt_.Copy

        With dt.Columns
            .Remove("RowID")
            .Item("Acc2RowID_C").Caption = "کد حساب معین"
            .Item("Acc2RowID_N").Caption = "نام حساب معین"
            .Item("BedPrice").Caption = "گردش بدهکار"
            .Item("BesPrice").Caption = "گردش بستانکار"
        End With
        ' The same captioned table feeds both the fast report and the chart, with the filter
        ' values as a separate parameter table.
        Me.UcGridToolBar1.DataTableFastReport = dt
        Me.UcGridToolBar1.DataTableFastReportParams = Me.ReportParameters()
        Me.UcGridToolBar1.DataTableChart = dt

    End Sub
    Private Function ReportParameters() As DataTable
        ' Builds a one-row table with both dates and the combo's display text (not its RowID) for
        ' the report header.
        Dim dt As New DataTable()

        With dt
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")
            .Columns.Add("Acc2Type")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("Acc2Type").Caption = "نوع حساب معین"

            .Rows.Add(New Object() {UcFarsiDate1.Value, UcFarsiDate2.Value, cboFix_Acc2Type.Text})
        End With

        Return dt
    End Function

    Private Sub ShowViewForm()
    End Sub

    Private Sub Fill_Combo()
        Dim objInfo As New SR_DatabaseLayer.Salesroom.Fix_Acc2Type()

        ' All account types are loaded; RowID becomes the value cast in Fill_Grid, and RowName is
        ' what the user sees.
        Dim dt As DataTable = objInfo.Select_All("")
        With Me.cboFix_Acc2Type
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
            .DataSource = dt
        End With

    End Sub

    Private Sub LoadSettings()
        Try

            ' Applies the stored alternating-row settings, then the shared grid style from
            ' ClsGeneral.
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings_FDateSave()
        Try
            ' Each stored date is copied into its control only when the user setting is on and
            ' FarsiDate.Test_Date returns an empty string for that stored value; otherwise today's
            ' date stays.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_1) = "" Then UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_1
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_2) = "" Then UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_2
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Mirror of LoadSettings_FDateSave under the same user setting; Save persists both
            ' dates for the next time the form opens.
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_1 = Me.UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportBalanceSheet_1_Acc2_2 = Me.UcFarsiDate2.Value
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
        ' Runs right after InitializeComponent, because it needs the toolbar control to exist.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Salesroom and POS both apply the toolbar's active skin; any other product leaves the
            ' skin unchanged.
            Select Case PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.POS
                    UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
