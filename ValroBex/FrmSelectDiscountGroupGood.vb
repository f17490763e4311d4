' Lists discount groups for goods in a grid and lets the user add, edit, view, search and delete
' them. Fill_Grid is the single reload path: it queries with the active-filter combo index and
' WhereCondition_, binds the grid, hands a trimmed copy to the toolbar for reports and charts,
' then re-selects the row that was current before. Add, edit and view open FrmNewDiscountGroupGood
' in different modes. Delete runs every selected row inside one SQL transaction. Filter choices
' and access rights are applied on load and the filter settings are saved on close.
Imports AmirLibrary.AmirValidation
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom


Public Class FrmSelectDiscountGroupGood
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectDiscountGroupGood\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to find that row again in the new data.
    ''' </summary>
    Private current_RowID As Int64 = (-1)
    ''' <summary>
    ''' Table from the last Select_All; the grid is bound to it directly, and the report table is
    ''' built from a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only matters when the app view mode is Maximized; setting it False keeps this form in normal
    ''' size even then.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value

        End Set
    End Property
    Private WhereCondition_ As String

    ''' <summary>
    ''' Anything set here before the form loads is replaced by FormLoadEvents, which resets it to an
    ''' always-true clause.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

    ''' <summary>
    ''' Persists the active-filter choice and the default search field so LoadSettings and
    ''' FormLoadEvents can restore them next time.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts follow the toolbar buttons' visibility, which SetUserAccess sets from the user's
    ''' rights, so a hidden button's key does nothing.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' The first Escape only hides an open search panel; a second Escape closes the
                    ' form.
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
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' This also fires when LoadSettings sets the saved index, so a restored filter that differs
    ''' from the designer default reloads the grid a second time during load.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_DiscountGroupGood.SelectedIndexChanged
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The row-count guard keeps End and Home from moving on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
        End Select
    End Sub

    ''' <summary>
    ''' Goes through ShowEditForm, so its access check and row guards still apply.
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
        ' Toggles the floating search panel; ucWhere1 is the inline one and stays visible.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The clause from the search control replaces the previous filter outright; filters are
        ' not combined.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' Hidden before reloading so the panel closes once a search is run from it.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    ''' <summary>
    ''' The button stays disabled while rows are added to the selection and is re-enabled in Finally
    ''' even if adding fails; errors in between are ignored.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Me.btnSelectAll.Enabled = False
            ' Rows are added by position from 0 to RowCount - 1, so a grid with 5 rows gets
            ' indexes 0 through 4.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            Me.btnSelectAll.Enabled = True
        End Try
    End Sub

