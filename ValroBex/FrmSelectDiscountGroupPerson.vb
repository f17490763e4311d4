Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary

Public Class FrmSelectDiscountGroupPerson

#Region " Class Memebers "
    ''' <summary>
    ''' Prefix for every log entry written by this form; each handler appends the name of its own
    ''' routine to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectDiscountGroupPerson\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 for none. Fill_Grid searches
    ''' the reloaded grid for it so the cursor stays on the same record.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result of Select_All. The grid binds to it directly, and SetFastReportDataTable works
    ''' on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only read when AppFormsViewMode is 0; True maximizes the window on load.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter text passed to Select_All. It is set to a match-all condition on load and replaced by
    ''' either search control.
    ''' </summary>
    Private WhereCondition_ As String
#End Region

#Region " Public Properties "
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this does not reload the grid; the new value takes effect on the next Fill_Grid.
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

#Region " Form Events "
    ''' <summary>
    ''' Saves the filter and search-field choices on close. Errors are only logged, so a failed save
    ''' never blocks closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Escape works in two steps: the first press hides an open ucWhere2 panel, and only a
            ' press with the panel hidden closes the form.
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                ' Insert, F2 and F3 only fire when the matching toolbar button is visible.
                ' SetUserAccess ties New and Edit visibility to the user's access, so these
                ' shortcuts follow the same rights as the buttons.
                Case Windows.Forms.Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()

                Case Windows.Forms.Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()

                Case Windows.Forms.Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Changing the active filter reloads at once. This also fires during load when LoadSettings
    ''' assigns the saved index, if that index differs.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_DiscountGroupPerson.SelectedIndexChanged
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
    ''' A double-click goes through the Edit path, so ShowEditForm's own access check still applies
    ''' when the Edit button is hidden.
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
    ''' ucWhere1 stays on screen after a search; ucWhere2 is a pop-up panel that hides itself after
    ''' searching.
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
    ''' Adds every row index to the grid selection so DeleteRecord can act on all rows. The button
    ''' is disabled during the loop and re-enabled in Finally, even if an error occurs.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False

            Dim i As Integer
            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

#End Region

#Region " CRUD Events "
    ''' <summary>
    ''' The order matters here. The grid is filled before the search controls and toolbar are
    ''' loaded, then LoadSettings may refill it by changing the combo, and SetUserAccess runs last
    ''' so the toolbar's own load cannot reset button visibility afterwards.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select


            With UcGridToolBar1
                ' Appending the user's RowID gives each user a separate toolbar identity for this
                ' form, while reports share the form name.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' 1=1 is true for every row, so the first load shows all records allowed by the active
            ' filter.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectDiscountGroupPerson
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
    ''' Public so it can be called from outside this form. It remembers the current record, queries
    ''' with the active filter index and WhereCondition_, rebinds, refreshes the report and chart
    ''' tables, then moves back to the remembered RowID.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Lets the status label repaint before the query blocks the UI thread.
            My.Application.DoEvents()

            ' Must run before the DataSource changes, because rebinding replaces the rows the
            ' current position refers to.
            Set_current_RowID()

            With New Salesroom.DiscountGroupPerson
                dt_ = .Select_All(cboIsActive_DiscountGroupPerson.SelectedIndex, WhereCondition_)
                GridEX1.DataSource = dt_
                SetFastReportDataTable()
                GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Fill_Grid()", Err.Description)

        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.End_)
    End Sub
    ''' <summary>
    ''' Leaves current_RowID at -1 when there is no valid current row, so the Find in Fill_Grid has
    ''' no real record to match.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub

        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A cell that is empty or not numeric yields -1 through the fallback argument.
        current_RowID = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so the removed columns and captions never affect the table bound to the
        ' grid.
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            ' Remove throws if a column is missing from the query result; Fill_Grid's Catch then
            ' logs the error and the report and chart tables are not updated.
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")

            .Item("RowName").Caption = "نام گروه تخفیف"
            .Item("DiscountPercent").Caption = "درصد تخفیف"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            .Remove("Branch_ID")
            .Remove("IsSend")
        End With

        ' The report and chart both receive the same trimmed table.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub
    Private Sub ShowNewForm()
        ' Uses the same access code that SetUserAccess uses for the New button.
        If Salesroom.Functions.IsAccess(5036, True) = False Then Exit Sub

        With New FrmNewDiscountGroupPerson
            .CalledForm_ = Me

            ' View mode 0 optionally makes this form the owner, and mode 1 opens the new form as
            ' an MDI child of FrmMain. Other mode values set neither. The form is shown modeless
            ' either way.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        If Salesroom.Functions.IsAccess(6036, True) = False Then Exit Sub

        ' These guards stop an edit when there is no valid current row to read a RowID from.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewDiscountGroupPerson
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit_
            ' If the cell yields -1, the edit form receives -1 as its RowID.
            .RowID_ = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))

            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Unlike New, Edit and Delete, viewing has no access check.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewDiscountGroupPerson
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View_
            .RowID_ = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))

            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Deletes all selected rows inside one transaction and stops at the first failure. For
    ''' example, with 5 rows selected and the third delete returning False, the counter is 2 but
    ''' both deletes are rolled back, the failing row becomes current, and no count message is
    ''' shown.
    ''' </summary>
    Private Sub DeleteRecord()
        If Salesroom.Functions.IsAccess(7036, True) = False Then Exit Sub

        Dim RecordCount As Integer = GridEX1.SelectedItems.Count
        If RecordCount = 0 Then Exit Sub

        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeletedRowsCounter As Integer = 0
        Dim ErrorOccured As Boolean = False

        ' The connection is opened before the Try, so an open failure is not handled by this
        ' routine's Catch.
        cn.Open()

        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim APur As New Salesroom.DiscountGroupPerson(tr, cn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = RecordCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Answering No exits through Finally, which commits the still-empty transaction and
            ' closes the connection.
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Dim row As Janus.Windows.GridEX.GridEXSelectedItem
            Dim RowID_ As Int64
            For Each row In GridEX1.SelectedItems
                RowID_ = CLng(AmirValidation.Validating.GetNumericValue(row.GetRow.Cells("RowID").Value, -1))

                If APur.Delete_(RowID_) = True Then
                    DeletedRowsCounter += 1
                Else
                    ErrorOccured = True
                    GridEX1.MoveTo(row.GetRow)

                    Exit For
                End If

                ' DoEvents lets the progress bar repaint between deletes.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()

            Next
        Catch ex As Exception
            ErrorOccured = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commit is reached only if every attempted delete succeeded and no exception
            ' occurred. The grid reloads only when at least one row was removed.
            If ErrorOccured = False Then
                tr.Commit()

                If DeletedRowsCounter > 0 Then
                    Msg.Info("تعداد " & DeletedRowsCounter.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If

            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()

            End If

            ' The connection and transaction are released on every path out of the Try, including
            ' the No answer and errors.
            cn.Close()
            cn.Dispose()
            tr.Dispose()
            APur = Nothing

            ProgressBarItem1.Visible = False

        End Try

    End Sub
#End Region

#Region " Form Methods "
    Private Sub LoadSettings()
        Try

            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ' Assigning the saved index can raise SelectedIndexChanged and trigger a second
            ' Fill_Grid during load.
            cboIsActive_DiscountGroupPerson.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_DiscountGroupPerson

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The filter index is saved before the search field. If nothing is selected in the search
    ''' combo, ToString throws after the first save has completed, and only the search field is
    ''' lost.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_DiscountGroupPerson = cboIsActive_DiscountGroupPerson.SelectedIndex
            Settings_cboIsActive.Default.Save()

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectDiscountGroupPerson = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' Access is checked with False here and with True in the action routines. Hiding a
            ' button does not replace the check made when the action runs.
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5036, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6036, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7036, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region " Load Product Settings "
    Public Sub New()

        InitializeComponent()
        ' Must follow InitializeComponent because it uses the toolbar and sets the form icon.
        LoadProductSettings()

    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Only the two listed product values apply a skin; any other value leaves the designer
            ' defaults unchanged.
            Select Case PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_Percent
                    UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
