Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary.AmirValidation.Validating

''' <summary>
''' Lists coding-system rows from SR_DatabaseLayer's CodingSystems in a Janus grid, filtered by the
''' active-state combo and a where-clause fragment from two search controls, and opens
''' FrmNewCodingSystems to add, edit or view a row. Every reload goes through Fill_Grid. It
''' remembers the current row's RowID, refetches, hands a trimmed copy of the table to the toolbar
''' for reports and charts, then tries to reselect that RowID. Deletion first checks that no
''' selected row is system-defined, then deletes all of them inside one SQL transaction, which is
''' rolled back if any delete fails. Load wires the toolbar, fills the grid and restores saved
''' settings, and closing saves the combo index and the default search field.
''' </summary>
Public Class FrmSelectCodingSystems

    ''' <summary>
    ''' Prefix for every location string this form writes to ErrorLog and TraceLog.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectCodingSystems\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to put the cursor back after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last table returned by Select_All; it is bound to the grid and copied for reports and
    ''' charts.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only at load, and only in Normal view mode.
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

    'Search Clausre
    Private WhereCondition_ As String
    ''' <summary>
    ''' Filter passed unchanged to Select_All. Load resets it to "and (1=1)", which matches every
    ''' row, and each search control's Search_Click overwrites it before reloading. A value set from
    ''' outside takes effect only at the next Fill_Grid.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#Region " Private Event "
    ''' <summary>
    ''' Errors are logged and not raised, so a settings failure never stops the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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
    ''' <summary>
    ''' Escape first hides the floating search panel and closes the form only when that panel is
    ''' already hidden. Insert, F2 and F3 do nothing while the matching toolbar button is hidden, so
    ''' the New and Edit keys follow the visibility SetUserAccess gives those buttons.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                    Exit Sub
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Any index change reloads at once, including the one LoadSettings makes while the form is
    ''' loading.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_CodingSystems.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' Double-click takes the Edit path, so the edit access check applies here too.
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
    ''' <summary>
    ''' Only ucWhere2 is toggled; ucWhere1 stays on the form at all times.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' Unlike ucWhere1, this panel hides itself before the reload.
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
    ''' The button is disabled while rows are added one index at a time and re-enabled in Finally
    ''' even if adding fails.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

#End Region

