' A Windows form that lists balances of secondary accounts in a grid. The balances are filtered by
' an account type chosen in a combo box and by a where-clause built in two search controls. Every
' refresh goes through Fill_Grid: it asks Salesroom.Reports for a DataTable, binds it to the grid,
' and hands a relabelled copy to the toolbar for reports and charts. Load order matters: the combo
' box is filled and one empty load runs before the combo box is allowed to trigger reloads. Errors
' are logged and kept in PublicVariables.LastErrorDesc_ rather than rethrown.
Imports SR_Common
Imports SR_DatabaseLayer
Imports System.Data.SqlClient
Imports SR_Common.Enums

Public Class FrmReportBalanceSheet_2_Acc2
    Const ClassFullName_ As String = "ValroBex\Public Class FrmReportBalanceSheet_2_Acc2\"

    ''' <summary>
    ''' RowID of the row selected before the last reload, or -1 when there was none. Fill_Grid uses
    ''' it to put the cursor back on the same record after rebinding.
    ''' </summary>
    Dim current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest result bound to the grid; SetFastReportDataTable copies it rather than changing it.
    ''' </summary>
    Dim dt_ As New DataTable
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has run, so binding the combo box's
    ''' data source cannot start a reload early.
    ''' </summary>
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    Private IsShowMaximized_ As Boolean = True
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
    ''' Extra filter passed straight to BalanceSheet_2_Acc2; both search controls overwrite it
    ''' before reloading.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get

        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

#Region "********************************  FORM EVENTS  ********************************"

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating search panel and only closes the form when that
            ' panel is already hidden. The other keys only act when the matching toolbar button is
            ' visible.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount checks keep MoveFirst and MoveLast from running on an empty grid.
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
        UcGridToolBar1_Edit_Click()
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
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The docked search control keeps itself visible, unlike ucWhere2, which hides after a
        ' search.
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
    Private Sub cboFix_Acc2Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_Acc2Type.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = True Then Call Fill_Grid()
    End Sub
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            ' Mode 0 maximizes only if IsShowMaximized allows it; mode 1 forces a normal window;
            ' any other value leaves the window state untouched.
            Select Case My.Settings.AppFormsViewMode
                Case 0 'Maximized
                    If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1 'Normal
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Adding the user's RowID makes the toolbar's stored name differ per user, while
                ' the report name is shared by all users of this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' The test 1=0 is never true, so the first load shows no balances until the user runs
            ' a search.
            WhereCondition_ = "and (1=0)"
            Fill_Grid()

            ' Set only after the first load, so from here on a new account type in the combo box
            ' reloads the grid with the current filter.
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

#End Region

#Region "********************************  SUBS  ********************************"

    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)

        Try
            ' The panel is disabled and DoEvents lets the status text paint before the blocking
            ' query. The Finally block re-enables the panel even when the query fails.
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Must run before DataSource is replaced, while the grid still shows the old rows.
            Set_current_RowID()
            Dim ClassObject As New Salesroom.Reports

            ' The combo box's selected RowID is cast to the Fix_Acc2Type enum, so its values have
            ' to match that enum.
            dt_ = ClassObject.BalanceSheet_2_Acc2(CType(cboFix_Acc2Type.SelectedValue, Fix_Acc2Type), WhereCondition_)

            GridEX1.DataSource = dt_

            ' Any missing caption column makes this call throw into the Catch below, which also
            ' skips re-selecting the previous row.
            SetFastReportDataTable()
            ' Searches the new data for the saved RowID; with -1 no real row is expected to match.
            GridEX1.Find(GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A missing or non-numeric RowID cell falls back to -1 through the default passed here.
        current_RowID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing RowID and changing captions leave the grid's own table
        ' as it was.
        Dim dt_FastReport As DataTable = dt_.Copy()
        With dt_FastReport.Columns
            .Remove("RowID")

            ' Item looks up columns by name, so these four columns must exist in every result of
            ' BalanceSheet_2_Acc2.
            .Item("Acc2RowID_C").Caption = "کد حساب معین"
            .Item("Acc2RowID_N").Caption = "نام حساب معین"
            .Item("BedPrice").Caption = "مانده بدهکار"
            .Item("BesPrice").Caption = "مانده بستانکار"
        End With

        UcGridToolBar1.DataTableFastReport = dt_FastReport
        UcGridToolBar1.DataTableFastReportParams = ReportParameters()
        ' The report and the chart get the same table object.
        UcGridToolBar1.DataTableChart = dt_FastReport
    End Sub

    Private Function ReportParameters() As DataTable
        ' This local table hides the field dt_. It holds one row with the combo box's display
        ' text, so a report shows which account type it was run for.
        Dim dt_ As New DataTable
        With dt_
            .Columns.Add("Acc2Type")
            .Columns("Acc2Type").Caption = "نوع حساب معین"
            .Rows.Add(cboFix_Acc2Type.Text)
        End With

        Return dt_
    End Function

    Private Sub ShowViewForm()
    End Sub

    Private Sub Fill_Combo()
        Dim ClassObject As New Salesroom.Fix_Acc2Type
        ' An empty filter is passed to Select_All. The RowID values become the values Fill_Grid
        ' casts to Fix_Acc2Type, and RowName is what the user sees.
        Dim DT_Data As DataTable = ClassObject.Select_All("")

        With cboFix_Acc2Type
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
            .DataSource = DT_Data
        End With
    End Sub

    Private Sub LoadSettings()
        Try
            ' Runs after the first load and after the toolbar is set up, so these settings apply
            ' to the grid as bound.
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

#Region "******************************** CONSTRUCTOR AND DESTUCTOR *******************************"

    Sub New()
        InitializeComponent()
        ' Runs right after InitializeComponent because it needs the toolbar to exist.
        LoadProductSettings()
    End Sub

#End Region

#Region "******************************** Load form properties (specialy for application) *******************************"

    Sub LoadProductSettings()

        Try
            ' Only the Fendebex_Service and TordeTix products apply the toolbar skin; every other
            ' product keeps the default look.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Fendebex_Service
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.TordeTix
                    UcGridToolBar1.Set_ActiveSkin()

                Case Else
                    Exit Sub
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

#End Region

End Class
