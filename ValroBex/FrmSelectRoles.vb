' Lists role records in a Janus grid, filtered by an active-state combo and a where-clause
' fragment. From here the user can open add, edit and view forms, delete the selected roles in one
' transaction, or open a per-role form from the bar. On load the form sets its window state, wires
' the toolbar, fills the grid with the condition "and (1=1)", restores saved settings and then
' hides toolbar buttons the user lacks permission for. Fill_Grid is the shared refresh: it
' remembers the current RowID, reloads the table, hands a trimmed copy to the toolbar and
' re-selects the remembered row. Fill_Grid is public, and each child form receives this form
' through CalledForm_.
Imports Janus.Windows.GridEX
Imports SR_DatabaseLayer
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports MelriRia.Enums
Imports AmirLibrary

Public Class FrmSelectRoles

    ''' <summary>
    ''' Prefix joined with a method name in every ErrorLog.WriteLog call in this class, so each log
    ''' entry names the class and the routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectRoles\"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Only the ShwPak and TordeTix product names get the active toolbar skin; any other product
    ''' keeps the designer look.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try

            Select Case PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.ShwPak
                    UcGridToolBar1.Set_ActiveSkin()


                Case SR_Common.Enums.ProductName.TordeTix
                    UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            ' Same pattern as every handler here: keep the description in LastErrorDesc_, log it
            ' and swallow the exception so the form stays open.
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub


#Region "EVENTS"

#Region "FORM EVENTS"

    ''' <summary>
    ''' RowID of the row that was current just before the last refill; -1 means no row was current.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Result of the latest Roles.Select_All call; Fill_Grid replaces it and SetFastReportDataTable
    ''' reads a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only matters when AppFormsViewMode is 0; callers such as btnRolesFix_AppObject_Click set it
    ''' False before Show to keep a normal-size window.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Passed to Select_All together with the active filter; load sets it to "and (1=1)", and
    ''' either where control's search replaces it.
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

    ''' <summary>
    ''' Stores the active-filter index on close so LoadSettings can restore it next time.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Insert, F2 and F3 only act when the matching toolbar button is visible, so the
            ' permission hiding done in SetUserAccess also blocks the shortcuts.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape 'Escape

                    ' Escape first dismisses the floating search panel; the form closes only when
                    ' that panel is already hidden.
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                    'Insert
                Case System.Windows.Forms.Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If

                    'F2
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
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Every change of the active filter refills the grid, including the change made when
    ''' LoadSettings restores a saved index that differs from the current one.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_Roles.SelectedIndexChanged
        Fill_Grid()
    End Sub


#End Region

#Region "CONTROL EVENTS"

    '------------------- grid
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode


            Case Keys.Home
                ' The guards keep Home and End from moving the cursor in an empty grid.
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If

            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' A double-click goes through the same path as F2, so the edit permission check in
    ''' ShowEditForm still applies.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

    '-------------- toolbar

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
        ' Only toggles the search panel; the grid is refilled when a search is run.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    '--------------ucwhere
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The ucWhere1 search replaces the condition and refills the grid, and the panel stays
        ' visible; ucWhere2 below also hides itself after searching.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
        ucWhere2.Visible = False
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

#Region " *** Bar *** "

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled during the loop so a second click cannot start another pass;
            ' Finally re-enables it even if adding a row fails.
            btnSelectAll.Enabled = False

            Dim i As Integer
            ' Adds each row index from 0 to RowCount - 1 to the selection, so DeleteRecord then
            ' acts on every listed row.
            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub btnRolesFix_AppObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRolesFix_AppObject.Click
        ' The three guards skip the call when there is no usable current row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmSelectRolesFix_AppObject
        With frm
            .IsShowMaximized = False
            ' Passes the current row's RowID, with -1 as the fallback when the cell is not
            ' numeric.
            .Roles_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            ' When the setting is on, the child form is owned by this form, so it stays in front
            ' of it and minimizes with it.
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If

            .Show()
            .Focus()
        End With
    End Sub

#End Region


#End Region

#Region "METHODS"

#Region "Form Methods"

    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized_ is true, mode 1 forces normal size, and
            ' any other value leaves the designer state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select


            With UcGridToolBar1
                ' Appending the current user's RowID gives the toolbar a key that differs per
                ' user, while the report key uses the form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A clause that matches every row, so the first fill is limited only by the active
            ' filter.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ' The grid is already filled before the search controls and toolbar load, and settings
            ' and permissions are applied last.
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()


            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Remembers the current RowID, reloads dt_ for the chosen active state and condition, rebinds
    ''' the grid, refreshes the toolbar's report table and moves back to the remembered row. There
    ''' is no Try here, so an error reaches the caller.
    ''' </summary>
    Public Sub Fill_Grid()
        Set_current_RowID()

        Dim obj_Roles As New SR_DatabaseLayer.Security.Roles
        dt_ = obj_Roles.Select_All(CType(cboIsActive_Roles.SelectedIndex, SR_Common.Enums.IsActive), WhereCondition_)
        GridEX1.DataSource = dt_

        SetFastReportDataTable()

        ' Looks for the remembered RowID in the new data; if it was -1 or the row has gone, there
        ' is no match.
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' Falls back to -1 when the RowID cell is not numeric, which Fill_Grid then cannot match.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns and changing captions leaves the grid's own
        ' table untouched. DataColumnCollection.Remove throws if a named column is missing from
        ' the Select_All result.
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            ' The Persian captions mean role name, active and description; they become the column
            ' headers in reports and charts.
            .Item("RowName").Caption = "نام نقش"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("UniqueIdentifierValue")

        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