#Region " Private Methods "
    '=================================================
    'Sub FormLoadEvents
    '   * Form Losd Events
    '=================================================
    Private Sub FormLoadEvents()
        ' Order matters here. The toolbar properties are set before
        ' UcGridToolBar1.UserControl_Load runs. The first Fill_Grid uses the combo's designer
        ' index, and LoadSettings then restores the saved index, which reloads again if it
        ' differs.
        Try
            '_____Set Form ViewMode_____
            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormsViewMode.Normal
                    ' In MDI mode the form is never maximized, whatever IsShowMaximized says.
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case SR_Common.Enums.FormsViewMode.MDI
                    Me.WindowState = FormWindowState.Normal
            End Select
            '_____
            With UcGridToolBar1
                ' UniqName combines the form name with the current user's RowID, so each user gets
                ' a distinct name, while UniqNameReport is the same for all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Starts with a condition that matches every row, so the first load shows everything
            ' allowed by the combo.
            WhereCondition_ = "and (1=1)"
            'Set Gird Columns
            Fill_Grid()

            ' The saved default field is assigned before ucWhere1.UserControl_Load runs;
            ' SaveSettings writes the same setting on close.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectCodingSystems
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            LoadSettings()

            ' Runs last, after UcGridToolBar1.UserControl_Load, and sets the New, Edit and Delete
            ' button visibility.
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    '=================================================
    'Sub Fill_Grid
    '   * Fill Grid
    '=================================================
    Public Sub Fill_Grid()
        ' Start and end trace entries bracket the whole reload, including failures caught below.
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.StartOfFunc)
        Try
            ' The search button is disabled and a status text is shown while querying. DoEvents
            ' lets the label paint before the blocking call, and Finally restores both even when
            ' the query fails.
            ucWhere1.btnSearch_Enabled = False

            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' This must run before DataSource is replaced, while CurrentRow still points at the
            ' old data.
            Set_current_RowID()

            Dim obj As New SR_DatabaseLayer.Salesroom.CodingSystems
            ' The combo's SelectedIndex is passed as the active-state filter, together with the
            ' current where fragment.
            dt_ = obj.Select_All(cboIsActive_CodingSystems.SelectedIndex, WhereCondition_)

            GridEX1.DataSource = dt_

            'Set Fast Report DataTable for print
            SetFastReportDataTable()

            ' Example: if RowID 12 was current and is still in the new result, the cursor lands on
            ' it again. With -1, or a row that was filtered out or deleted, nothing matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.EndOfFunc)
    End Sub
    '=================================================
    'Sub Set_current_RowID
    '   * Set current_RowID
    '=================================================
    Private Sub Set_current_RowID()
        ' Starts at -1, so any early exit leaves "no row". A cell that isn't numeric also yields
        ' -1 through GetNumericValue's fallback.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
    End Sub
    '=================================================
    'Sub SetFastReportDataTable
    '   * Set Fast Report DataTable for print
    '=================================================
    Private Sub SetFastReportDataTable()
        ' The table is copied so that changing captions and removing columns for printing leaves
        ' the grid-bound dt_ untouched. The same copy feeds both FastReport and the chart.
        Dim dataTable_ As DataTable = dt_.Copy
        With dataTable_.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Item("RowName").Caption = "نام سیستم کدینگ"
            ' Remove throws if a column is missing, and so does setting a caption on one. That
            ' throw lands in Fill_Grid's catch after the grid is bound, so the reselect by RowID
            ' is skipped.
            .Remove("DefinedBySystem")
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        '
        UcGridToolBar1.DataTableFastReport = dataTable_
        UcGridToolBar1.DataTableChart = dataTable_
    End Sub

    '=================================================
    'Sub ShowNewForm
    '   * Show New Form
    '=================================================
    Private Sub ShowNewForm()
        ' Access is checked again here, with the same code SetUserAccess uses for the New button.
        If Not Salesroom.Functions.IsAccess(5007, True) Then Exit Sub

        ' FormMode_ isn't set here, so the new form opens in its own default mode. It is shown
        ' non-modally, owned by this form only when IsFormOwnerActive is set, or made a child of
        ' FrmMain in MDI mode.
        Dim frm_ As New FrmNewCodingSystems

        With frm_
            .CalledForm_ = Me

            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormsViewMode.Normal
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case SR_Common.Enums.FormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Needs edit access and a real current row; group or empty positions give a negative RowIndex
    ''' and are ignored.
    ''' </summary>
    Private Sub ShowEditForm()
        If Not Salesroom.Functions.IsAccess(6007, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm_ As New FrmNewCodingSystems
        With frm_
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            ' If the RowID cell isn't numeric, -1 is passed on.
            .RowID_ = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormsViewMode.Normal
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case SR_Common.Enums.FormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Same guards as edit, but with no access check.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm_ As New FrmNewCodingSystems
        With frm_
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = CType(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormsViewMode.Normal
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case SR_Common.Enums.FormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Needs delete access and at least one selected row. Every selected row must pass
    ''' Validating_Delete, and the user must confirm, before any delete runs.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not Salesroom.Functions.IsAccess(7007, True) Then Exit Sub

        Dim selectedItems_Count As Integer = GridEX1.SelectedItems.Count
        If selectedItems_Count = 0 Then Exit Sub

        If Not Validating_Delete() Then Exit Sub

        'Create new Connection
        Dim cn_ As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim deleteCount_ As Integer = 0
        Dim IsError_ As Boolean = False

        cn_.Open()

        Dim tr As SqlClient.SqlTransaction = cn_.BeginTransaction
        Dim obj_ As New SR_DatabaseLayer.Salesroom.CodingSystems(tr, cn_)
        Dim RowID_Selected_ As Int64

        With ProgressBarItem1
            .Visible = True
            .Maximum = selectedItems_Count
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Answering No exits inside the Try, but Finally still runs. With deleteCount_ at 0 it
            ' commits an empty transaction and shows no message and does no reload.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            For Each selected_Item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                RowID_Selected_ = CType(GetNumericValue(selected_Item.GetRow.Cells("RowID").Value, -1), Int64)
                ' A failed delete stops the loop and moves the grid to that row. Example: five
                ' rows are selected and the third fails; deleteCount_ is 2, but the rollback
                ' undoes both deletes and no count message appears.
                If obj_.Delete_(RowID_Selected_) Then
                    deleteCount_ = deleteCount_ + 1
                Else
                    IsError_ = True
                    GridEX1.MoveTo(selected_Item.GetRow)
                    Exit For
                End If
                ' The progress bar advances once per deleted row, and Refresh plus DoEvents keep
                ' it painted during the loop.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            IsError_ = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The message and reload happen only after a commit that removed at least one row.
            If Not IsError_ Then
                tr.Commit()

                If deleteCount_ > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & deleteCount_.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' The connection is closed and everything released on every path, success or rollback.
            cn_.Close()
            cn_.Dispose()
            tr.Dispose()
            obj_ = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks the selected rows in grid selection order, stops at the first one that fails, and
    ''' moves the cursor there.
    ''' </summary>
    Private Function Validating_Delete() As Boolean
        Validating_Delete = True
        Dim RowID_Selected_ As Int64
        For Each selected_Item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
            RowID_Selected_ = CType(GetNumericValue(selected_Item.GetRow.Cells("RowID").Value, -1), Int64)
            If Not Validating_Delete_One_Item(RowID_Selected_) Then
                Validating_Delete = False
                GridEX1.MoveTo(selected_Item.GetRow)
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' The row is read fresh by RowID. If no row comes back, it counts as deletable. A
    ''' DefinedBySystem value that can't be read as Boolean falls back to False.
    ''' </summary>
    Private Function Validating_Delete_One_Item(ByVal RowID_Selected_ As Int64) As Boolean
        Validating_Delete_One_Item = False
        Dim definedBySystem As Boolean = False

        'Validating For Salesroom.CodingSystems where RowID_Selected_
        '=========================================
        Dim dt_T As DataTable
        Dim obj_T As New SR_DatabaseLayer.Salesroom.CodingSystems
        dt_T = obj_T.Select_By_RowID(RowID_Selected_)
        If dt_T.Rows.Count > 0 Then
            definedBySystem = GetBooleanValue(dt_T.Rows(0)("DefinedBySystem"), False)
        End If
        dt_T = Nothing
        '=========================================
        If definedBySystem Then
            AmirLibrary.Msg.Err("این رکورد توسط سیستم معرفی شده است " & vbCrLf & "امکان حذف وجود ندارد", "خطا")
            Exit Function
        End If

        Validating_Delete_One_Item = True
    End Function

    '=================================================
    'Sub LoadSettings
    '   * Load User_Settings
    '=================================================
    Private Sub LoadSettings()
        Try
            ' Alternating colours come from application settings, and the combo index from its own
            ' settings class.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Changing the index here fires cboIsActive_SelectedIndexChanged, which reloads the
            ' grid.
            cboIsActive_CodingSystems.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_CodingSystems

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub
    '=================================================
    'Sub SaveSettings
    '   * Save User_Settings
    '=================================================
    Private Sub SaveSettings()
        Try
            ' Each setting is saved right after it is assigned, so the combo index persists even
            ' if the search-field step below throws.
            Settings_cboIsActive.Default.cboIsActive_CodingSystems = cboIsActive_CodingSystems.SelectedIndex
            Settings_cboIsActive.Default.Save()
            '_____Save _ucWhere1 Default SearchField_
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectCodingSystems = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
            '________________________

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    '=================================================
    ' General RutineSubs
    '=================================================
    '=================================================
    'Sub SetUserAccess
    '   * SetUserAccess
    '=================================================
    Private Sub SetUserAccess()
        ' The same access codes are checked again inside ShowNewForm, ShowEditForm and
        ' DeleteRecord. The View button's visibility isn't touched here.
        Try
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5007, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6007, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7007, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "----- Constructor -----"
    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it uses UcGridToolBar1 and the
    ''' form's Icon.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Load ProductSettings Like Icon ,Skin,...
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.


    End Sub
    ''' <summary>
    ''' The Moshtari product changes nothing. Salesroom applies the toolbar skin, and Melvetia also
    ''' swaps in its own form icon.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Moshtari

                Case SR_Common.Enums.ProductName.Salesroom

                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_CodingSystem

                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
#End Region
End Class
