' Lists measure units in a Janus grid and is the launch point for creating, editing, viewing and
' deleting them. On load it sets window state and toolbar properties, loads rows through
' Fill_Grid, and then restores saved settings and user access. Fill_Grid is the single reload
' path: the active-filter combo, both search panels and a successful delete all go through it, and
' it keeps the current record selected across the reload. Editing and viewing open
' FrmNewMeasureUnit with the current row's RowID. Deletion validates every selected row first,
' then deletes them all inside one SQL transaction.
Imports SR_Common

Public Class FrmSelectMeasureUnit

#Region "Class Scope Declarations"

    ''' <summary>
    ''' Prefix joined to each method's signature text to form the location string written to
    ''' ErrorLog and TraceLog.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectMeasureUnit\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means no row was current.
    ''' </summary>
    Dim current_RowID As Int64 = -1
    ''' <summary>
    ''' Table most recently returned by Select_All and bound to the grid; SetFastReportDataTable
    ''' builds its report table from a copy of it.
    ''' </summary>
    Dim dt_ As New DataTable
    ''' <summary>
    ''' Only read in Workspace view mode during load, so it has to be set before the form is shown.
    ''' </summary>
    Dim IsShowMaximized_ As Boolean = True

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' SQL fragment passed to Select_All on every reload; it starts as "and (1=1)" at load and is
    ''' replaced by whatever clause either search panel reports.
    ''' </summary>
    Dim WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Saves the filter and search-field choices when the form closes; any failure is logged rather
    ''' than shown.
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
    ''' Escape first hides the floating search panel and only closes the form when that panel is
    ''' already hidden. Insert, F2 and F3 work only while the matching toolbar button is visible,
    ''' which ties the shortcuts to the same access checks SetUserAccess applies.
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
    ''' Changing the active filter reloads the grid straight away, including when LoadSettings
    ''' assigns the stored index.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_MeasureUnit.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            ' Both keys are guarded on RowCount so an empty grid is never asked to move.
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
    ''' A double-click goes through the Edit handler, so it is subject to the same access check and
    ''' row guards as the toolbar button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#Region "Toolbar"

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
    ''' Both search panels replace the whole condition rather than adding to it, so the newest
    ''' search is the only filter applied.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The panel is hidden before the reload so it does not cover the grid while data is
        ' fetched.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button stays disabled while row indexes 0 to RowCount-1 are added, and Finally
            ' enables it again even if adding fails.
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


#Region "Defined User Methods"

    Private Sub FormLoadEvents()

        Try

            ' Workspace mode maximizes only when IsShowMaximized is set; MDI mode always uses a
            ' normal window inside the parent.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Workspace
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewMode.MDI
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Adding the current user's RowID to the form name gives each user a separate
                ' name, e.g. FrmSelectMeasureUnit plus 7 becomes FrmSelectMeasureUnit7.
                .UniqName = (Me.Name) & (PublicVariables.CurrentUserInfo_.RowID.ToString)
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that is always true, written in the same "and ..." fragment form as the
            ' search clauses, so the first load returns every row that the active filter allows.
            WhereCondition_ = "and (1=1)"
            ' This first load runs before LoadSettings restores the saved filter index. If the
            ' restored index differs, the combo's change handler loads the grid a second time.
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectMeasureUnit


            ' The search panels and toolbar are initialized after DefaultSearchField is set and
            ' after the grid has a data source.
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


    Sub Fill_Grid()

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)


        Try

            ' The search panel is disabled and the status label is repainted through DoEvents so
            ' the user sees the message during the query; Finally clears both again.
            ucWhere1.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()


            ' Records the current row's RowID before the data source is replaced. Rebinding resets
            ' the grid's position, so without this the selection would jump away on every reload.
            Set_current_RowID()

            Dim tem_ As New SR_DatabaseLayer.Salesroom.MeasureUnit
            dt_ = tem_.Select_All(cboIsActive_MeasureUnit.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_

            ' Runs after binding so the report and chart tables match the rows just loaded. If one
            ' of the named columns is missing, the resulting exception skips the Find below.
            SetFastReportDataTable()


            '------------------------------------------------


            'reset current_RowID by Set_current_RowID()!
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)

    End Sub

    ''' <summary>
    ''' Sets current_RowID from the grid's current row, or leaves it at -1 when there is no current
    ''' row or the row index is negative, such as a non-data row.
    ''' </summary>
    Private Sub Set_current_RowID()

        current_RowID = -1

        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        ' GetNumericValue is given -1 as its fallback, so a RowID cell that cannot be read is
        ' stored the same way as having no row.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)

    End Sub

    ''' <summary>
    ''' Builds the table handed to the toolbar's report and chart features. It works on a copy, so
    ''' removing key, audit-id and sync columns and setting the display captions never changes the
    ''' table the grid is bound to.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            .Item("RowName").Caption = "نام واحد اندازه گیری"

            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"

            .Remove("DefinedBySystem")
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            .Remove("InsertedBy")
            .Remove("UpdatedBy")

            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
            .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
            .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"

            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
            .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"

            .Item("RowUpdateVersion").Caption = "نسخه رکورد"

            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")

        End With

        ' The same trimmed table object is given to both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt

    End Sub

    Private Sub ShowNewForm()

        ' The same access code controls whether the New button is visible in SetUserAccess. Here
        ' the second argument is True, whereas SetUserAccess passes False for its silent
        ' visibility check.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5006, True) = False Then
            Exit Sub
        End If

        ' FormMode_ is left at its default here, unlike edit and view, which set it explicitly.
        ' CalledForm_ gives the child form a reference back to this list.
        Dim F As New FrmNewMeasureUnit
        With F

            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Workspace
                    ' In Workspace mode the child is owned by this form only when the
                    ' IsFormOwnerActive setting is on; in MDI mode it becomes a child of FrmMain
                    ' instead.
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()

        End With

    End Sub

    Private Sub ShowEditForm()

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6006, True) = False Then
            Exit Sub
        End If

        ' Stops when there is no usable current row, so RowID_ is only read from a real data row.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If


        Dim F As New FrmNewMeasureUnit
        With F
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Workspace
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With


    End Sub

    ''' <summary>
    ''' Unlike edit, opening the read-only view has no access check, so it is available whenever a
    ''' data row is current.
    ''' </summary>
    Private Sub ShowViewForm()

        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If


        Dim F As New FrmNewMeasureUnit
        With F
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Workspace
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.MDI
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With


    End Sub


    Private Sub DeleteRecord()
        '1. Check For Access
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7006, True) = False Then
            Exit Sub
        End If

        '2. Get Recorde Count
        Dim RecordCount As Integer
        ' Counts selected items, not the current row, so Delete does nothing unless rows are
        ' selected.
        RecordCount = GridEX1.SelectedItems.Count

        If RecordCount = 0 Then
            Exit Sub
        End If

        '3. Validation
        If Not Validating_Delete() Then
            Exit Sub
        End If

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim CountOfDeletedItems As Integer = 0
        Dim IsDeleteError As Boolean = False
        ' The connection is opened and the transaction begun before the Try, so a failure at this
        ' point is not caught or logged by this method.
        Cn.Open()

        Dim Tr As SqlClient.SqlTransaction = Cn.BeginTransaction
        Dim Tem As New SR_DatabaseLayer.Salesroom.MeasureUnit(Tr, Cn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = RecordCount
            .Minimum = 0
            .Value = 0
        End With


        Try
            Dim Dr As MsgBoxResult

            Dr = AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف")
            ' Answering No leaves through Finally with no error, which commits the empty
            ' transaction, shows no message and closes the connection.
            If Dr = MsgBoxResult.No Then Exit Sub

            For Each SelectedItem_ As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID_Selected_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(SelectedItem_.GetRow.Cells("RowID").Value, -1D)

                ' The loop stops at the first failed delete and moves the grid to that row.
                ' Finally then rolls back the earlier deletes, so with 5 rows selected and the
                ' third failing, nothing is removed even though the count reached 2.
                If Tem.Delete_(RowID_Selected_) Then
                    CountOfDeletedItems = CountOfDeletedItems + 1
                Else
                    IsDeleteError = True
                    GridEX1.MoveTo(SelectedItem_.GetRow)
                    Exit For
                End If

                ' The bar's maximum is the selection count, so after the last successful delete
                ' the value equals the maximum.
                ProgressBarItem1.Value = ProgressBarItem1.Value + 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsDeleteError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The transaction commits only when no delete failed and nothing threw. The grid is
            ' reloaded only if at least one row was actually removed.
            If IsDeleteError = False Then
                Tr.Commit()
                If CountOfDeletedItems > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & CountOfDeletedItems.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            Cn.Close()
            Cn.Dispose()
            Tr.Dispose()
            Tem = Nothing

            ProgressBarItem1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns False at the first selected row that fails the per-row check and moves the grid to
    ''' that row. Rows after it are not checked, and no selection counts as valid.
    ''' </summary>
    Private Function Validating_Delete() As Boolean
        Validating_Delete = True

        For Each SelectedItem_ As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
            Dim RowID_Selected_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(SelectedItem_.GetRow.Cells("RowID").Value, -1D)

            If Validating_Delete_One_Item(RowID_Selected_) = False Then
                Validating_Delete = False
                GridEX1.MoveTo(SelectedItem_.GetRow)
                Exit Function
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns False and shows an error only when the stored record has DefinedBySystem set. A
    ''' RowID that matches no record, or a DefinedBySystem value that cannot be read, is treated as
    ''' deletable.
    ''' </summary>
    Private Function Validating_Delete_One_Item(ByVal RowID_Selected_ As Int64) As Boolean
        Validating_Delete_One_Item = False

        Dim IsDefinedBySystem As Boolean = False

        Dim Tem As New SR_DatabaseLayer.Salesroom.MeasureUnit
        Dim dt As DataTable = Tem.Select_By_RowID(RowID_Selected_)

        If dt.Rows.Count > 0 Then
            IsDefinedBySystem = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("DefinedBySystem"), False)
        End If
        dt = Nothing


        If IsDefinedBySystem Then
            AmirLibrary.Msg.Err("این رکورد توسط سیستم معرفی شده است " & Chr(13) & Chr(10) & "امکان حذف وجود ندارد", "خطا")
            Exit Function
        End If

        Return True
    End Function


    Private Sub LoadSettings()

        Try
            With My.Settings
                'GridEx
                GridEX1.AlternatingColors = .GridEX_AlternatingColorsEnabled
                GridEX1.AlternatingRowFormatStyle.BackColor = .GridEX_AlternatingBackColor
                ' Assigning the saved index raises the combo's change handler, which reloads the
                ' grid when the index changes.
                cboIsActive_MeasureUnit.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_MeasureUnit
            End With

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SaveSettings()

        Try
            'cboIsActive
            Settings_cboIsActive.Default.cboIsActive_MeasureUnit = cboIsActive_MeasureUnit.SelectedIndex
            Settings_cboIsActive.Default.Save()

            'Grid Settings
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectMeasureUnit = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SetUserAccess()

        Try

            ' Visibility is based on the same codes checked again when each action runs, and the
            ' keyboard shortcuts also depend on these flags.
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5006, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6006, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7006, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub
#End Region

#Region "Public Methods"
    Public Sub New()
        InitializeComponent()

        ' Runs after InitializeComponent, because it uses the toolbar control and the form icon,
        ' which must already exist.
        LoadProductSettings()

    End Sub

    Sub LoadProductSettings()
        Try
            ' SmartShop makes no changes; the other two products apply the toolbar skin, and
            ' MelvetiaSkin also replaces the form icon.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SmartShop

                Case Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_GoodMeasureUnit1
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
