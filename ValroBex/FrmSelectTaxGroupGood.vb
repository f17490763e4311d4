' Lists tax group records in a Janus grid and lets the user add, edit, view and delete them. Rows
' come from TaxGroupGood.Select_All, filtered by the active-state combo and by the where fragment
' held in WhereCondition_, which both search controls set. Fill_Grid is the one reload path:
' loading, searching, changing the combo and a completed delete all go through it, and it keeps
' the focused RowID across the reload. New, edit and view all open FrmNewTaxGroupGood without
' waiting for it to close. The combo index and default search field are saved on close and
' restored on the next load.
Imports SR_Common.PublicVariables
Imports SR_Common.TraceLog
Imports MelriRia
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports Janus.Windows.GridEX
Imports AmirLibrary
Imports DevComponents.DotNetBar

Public Class FrmSelectTaxGroupGood
    ''' <summary>
    ''' Prefix for every error-log and trace-log location written by this form, so log entries name
    ''' the class and routine.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectTaxGroupGood\"

#Region ""

    ''' <summary>
    ''' RowID of the row focused just before the last reload, or -1 when there was none; Fill_Grid
    ''' uses it to focus the same record again.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result of Select_All and the grid's data source; SetFastReportDataTable works on a copy
    ''' so the grid keeps every column.
    ''' </summary>
    Private dt_ As New DataTable()
    ''' <summary>
    ''' Read only in FormLoadEvents and only in floating view mode, so it must be set before the
    ''' form loads to have any effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

#End Region

#Region "Public Properties"

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Where fragment handed unchanged to Select_All; the load default begins with "and", and the
    ''' search controls replace it whole.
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

