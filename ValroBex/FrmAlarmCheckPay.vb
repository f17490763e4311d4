' A form that lists cheque-pay records returned by ChequePayH.Select_Mature for the configured
' alarm-day count. It narrows that list with a where clause taken from two filter controls. From
' the list the user can open a read-only view of one record, or pass cheques singly or in a batch.
' FormLoadEvents fixes the start-up order: it sets the title and toolbar, loads the grid with a
' neutral condition, and only then loads the filter controls, settings and access rights.
' Fill_Grid is the single reload path: it remembers the focused RowID before rebinding and
' restores it afterwards.
#Region " Imports "
Imports SR_Common
Imports SR_DatabaseLayer
Imports MelriRia
Imports SR_Common.Enums
Imports SR_Common.TraceLog.RutineLocation
Imports AmirLibrary.ClsConversion
Imports AmirLibrary.AmirValidation
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common.ErrorLog
Imports FastReport
Imports DevComponents.DotNetBar
Imports Janus.Windows
#End Region

Public Class FrmAlarmCheckPay


#Region "Class Memebers"
    ''' <summary>
    ''' Prefix for every error-log and trace-log location string, so each entry names this form and
    ''' then the routine.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmAlarmCheckPay\"

    ''' <summary>
    ''' RowID of the row that was focused before a reload; -1 means none. Set_current_RowID writes
    ''' it and Fill_Grid's Find reads it.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Replaced on each Fill_Grid and bound directly as the grid's DataSource.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has finished, then is set True.
    ''' </summary>
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    ''' <summary>
    ''' Read only once, during Load, so it must be assigned before the form is shown to have any
    ''' effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter text passed to Select_Mature. Changing it alone does not refresh the grid; Fill_Grid
    ''' must run afterwards.
    ''' </summary>
    Private WhereCondition_ As String
#End Region

#Region "Properties"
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
#End Region

#Region "FORM EVENTS"

    ''' <summary>
    ''' Any error in SaveSettings is logged and swallowed, so closing the form is never blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub


    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the ucWhere2 filter panel if it is open, so only a second Escape closes
    ''' the form. Insert, F2 and F3 check the matching toolbar button's visibility, so the keyboard
    ''' reaches only the actions the toolbar shows.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode

                Case Keys.Escape
                    If Me.ucWhere2.Visible Then
                        Me.ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region

#Region "GridEx Events"

    ''' <summary>
    ''' The RowCount checks stop MoveFirst and MoveLast from running on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If Me.GridEX1.RowCount > 0 Then
                    Me.GridEX1.MoveFirst()
                End If
            Case Keys.End
                If Me.GridEX1.RowCount > 0 Then
                    Me.GridEX1.MoveLast()
                End If
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region

#Region "UcGridToolBar Events"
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
    ''' Toggles the ucWhere2 filter panel; a search from that panel hides it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        Me.ucWhere2.Visible = Not Me.ucWhere2.Visible
    End Sub
#End Region

#Region "UcWhere Events"
    ''' <summary>
    ''' Unlike ucWhere2, this filter control stays visible after a search; both replace the whole
    ''' condition and reload.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Me.Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        Me.ucWhere2.Visible = False
        Me.Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub
#End Region

#Region " Button Click Event "

    ''' <summary>
    ''' Both paths need a non-empty grid and a valid current row, even when the work uses the
    ''' selected rows.
    ''' </summary>
    Private Sub btnPassCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassCheque.Click
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If Me.GridEX1.CurrentRow Is Nothing Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' The selection count picks the path: exactly one selected row opens the single-cheque
        ' form, and more than one opens the batch form.
        Dim RowsCount As Integer = GridEX1.SelectedItems.Count
        Dim FrmObj As FrmNewChequePayD_1
        Dim RowID As Int64


        Dim FrmObj_batch As FrmNewChequePayD_1_Batch
        If RowsCount = 1 Then
            ' -1 is passed as the fallback value for the RowID cell.
            RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
            ' The record must pass both the other-users check and the fixed-record check on
            ' ChequePayH for this RowID; failing either one stops before any form opens.
            If Not Salesroom.Functions.IsAccess_EditOtherUsersRecords("ChequePayH", RowID, True) Then
                Exit Sub
            End If
            If Not Salesroom.Functions.IsAccess_EditFixedRecords("ChequePayH", RowID, True) Then
                Exit Sub
            End If

            FrmObj = New FrmNewChequePayD_1
            With FrmObj
                .ChequePayH_ID_ = RowID
                .CalledForm_ = Me
                .Show()
                .Focus()
            End With

        ElseIf RowsCount > 0 Then
            ' Sized to the selection count. For example, three selected rows fill RowIDs(0) to
            ' RowIDs(2) in the order the grid enumerates SelectedItems.
            Dim RowIDs(RowsCount - 1) As Int64
            Dim i As Integer = 0
            For Each xrow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems

                RowIDs(i) = AmirLibrary.AmirValidation.Validating.GetNumericValue(xrow.GetRow.Cells("RowID").Value, -1)
                i += 1
            Next
            FrmObj_batch = New FrmNewChequePayD_1_Batch

            With FrmObj_batch
                ' The whole array goes to the batch form, and this form is passed as CalledForm_.
                .ChequePayH_ID_ = RowIDs
                .CalledForm_ = Me
                .Show()
                .Focus()
            End With
        End If
    End Sub
