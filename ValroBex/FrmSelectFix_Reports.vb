' Lists the fixed report definitions in a grid and opens the selected one in the report designer.
' On load the form sizes itself, sets up the toolbar, fills the grid using the current where
' condition, loads its user controls and applies grid styling. Both filter panels replace the
' stored condition and refill the grid. Each refill remembers the selected RowID and re-finds it
' afterwards. It also hands a captioned copy of the data to the toolbar for reports and charts.
' Double-click, F2 and the toolbar's edit button all lead to the designer dialog.
#Region "Option(s)"
Option Explicit On
Option Infer Off
Option Strict On
#End Region

#Region "Imports(s)"
Imports SR_DatabaseLayer.General.Fix_Reports
Imports SR_Common
Imports SR_Common.ErrorLog
Imports SR_Common.PublicVariables
Imports MelriRia
Imports AmirLibrary.AmirValidation
Imports SR_Common.Enums
#End Region

Public Class FrmSelectFix_Reports

#Region "Properties"
    ''' <summary>
    ''' Prefix for log entries; each handler appends its own signature text so a log line names the
    ''' failing method.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & _
    "Public Class " & "FrmSelectFix_Reports" & "\"
    ''' <summary>
    ''' RowID selected before the last refill, or -1 when no row was selected; Fill_Grid uses it to
    ''' restore the selection.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last table loaded from the database; SetFastReportDataTable copies it rather than changing
    ''' it.
    ''' </summary>
    Private dt_ As DataTable = New DataTable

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
    ''' Condition text passed to Select_All. It is first set to "and (1=1)", a condition that is
    ''' always true, and is then replaced by whatever text a filter panel returns.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String

        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#End Region

#Region "ThisForm Control(s) Events"

    ''' <summary>
    ''' Failures here are only recorded in LastErrorDesc_ and the log, so closing the form is never
    ''' blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides the floating filter panel if it is open, and closes the form only
            ' when the panel is already hidden.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        Me.UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                    End If
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "Controls Events"

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking a row takes the same path as the edit button, so the same row guards apply.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Me.UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' This panel is a popup, so it hides itself after a search. ucWhere1 stays on screen.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
        ucWhere2.Visible = False
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region "Main Functions"
    Private Sub FormLoadEvents()
        Try
            '< Set Startup Form Size
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' The toolbar key includes the current user's RowID, so each user gets a separate
                ' key. The report key is just the form name and is shared by all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
            End With
            WhereCondition_ = "and (1=1)"

            ' The grid is filled before the toolbar's UserControl_Load, so the toolbar already
            ' holds its report and chart tables when it loads.
            Fill_Grid()
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Example: if the row with RowID 42 is selected, 42 is saved, the table is reloaded and Find
    ''' moves to RowID 42 again. If nothing was selected, the search value is -1.
    ''' </summary>
    Public Sub Fill_Grid()
        Set_current_RowID()
        Dim obj_ As SR_DatabaseLayer.General.Fix_Reports = New SR_DatabaseLayer.General.Fix_Reports
        dt_ = obj_.Select_All(WhereCondition_)
        GridEX1.DataSource = dt_
        SetFastReportDataTable()
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' -1 is passed as the fallback value for the RowID cell.
        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    Private Sub SetFastReportDataTable()
        ' The captions are set on a copy so the grid's own table is left unchanged. The RowID,
        ' RowName and RowDesc columns must exist, or Item throws.
        Dim dt_tmp As DataTable = dt_.Copy
        With dt_tmp.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Item("RowName").Caption = "عنوان گزارش"
            .Item("RowDesc").Caption = "توضیحات"
        End With
        UcGridToolBar1.DataTableFastReport = dt_tmp
        UcGridToolBar1.DataTableChart = dt_tmp
    End Sub
    Private Sub ShowEditForm()
        ' Returns without opening a dialog when the grid is empty or has no current data row, for
        ' example when the group or header row is selected.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        Dim frm As FrmFix_ReportDesiner = New FrmFix_ReportDesiner
        With frm
            .RowID_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            ' Opened modally, so this method returns only after the designer is closed.
            .ShowDialog()
        End With
    End Sub
#End Region

#Region "General Functions - "
    Private Sub LoadSettings()
        Try
            ' Saved grid appearance settings are applied before the shared styling routine runs.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub

#End Region

#Region "Form General Functions - "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which is created there.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Two product values apply the toolbar's active skin, and one value changes nothing.
            Select Case PublicVariables.ProductName_

                Case PublicVariables.ProductName_.LordeNia
                Case PublicVariables.ProductName_.Fendebex
                    UcGridToolBar1.Set_ActiveSkin()
                Case PublicVariables.ProductName_.Welneren
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