#Region "Events"

    ''' <summary>
    ''' Closing persists the filter and search-field choices; any failure is logged and never stops
    ''' the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the ucWhere2 search panel first, so a second Escape is needed to close the
    ''' form. Insert and F2 act only when SetUserAccess has left the matching button visible, so the
    ''' keyboard gives no way past a hidden button.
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
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' A new active-state choice reloads at once; LoadSettings also sets this index during load,
    ''' which fires this event again if the value differs.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_TaxGroupGood.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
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

    ''' <summary>
    ''' Double-click goes through the edit path, so it gets the same access check and row guards as
    ''' F2.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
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
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' Inline search: keeps the control shown, replaces the stored condition and reloads.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' Panel search: also hides the panel before reloading, so the grid is in view when the query
    ''' runs.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    ''' <summary>
    ''' The button is disabled while every row index is added to the selection and always re-enabled
    ''' in Finally, even when adding fails.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try

            btnSelectAll.Enabled = False

            For RowIndex As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(RowIndex)
            Next

        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

#End Region

#Region "Sub FormLoadEvents"

    ''' <summary>
    ''' Load order: toolbar identity, first grid fill, then the child controls load, then settings
    ''' and access. The first fill uses the combo index from the designer because LoadSettings runs
    ''' later.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            ' View mode 0 is a floating window, maximized only if IsShowMaximized_ allows it; mode
            ' 1 is an MDI child kept at normal size.
            Select Case My.Settings.AppFormsViewMode

                Case 0 'Floating

                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case 1 'IsMdiChild
                    Me.WindowState = FormWindowState.Normal


            End Select

            With UcGridToolBar1
                ' Adding the current user's RowID to the form name makes this key differ per user,
                ' while the report key stays the same for all users.
                .UniqName = Me.Name + SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Starting condition 1=1 is always true in SQL, so the first fill is limited only by
            ' the active-state combo.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectTaxGroupGood

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            LoadSettings()
            SetUserAccess()


        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try
    End Sub

#End Region

#Region "Sub Fill_Grid"

    ''' <summary>
    ''' Disables search, shows a status line, saves the focused RowID, queries, rebinds, refreshes
    ''' the report and chart tables, then looks for the saved RowID. Finally clears the status and
    ''' re-enables search even when the query fails, and errors are only logged.
    ''' </summary>
    Public Sub Fill_Grid()
        Call SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try

            ucWhere1.btnSearch_Enabled = False

            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Lets the status label paint before the query blocks the UI thread; other queued
            ' input may also be handled here.
            My.Application.DoEvents()

            ' Must run before DataSource changes, because rebinding moves the current row.
            Set_current_RowID()
            Dim bs_ As New TaxGroupGood

            dt_ = bs_.Select_All(cboIsActive_TaxGroupGood.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Example: RowID 42 focused before reload; if 42 is still in the result it gets focus
            ' again. With -1 no row matches and focus stays where rebinding put it.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        Call SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End)
    End Sub

    ''' <summary>
    ''' Starts at -1 and keeps it whenever there is no valid current row; a non-numeric cell also
    ''' gives -1 through GetNumericValue's fallback.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
        ' Removing columns from this copy leaves dt_ and the grid untouched; Remove throws on a
        ' missing column, which Fill_Grid's handler catches.
        Dim dtCopy As DataTable = dt_.Copy
        With dtCopy.Columns
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")
            ' Remaining columns get display captions for the report and chart built from this
            ' table.
            .Item("RowName").Caption = "نام گروه مالیات"
            .Item("TaxPercent").Caption = "درصد مالیات"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With

        UcGridToolBar1.DataTableFastReport = dtCopy
        UcGridToolBar1.DataTableChart = dtCopy
    End Sub

#End Region

#Region "Show Forms"

    ''' <summary>
    ''' Same access code as SetUserAccess's new-button check, but called with True here. No
    ''' FormMode_ or RowID_ is set, so the opened form runs with its own defaults.
    ''' </summary>
    Private Sub ShowNewForm()
        If Functions.IsAccess(5038, True) <> True Then Exit Sub

        Dim frm As New FrmNewTaxGroupGood
        With frm
            .CalledForm_ = Me

            Select Case My.Settings.AppFormsViewMode

                Case 0 'Floating

                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If

                Case 1 'IsMdiChild
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()

        End With
    End Sub

    Private Sub ShowEditForm()
        ' Guards run access first, then rows: with no current row nothing opens and no message
        ' appears.
        If Functions.IsAccess(6038, True) <> True Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewTaxGroupGood
        With frm

            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            ' A RowID cell that cannot be read as a number is passed as -1.
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode

                Case 0 'Floating

                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If

                Case 1 'IsMdiChild
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()

        End With
    End Sub

    ''' <summary>
    ''' No access check here, unlike new and edit, so viewing is open to every user who can see the
    ''' grid.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewTaxGroupGood
        With frm

            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode

                Case 0 'Floating

                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If

                Case 1 'IsMdiChild
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()

        End With
    End Sub

#End Region

#Region "Delete Sub"

    ''' <summary>
    ''' Deletes each selected row through one TaxGroupGood bound to a single transaction. The first
    ''' failure stops the loop, moves the grid to that row and rolls everything back, so either all
    ''' selected rows are deleted or none. The connection and transaction are opened before the user
    ''' confirms.
    ''' </summary>
    Private Sub DeleteRecord()
        If Functions.IsAccess(7038, True) <> True Then Exit Sub

        Dim RowCount As Integer = GridEX1.SelectedItems.Count
        If RowCount = 0 Then Exit Sub

        Dim DBConn As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim _DeletedRowCount As Integer = 0

        Dim _RowIsFailed As Boolean = False

        DBConn.Open()

        Dim Trans As SqlClient.SqlTransaction = DBConn.BeginTransaction
        Dim bs_ As New TaxGroupGood(Trans, DBConn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = RowCount
            .Minimum = 0
            .Value = 0
        End With

        Try

            ' Exiting here still runs Finally: no failure is flagged, so the empty transaction is
            ' committed, the count is zero so no message or reload follows, and the connection is
            ' closed.
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Dim _RowID As Int64

            For Each row As GridEXSelectedItem In GridEX1.SelectedItems

                ' A non-numeric RowID becomes -1 and is still passed to Delete_.
                _RowID = AmirValidation.Validating.GetNumericValue(row.GetRow.Cells("RowID").Value, -1)

                ' False from Delete_ is handled like an exception: the loop ends and the whole
                ' batch is rolled back.
                If bs_.Delete_(_RowID) = True Then
                    _DeletedRowCount += 1
                Else
                    _RowIsFailed = True
                    GridEX1.MoveTo(row.GetRow)
                    Exit For
                End If

                ' Progress advances only after a successful delete; DoEvents repaints the bar
                ' during long batches.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()

            Next

        Catch ex As Exception
            _RowIsFailed = True
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally

            ' Example: three rows selected and the third fails, so the count is 2 but the
            ' transaction rolls back, nothing is deleted and the last error is shown instead of
            ' the count.
            If _RowIsFailed = False Then
                Trans.Commit()

                If _DeletedRowCount > 0 Then
                    Msg.Info("تعداد " & _DeletedRowCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If

            Else
                Trans.Rollback()
                ClsGeneral.MsgLastError()
            End If

            DBConn.Close()
            DBConn.Dispose()
            Trans.Dispose()
            bs_ = Nothing

            ProgressBarItem1.Visible = False
        End Try
    End Sub

#End Region

#Region "Settings Sub"

    ''' <summary>
    ''' Setting the combo index here raises SelectedIndexChanged, which can run Fill_Grid a second
    ''' time during load.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            cboIsActive_TaxGroupGood.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_TaxGroupGood

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' The filter choice is saved before the search field is read, so it persists even if
            ' reading the search field's selected item fails.
            Settings_cboIsActive.Default.cboIsActive_TaxGroupGood = cboIsActive_TaxGroupGood.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectTaxGroupGood = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only hides toolbar buttons; each action checks access again when run, and the view button is
    ''' left as it is.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(5038, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6038, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7038, False)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#Region "New"

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it uses the toolbar and the form
    ''' icon.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Both product values apply the toolbar skin, and Shortkeh also changes the form icon; any
    ''' other product value leaves the form as designed.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try

            Select Case SR_Common.PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.SR
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Shortkeh
                    Me.Icon = My.Resources.MelvetiaSkin_Percent

                    UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