#End Region

#Region "Methods.."
    Private Sub FormLoadEvents()

        Try
            Fill_Combo()

            ' The title shows the same ChequePayAlarmDays value that Fill_Grid passes to
            ' Select_Mature, so the caption matches the data.
            Me.Text = "لیست چکهای پرداختی پاس نشده که به سررسید آنها " & PublicVariables.AppSettings_.ChequePayAlarmDays.ToString() & " روز مانده است"
            If IsShowMaximized_ Then
                Me.WindowState = FormWindowState.Maximized
            End If

            With Me.UcGridToolBar1
                ' UniqName joins the form Name with the current user's RowID, giving each user a
                ' separate key for this form. UniqNameReport uses the form Name alone, so it is
                ' the same for every user.
                .UniqName = Name & PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that keeps every row, so the first load is unfiltered until a filter
            ' control supplies a clause.
            Me.WhereCondition_ = "and (1=1)"
            Me.Fill_Grid()
            Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Public, so code outside this form can ask for a reload that keeps the current filter and
    ''' re-focuses the last row.
    ''' </summary>
    Public Sub Fill_Grid()

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)

        Try
            ' The panel is disabled and a status message is shown before the query. DoEvents lets
            ' the label repaint first, and the Finally block restores both even when the query
            ' fails.
            Me.PanelBackGround.Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Must run before DataSource is replaced, because rebinding discards the grid's
            ' current row.
            Me.Set_current_RowID()

            Dim o = New Salesroom.ChequePayH
            Me.dt_ = o.Select_Mature(PublicVariables.AppSettings_.ChequePayAlarmDays, Me.WhereCondition_)

            Me.GridEX1.DataSource = Me.dt_
            SetFastReportDataTable()

            ' Re-focuses the saved RowID. For example, if the user was on RowID 42 and that row is
            ' still returned, the cursor lands on it again; with -1 or a row that has gone, no row
            ' matches.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub

    Private Sub Set_current_RowID()

        ' Reset first, so that every early exit leaves the value meaning "no row".
        Me.current_RowID = -1
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Me.current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub

    Private Sub SetFastReportDataTable()
        Return
    End Sub

    Private Sub Fill_Combo()
        Return
    End Sub

    ''' <summary>
    ''' Acts on the focused row only, not on the selection, and opens FrmNewChequePayH in ViewMode
    ''' for that RowID.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)

        Dim FrmObj As New FrmNewChequePayH
        With FrmObj
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewMode
            .RowID_ = RowID
            .Show()
        End With
    End Sub

    Private Sub LoadSettings()

        Try
            ' Alternating-row settings come from application settings;
            ' ClsGeneral.SetDatagridviewStyle is applied after them.
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

            ' The pass-cheque button is enabled only for users who hold
            ' ACCESS_ChequePay_PassCheque. This runs last in FormLoadEvents, after the toolbar and
            ' filter controls have loaded.
            Me.btnPassCheque.Enabled = Salesroom.Functions.IsAccess(Enums.UserAccess.ACCESS_ChequePay_PassCheque, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try


    End Sub
#End Region

#Region " Form's Constructor "

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent because it uses UcGridToolBar1, which must already
        ' exist.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Browser and Browser_Lite both apply the toolbar's active skin; any other product
            ' keeps the default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Browser
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Browser_Lite
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
