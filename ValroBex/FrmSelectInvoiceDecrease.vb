' Lists invoice-decrease records in a Janus grid. The list is filtered by the active-state combo
' and by a WHERE fragment from two search controls. The form opens FrmNewInvoiceDecrease to add,
' edit or view a record, and deletes selected rows inside one SQL transaction. Fill_Grid is the
' single reload path, called at load, on combo change, on each search and after a delete. The
' methods share dt_ (the last loaded table), WhereCondition_ (the current filter) and
' current_RowID (the record to reselect after a reload). Combo and search-field choices are
' restored at load and saved on close.
Imports SR_DatabaseLayer
Imports SR_Common
Imports AmirLibrary

Public Class FrmSelectInvoiceDecrease
    ''' <summary>
    ''' Prefix written into every error and trace log entry so the failing routine can be located.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectInvoiceDecrease\"
    ''' <summary>
    ''' RowID of the grid's current row, captured just before a reload so Fill_Grid can move back to
    ''' the same record afterwards; -1 means none.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Table returned by the last Select_All; bound to the grid and copied, never altered, for
    ''' reports and charts.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only in FormLoadEvents under view mode 0, so it must be set before the form loads to
    ''' have any effect.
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
    ''' SQL fragment passed to Select_All; each search replaces it whole rather than adding to it.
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
    ''' <summary>
    ''' A failed save is only logged, so closing the form is never blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape first hides the floating search panel if it is open, and closes the form only on the
    ''' next press. Insert, F2 and F3 act only when the matching toolbar button is visible, so a
    ''' button hidden by SetUserAccess can't be reached by keyboard.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                        Exit Sub
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                Case Keys.Insert            'new
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2                'edit
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3                'view
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Any index change reloads the grid, including the one made by LoadSettings during load.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles cboIsActive_InvoiceDecrease.SelectedIndexChanged
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' Guarded on RowCount so an empty grid is never asked to move.
    ''' </summary>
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
    ''' Behaves exactly like the Edit button, including its 6041 access check.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, _
                                       ByVal e As Janus.Windows.GridEX.RowActionEventArgs) _
                                        Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, _
                                      ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                      Handles GridEX1.ColumnButtonClick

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
    ''' <summary>
    ''' Toggles the floating search panel; its own Search or Close hides it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
    ''' <summary>
    ''' Replaces the filter and reloads while leaving the panel state as it is; ucWhere2 below also
    ''' hides itself first.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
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

    ''' <summary>
    ''' The button is disabled while the loop runs and re-enabled in Finally even if adding fails;
    ''' inner errors are swallowed. With 3 rows, indexes 0, 1 and 2 are added.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Dim i As Int32
            Try
                btnSelectAll.Enabled = False
                For i = 0 To GridEX1.RowCount - 1
                    GridEX1.SelectedItems.Add(i)
                Next
            Catch ex As Exception
            End Try
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized_ is set; mode 1 always uses Normal.
            Select Case My.Settings.AppFormsViewMode
                Case 0      'Windows form
                    If IsShowMaximized_ Then
                         Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1      'Mdi form
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Appends the user's RowID to the form name, so each user gets a separate key,
                ' e.g. the form name followed by 12 for user 12.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' A condition that is always true, so the first load is unfiltered.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ' The saved default search field is assigned before ucWhere1.UserControl_Load so it is
            ' in place when the control loads.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectInvoiceDecrease
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            ' Runs after the first Fill_Grid; if the restored combo index differs from the
            ' designer's, SelectedIndexChanged triggers a second reload.
            LoadSettings()
            ' Applied last, hiding toolbar buttons the user lacks rights for.
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Disables searching and shows a status text, and DoEvents lets the label paint before the
    ''' query blocks. It then remembers the current RowID, reloads with the combo index and
    ''' WhereCondition_, rebinds, refreshes report tables and seeks back to that RowID. Finally
    ''' clears the label and re-enables search even after an error.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineStart)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            '
            Set_current_RowID()

            Dim mySelect As New Salesroom.InvoiceDecrease
            ' SelectedIndex is -1 when nothing is selected, and that value is passed on as it
            ' stands.
            dt_ = mySelect.Select_All(cboIsActive_InvoiceDecrease.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            '
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineEnd)
    End Sub
    Private Sub Set_current_RowID()
        ' Reset first, so each early exit below leaves -1.
        current_RowID = -1
        '
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so removing columns leaves the grid-bound dt_ intact. Removing a column
        ' that isn't there throws; the exception reaches Fill_Grid's Catch and skips its
        ' repositioning Find.
        Dim dt As DataTable = dt_.Copy()
        With dt.Columns
            .Remove("RowID")                    'for performance improvement, do not send it to fastreport and chart
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")

            ' Captions become the column headers seen in reports and charts.
            .Item("RowName").Caption = "نوع کسورات"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            .Remove("IsSend")
        End With
        ' The same copy feeds both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub
    Private Sub ShowNewForm()
        ' 5041 is the same code SetUserAccess uses for the New button.
        If Not Salesroom.Functions.IsAccess(5041, True) Then Exit Sub
        '
        Dim NewForm As New FrmNewInvoiceDecrease
        With NewForm
            .CalledForm_ = Me

            ' The form opens modeless, so the list stays usable. In mode 0 it is owned by this
            ' form only when IsFormOwnerActive is set. In mode 1 it becomes an MDI child of
            ' FrmMain.
            Select Case My.Settings.AppFormsViewMode
                Case 0      'Windows form
                    If My.Settings.IsFormOwnerActive Then       'Do not hide the parent form (opned as ShowDialog)
                        .Owner = Me
                    End If
                Case 1      'Mdi form
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        ' Needs access 6041 and a real current row; the RowID passed on is -1 when the cell isn't
        ' numeric.
        If Not Salesroom.Functions.IsAccess(6041, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '
        Dim EditForm As New FrmNewInvoiceDecrease
        With EditForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.EditMode
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case 0      'Windows form
                    If My.Settings.IsFormOwnerActive Then       'Do not hide the parent form (opned as ShowDialog)
                        .Owner = Me
                    End If
                Case 1      'Mdi form
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Has no access check, so viewing is allowed whenever a row is current.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '
        Dim ViewForm As New FrmNewInvoiceDecrease
        With ViewForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewMode
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case 0      'Windows form
                    If My.Settings.IsFormOwnerActive Then       'Do not hide the parent form (opned as ShowDialog)
                        .Owner = Me
                    End If
                Case 1      'Mdi form
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' The connection and transaction are opened before the confirmation prompt. Answering No exits
    ''' inside Try, so Finally still commits the empty transaction, shows no message because
    ''' DeletedCount is 0, and closes the connection.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not Salesroom.Functions.IsAccess(7041, True) Then Exit Sub
        If GridEX1.SelectedItems.Count = 0 Then Exit Sub
        '
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeletedCount As Integer = 0
        Dim ErrCheck As Boolean = False
        cn.Open()
        Dim Trn As SqlClient.SqlTransaction = cn.BeginTransaction()
        Dim InvoiceDecrease_ As New Salesroom.InvoiceDecrease(Trn, cn)
        '
        ProgressBarItem1.Visible = True
        ' The bar counts selected rows, so it ends full only when every delete succeeds.
        ProgressBarItem1.Maximum = GridEX1.SelectedItems.Count
        ProgressBarItem1.Minimum = 0
        ProgressBarItem1.Value = 0
        '
        Try
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            '
            For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID_ As Int64 = CLng(AmirValidation.Validating.GetNumericValue(row.GetRow.Cells("RowID").Value, -1))
                If InvoiceDecrease_.Delete_(RowID_) Then
                    DeletedCount += 1
                Else
                    ErrCheck = True
                    GridEX1.MoveTo(row.GetRow)
                    Exit For
                End If
                '
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' DoEvents lets the progress bar repaint between deletes.
                My.Application.DoEvents()
            Next
            '
        Catch ex As Exception
            ErrCheck = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub DeleteRecord()", Err.Description)
        Finally
            Try
            ' Commits only when no row failed and no exception was raised. The grid is reloaded
            ' only if something was actually deleted; a rollback shows the last logged error
            ' instead.
            If ErrCheck = False Then
                Trn.Commit()
                If DeletedCount > 0 Then
                    Msg.Info("تعداد " + DeletedCount.ToString() + " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
            End If
            Finally
            ' Inner Finally always closes and disposes the connection and transaction and hides
            ' the progress bar, whichever branch ran.
            cn.Close()
            cn.Dispose()
            Trn.Dispose()
            InvoiceDecrease_ = Nothing
            '
            ProgressBarItem1.Visible = False
            End Try
        End Try
    End Sub
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Setting the index here fires cboIsActive_SelectedIndexChanged and so Fill_Grid when
            ' the value changes.
            cboIsActive_InvoiceDecrease.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_InvoiceDecrease
            '
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_InvoiceDecrease = cboIsActive_InvoiceDecrease.SelectedIndex
            Settings_cboIsActive.Default.Save()
            '
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectInvoiceDecrease = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' Passing False only tests the right; the codes match those checked in ShowNewForm,
            ' ShowEditForm and DeleteRecord. The View button isn't touched here.
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5041, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6041, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7041, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent because it uses UcGridToolBar1, which exists only after
        ' that call.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' POS and SalesRoom apply the same skin; any other product keeps the toolbar's default
            ' look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.POS
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesRoom
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