#Region " Methods "

    ''' <summary>
    ''' Load order matters: the toolbar needs its owner and connection before its UserControl_Load,
    ''' and SetUserAccess runs last so the toolbar's own load cannot reset the button visibility it
    ''' sets.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Maximized applies only when IsShowMaximized_ is True; any other mode leaves the
            ' designer window state.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Maximized
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewMode.Normal
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With

            ' An always-true clause, so the first load shows every row allowed by the active
            ' filter.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectDiscountGroupGood
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            ' Runs after the first Fill_Grid; see the combo handler for the reload this can
            ' trigger.
            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Public, so another form holding a reference to this one can call it to refresh the list.
    ''' </summary>
    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.StartOfRutine)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Lets the status text paint before the query blocks the UI thread.
            My.Application.DoEvents()

            ' Must run before the grid is rebound, while CurrentRow still points into the old
            ' data.
            Set_current_RowID()

            Dim dc As New SR_DatabaseLayer.Salesroom.DiscountGroupGood

            ' The filter combo's SelectedIndex is passed as-is together with the where clause; the
            ' index order of the combo items is what Select_All receives.
            dt_ = dc.Select_All(cboIsActive_DiscountGroupGood.SelectedIndex, WhereCondition_)
            GridEX1.DataSource = dt_

            SetFastReportDataTable()
            ' Selects the first row whose RowID equals the saved value; when it is -1 or the row
            ' was deleted, no row matches and the selection stays where rebinding left it.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even when the query fails, so the status text is cleared and searching is
            ' re-enabled.
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.EndOfRutine)
    End Sub

    ''' <summary>
    ''' Resets to -1 first so any early exit leaves the "no row" value rather than a stale ID.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = (-1)
        ' RowCount is never below zero, so the CurrentRow and RowIndex checks are what stop an
        ' empty or header-only state.
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    ''' <summary>
    ''' Gives the toolbar's report and chart tools the loaded data with captions for display and
    ''' without internal columns.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        ' Works on a copy so removing columns here does not change the table the grid is bound to.
        Dim dt As DataTable = dt_.Copy

        With dt.Columns
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")
            .Item("RowName").Caption = "نام گروه تخفیف"
            .Item("DiscountPercent").Caption = "درصد تخفیف"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            ' DataColumnCollection.Remove throws when a column is missing, so if Select_All stops
            ' returning any of these columns Fill_Grid logs an error after the grid was already
            ' bound.
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With


        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' The access check takes True here, while SetUserAccess calls the same code with False only to
    ''' set button visibility.
    ''' </summary>
    Private Sub ShowNewForm()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(5037, True) Then Exit Sub

        Dim myForm As New FrmNewDiscountGroupGood
        With myForm
            .CalledForm_ = Me
            ' In Maximized mode the child is owned by this form only when IsFormOwnerActive is
            ' set; in Normal mode it becomes an MDI child of the main form instead.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.Normal
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub ShowEditForm()
        ' Rights are checked before the row guards, so a user without the right sees its outcome
        ' even on an empty grid.
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(6037, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim myForm As New FrmNewDiscountGroupGood
        With myForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            ' Passes -1 when the RowID cell cannot be read as a number.
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.Normal
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Unlike add, edit and delete, viewing has no access check, and this is the only path the F3
    ''' shortcut reaches.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim myForm As New FrmNewDiscountGroupGood
        With myForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case Enums.AppFormsViewMode.Normal
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' All selected rows are deleted in one transaction: one failure rolls back every delete
    ''' already made, so it is all or nothing.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(7037, True) Then Exit Sub

        Dim SelectedItemsCount As Integer = GridEX1.SelectedItems.Count
        If SelectedItemsCount = 0 Then Exit Sub

        Dim cn As New SqlClient.SqlConnection(CnString)
        Dim delete_Count As Integer = (0)
        Dim ErrorExists As Boolean = False
        ' The connection and transaction are opened before the user confirms; answering No still
        ' runs Finally, which commits an empty transaction and shows no message because
        ' delete_Count is 0.
        cn.Open()

        Dim myTrans As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim dc As New SR_DatabaseLayer.Salesroom.DiscountGroupGood(myTrans, cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedItemsCount
            .Minimum = 0
            .Value = 0
        End With

        Try

            ' Exit Sub inside Try still runs Finally, so the connection is always closed and the
            ' progress bar hidden.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            For Each RowIndex As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(RowIndex.GetRow.Cells("RowID").Value, -1)
                ' A False result counts as a failure just like an exception; for example, with 3
                ' rows selected and the second failing, the first delete is rolled back and
                ' nothing is removed.
                If dc.Delete_(RowID) Then
                    delete_Count += 1
                Else
                    ErrorExists = True
                    GridEX1.MoveTo(RowIndex.GetRow)
                    ' Leaves the loop with the failing row made current so the user can see which
                    ' one it was.
                    Exit Sub
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            ErrorExists = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The grid is reloaded only when something was actually deleted.
            If Not ErrorExists Then
                myTrans.Commit()
                If delete_Count > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & delete_Count.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                ' Shows the last error stored in LastErrorDesc_; a False result from Delete_ sets
                ' no description here.
                myTrans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn.Dispose()
            myTrans.Dispose()
            dc = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Errors are logged and leave the designer defaults in place.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Restores the filter index saved by SaveSettings when the form last closed.
            cboIsActive_DiscountGroupGood.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_DiscountGroupGood

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The filter index is saved first, so it is kept even if the search-field step throws.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_DiscountGroupGood = cboIsActive_DiscountGroupGood.SelectedIndex
            Settings_cboIsActive.Default.Save()

            ' Throws when no search field is selected; the exception is caught and logged.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectDiscountGroupGood = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The same three access codes gate ShowNewForm, ShowEditForm and DeleteRecord.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5037, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6037, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7037, False)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Product names other than the two listed keep the designer icon and toolbar skin.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Sales_Visitor_Distribution
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Melvetia_
                    Me.Icon = My.Resources.MelvetiaSkin_Percent
                    UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Called after InitializeComponent because LoadProductSettings touches the icon and toolbar,
    ''' which must exist first.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
#End Region

End Class
