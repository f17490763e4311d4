Imports DevComponents.DotNetBar
Imports System.Drawing.Imaging
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmSelectInvoiceIncrease

#Region "Location of Class: ValroBex\Public Class FrmSelectInvoiceIncrease\"
    ''' <summary>
    ''' Prefix joined to each routine's name when writing to the error and trace logs, so every log
    ''' entry records which routine on this form raised it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectInvoiceIncrease\"
#End Region

    ''' <summary>
    ''' RowID of the grid row that was current just before the last reload; -1 means no row was
    ''' current, and Fill_Grid searches for it to put the cursor back.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest result of Select_All; it is the grid's data source and the source that
    ''' SetFastReportDataTable copies for the toolbar.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only by FormLoadEvents, and only in maximize-and-dock mode; setting it to False before
    ''' the form loads keeps the window at its designed size.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

#Region "Properties"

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
    ''' Extra filter text passed to Select_All on each reload. FormLoadEvents resets it and either
    ''' search control can replace it.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#End Region

#Region "Form Events"

    '----------------------------------------------------------------------------------------
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub


    '----------------------------------------------------------------------------------------
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape first closes the search panel if it is open, so a second press is
                    ' needed to close the form.
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    ' Each shortcut acts only while its toolbar button is visible, so
                    ' SetUserAccess's permission result also governs the keyboard.
                    If UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the active-state filter reloads at once. This also fires when LoadSettings restores
    ''' the saved index during load, if the index actually changes.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_InvoiceIncrease.SelectedIndexChanged
        Fill_Grid()
    End Sub

#End Region

#Region "GridEX Events"
    '----------------------------------------------------------------------------------------
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount guard avoids moving the cursor when the grid holds no rows.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Calls the edit path directly rather than checking toolbar visibility, so the permission
        ' check inside ShowEditForm is what stops a user without edit rights.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region

#Region "GridToolBar1 Events"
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
        ' Toggles the second search panel. Escape or that panel's close button also hides it.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "Where1 User Control Events"
    '----------------------------------------------------------------------------------------
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' Unlike ucWhere2, this search control stays visible after searching; both replace the
        ' whole filter rather than adding to it.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

#End Region

#Region "Where2 User Control Events"
    '----------------------------------------------------------------------------------------
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Try
                ' Disabling the button during the loop stops a second click while rows are being
                ' selected. The Finally block re-enables it even if adding a row fails.
                btnSelectAll.Enabled = False

                ' Selects by row index from 0 to RowCount-1. For example, with 4 rows, indexes 0
                ' through 3 are added, so DeleteRecord then acts on every listed row.
                For n As Integer = 0 To GridEX1.RowCount - 1
                    GridEX1.SelectedItems.Add(n)
                Next
            Catch ex As Exception

            End Try

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub


#Region "Sub: FormLoadEvents"
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormViewMode.FormViewMode_MaximizeSizeAndDock
                    ' In maximize mode, the window is maximized only when IsShowMaximized is still
                    ' True. Other view modes leave the designer's window state unchanged.
                    If (IsShowMaximized_ = True) Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Enums.FormViewMode.FormViewMode_NormalSizeAndDock
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Appending the current user's RowID gives the toolbar a key that is distinct for
                ' each user of this form.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Starts with an always-true condition, so the first load is filtered only by the
            ' active-state combo.
            WhereCondition_ = "and (1=1)"
            ' The grid is filled before LoadSettings restores the combo, so a restored index that
            ' differs from the designer's causes a second reload through SelectedIndexChanged.
            Fill_Grid()

            ' The default search field must be assigned before ucWhere1.UserControl_Load runs,
            ' which comes next.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectInvoiceIncrease

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            ' Runs after UcGridToolBar1.UserControl_Load, so the permission-based button
            ' visibility set here is the last value applied.
            SetUserAccess()

        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Sub: Fill_Grid"
    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.RutineStarted)

        Try
            ucWhere1.btnSearch_Enabled = False
            ' The status text and the disabled search button tell the user a query is running.
            ' DoEvents lets the label repaint before the blocking database call.
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current RowID must be captured before DataSource is replaced, because rebinding
            ' changes the grid's current row.
            Set_current_RowID()

            Dim DC_InvoiceIncrease As New SR_DatabaseLayer.Salesroom.InvoiceIncrease
            ' The combo's SelectedIndex is cast straight to the IsActive enum, so item order in
            ' the combo must match the enum's values; for example, index 1 becomes the member
            ' whose value is 1.
            dt_ = DC_InvoiceIncrease.Select_All(CType(cboIsActive_InvoiceIncrease.SelectedIndex, SR_Common.Enums.IsActive), WhereCondition_)

            GridEX1.DataSource = dt_
            ' If a column this method removes or renames is absent, the exception lands in the
            ' Catch below, and the row search after it is skipped.
            SetFastReportDataTable()

            ' Moves the cursor back to the row whose RowID was captured before the reload; when
            ' current_RowID is -1, no row is expected to match.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.RutineEnded)
    End Sub
#End Region

    Private Sub Set_current_RowID()
        ' Resets to -1 first so every early exit leaves the no-row marker instead of a stale
        ' RowID.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A RowID cell that cannot be read as a number falls back to -1 through the default passed
        ' to GetNumericValue.
        current_RowID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing key and internal columns affects only the report and
        ' chart tables, not the grid bound to dt_.
        Dim NewDatatable As DataTable = dt_.Copy
        With NewDatatable.Columns
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")

            ' Sets display captions used by the report and chart. The column names themselves are
            ' left as returned by the database layer.
            .Item("RowName").Caption = "نوع اضافات"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            .Remove("IsSend")
        End With

        UcGridToolBar1.DataTableFastReport = NewDatatable
        UcGridToolBar1.DataTableChart = NewDatatable
    End Sub

#Region "Sub: Show New Edit View Forms"

    Private Sub ShowNewForm()
        ' Uses the same permission code that SetUserAccess uses for the New button's visibility,
        ' so it still guards the path if the method is reached another way.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5040, True) = False Then
            Exit Sub
        End If

        Dim frm_ As New FrmNewInvoiceIncrease

        With frm_
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormViewMode.FormViewMode_NormalSizeAndDock
                    ' In normal-size mode the new form becomes an MDI child of the main form. In
                    ' maximize mode it gets an owner only when IsFormOwnerActive is set. Any other
                    ' mode sets neither.
                    .MdiParent = My.Forms.FrmMain

                Case Enums.FormViewMode.FormViewMode_MaximizeSizeAndDock
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            End Select
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub ShowEditForm()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6040, True) = False Then
            Exit Sub
        End If

        ' These guards ensure a real data row is current before its RowID is read. Without them,
        ' CurrentRow.Cells would fail on an empty grid or on a non-data row.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        '----------------------------------

        Dim frm_ As New FrmNewInvoiceIncrease
        With frm_
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.EditMode
            ' The selected record is identified only by its RowID; a non-numeric value becomes -1.
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormViewMode.FormViewMode_NormalSizeAndDock
                    .MdiParent = My.Forms.FrmMain

                Case Enums.FormViewMode.FormViewMode_MaximizeSizeAndDock
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub ShowViewForm()
        ' Unlike new and edit, the read-only view path performs no permission check.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        '----------------------------------

        Dim frm_ As New FrmNewInvoiceIncrease
        With frm_
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.ViewMode
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormViewMode.FormViewMode_NormalSizeAndDock
                    .MdiParent = My.Forms.FrmMain

                Case Enums.FormViewMode.FormViewMode_MaximizeSizeAndDock
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            End Select
            .Show()
            .Focus()
        End With
    End Sub

#End Region

#Region "Sub: DeleteRecord"

    Private Sub DeleteRecord()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7040, True) = False Then
            Exit Sub
        End If

        Dim CountSelectedRows As Integer = GridEX1.SelectedItems.Count
        If CountSelectedRows = 0 Then Exit Sub

        ' All deletions share one connection and one transaction, so either every selected row is
        ' removed or, after any failure, none are.
        Dim CN As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim CountDeleted As Integer = 0
        Dim IsError As Boolean = False

        ' The connection and transaction are opened before the confirmation prompt. If the user
        ' answers No, Exit Sub still runs the Finally block, which commits an empty transaction
        ' and closes the connection.
        CN.Open()
        Dim TR As SqlClient.SqlTransaction = CN.BeginTransaction
        Dim InvoiceIncrease_ As New SR_DatabaseLayer.Salesroom.InvoiceIncrease(TR, CN)

        With ProgressBarItem1
            .Visible = True
            .Maximum = CountSelectedRows
            .Minimum = 0
            .Value = 0
        End With

        Try
            Dim R = Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف")
            If R = MsgBoxResult.No Then Exit Sub

            ' With three rows selected and the second delete returning False, the grid moves to
            ' that second row, and the rollback in Finally also undoes the first delete, so no
            ' count message appears.
            For Each SelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(SelectedItem.GetRow.Cells("RowID").Value, -1D))

                If InvoiceIncrease_.Delete_(RowID) = True Then
                    CountDeleted += 1
                Else
                    IsError = True
                    GridEX1.MoveTo(SelectedItem.GetRow)
                    Exit Sub
                End If

                ' The progress bar advances once per deleted row, up to the selected count.
                ' Refresh and DoEvents let it redraw inside the loop.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsError = True
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The list is reloaded only after a commit that removed at least one row. After a
            ' rollback the grid is left unchanged and the last error is shown.
            If IsError = False Then
                TR.Commit()
                If CountDeleted > 0 Then
                    Msg.Info("تعداد " & CountDeleted.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
            End If

            ' Cleanup runs on every exit path, including the early exits on No and on a failed
            ' delete.
            CN.Close()
            CN.Dispose()
            TR.Dispose()
            InvoiceIncrease_ = Nothing
            ProgressBarItem1.Visible = False
        End Try

    End Sub

#End Region

#Region "Sub: Load Save Settings"
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Restoring the saved index raises SelectedIndexChanged, which reloads the grid when
            ' the index differs from the current one.
            cboIsActive_InvoiceIncrease.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_InvoiceIncrease
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' The combo setting is saved first, so it is kept even if the next step fails, for
            ' example when no search field is selected and SelectedItem.ToString throws.
            Settings_cboIsActive.Default.cboIsActive_InvoiceIncrease = cboIsActive_InvoiceIncrease.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectInvoiceIncrease = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Passing False here only queries the permission for visibility. The True variant is
            ' used in ShowNewForm, ShowEditForm and DeleteRecord when the action is actually
            ' attempted.
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5040, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6040, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7040, False)

        Catch
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub


#End Region

#Region "Public Sub New()"
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it needs the toolbar control to exist.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the same toolbar skin; any other product keeps the
            ' toolbar's default look.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesCenter
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.DoctorPaziresh
                    UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region


End Class