#Region "CRUD"

    Private Sub ShowNewForm()

        ' Uses the same access code that SetUserAccess uses to show the New button; if the check
        ' fails, no form opens.
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(5035, True) Then Exit Sub

        Dim frm As New FrmNewRoles
        With frm
            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub ShowEditForm()

        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(6035, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewRoles
        With frm
            .CalledForm_ = Me
            ' Edit and view pass FormMode_ and RowID_, while the add form keeps its default mode.
            .FormMode_ = Enums.FrmNewEditModes.Edit

            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub ShowViewForm()
        ' Unlike add, edit and delete, viewing has no access check; it only needs a current row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewRoles
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Deletes all selected roles inside one transaction. The first failed Delete_ stops the loop,
    ''' moves the grid to that row and rolls everything back, so no partial delete is kept. For
    ''' example, with three rows selected and the second failing, DeletedRowCount is 1 but nothing
    ''' is committed and the grid is not refilled.
    ''' </summary>
    Private Sub DeleteRecord()

        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(7035, True) Then Exit Sub

        Dim iCount As Integer = GridEX1.SelectedItems.Count
        If iCount = 0 Then Exit Sub

        Dim Cn As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)

        Dim DeletedRowCount As Integer = 0
        Dim Rollback As Boolean = False
        ' The connection and transaction open before the confirmation prompt. If the user answers
        ' No, Exit Sub still runs Finally, which commits the empty transaction and shows no
        ' message because the count is 0.
        Cn.Open()
        Dim tr As SqlClient.SqlTransaction = Cn.BeginTransaction
        Dim obj As New SR_DatabaseLayer.Security.Roles(tr, Cn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = iCount
            .Minimum = 0
            .Value = 0
        End With

        Try

            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Dim SelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
            Dim RowID As Int64

            For Each SelectedItem In GridEX1.SelectedItems
                RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(SelectedItem.GetRow.Cells("RowID").Value, -1)

                If obj.Delete_(RowID) Then
                    DeletedRowCount = DeletedRowCount + 1
                Else
                    Rollback = True
                    ' Leaves the failing row current so the user can see which record could not be
                    ' deleted.
                    GridEX1.MoveTo(SelectedItem.GetRow)
                    Exit For
                End If
                With ProgressBarItem1
                    .Value = .Value + 1
                End With
                Bar1.Refresh()
                ' Lets the progress bar repaint between deletes on the UI thread.
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            Rollback = True
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            ' Only a full, error-free pass commits; a refill happens only when at least one row
            ' was deleted.
            If Not Rollback Then
                tr.Commit()
                If DeletedRowCount > 0 Then
                    Msg.Info("تعداد " & DeletedRowCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If

            ' Cleanup runs on every path, including the early exit when the user declines the
            ' prompt.
            Cn.Close()
            Cn.Dispose()
            tr.Dispose()

            obj = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

#End Region

#End Region

#Region "SETTINGS"

    Private Sub LoadSettings()
        Try
            ' Restores the grid colours and the saved filter index; if that index differs, this
            ' triggers a second Fill_Grid.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            cboIsActive_Roles.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Roles

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Saves to the Settings_cboIsActive store, which LoadSettings reads on the next open.
            Settings_cboIsActive.Default.cboIsActive_Roles = cboIsActive_Roles.SelectedIndex
            Settings_cboIsActive.Default.Save()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)

        End Try
    End Sub

#End Region

#Region "FUNCTIONS"

    Private Sub SetUserAccess()
        Try
            ' The same codes that guard ShowNewForm, ShowEditForm and DeleteRecord set button
            ' visibility here, and the per-role button follows the edit code.
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5035, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6035, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7035, False)
            btnRolesFix_AppObject.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6035, False)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#End Region

End Class
