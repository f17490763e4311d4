' Lists temporarily held warehouse document headers of one invoice type in a Janus grid and lets
' the user filter, delete or restore them. Fill_Combo binds the type combo first, because
' Fill_Grid queries by its selected value together with WhereCondition_ and then tries to reselect
' the row that was current before the reload. After the first load, a flag lets combo changes
' recompute the restore button's visibility in SetUserAccess and then reload the grid. Deletion
' runs all selected rows through one SQL transaction, and restoring marks a row as restored in its
' own transaction before opening FrmNewWhDoc for it. The chosen search field is saved on close and
' read back on the next load.
Imports DevComponents.DotNetBar
Imports System.ServiceModel
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary.AmirValidation
Public Class FrmSelectWhDocHTemp
    ''' <summary>
    ''' Prefix for the ErrorLog and TraceLog location strings; each routine appends its own
    ''' signature to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmSelectWhDocHTemp" & "\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means none, so the Find after
    ''' rebinding matches nothing.
    ''' </summary>
    Dim current_RowID As Int64 = -1
    ''' <summary>
    ''' Result of the last Select_All, bound as the grid's DataSource and replaced on every
    ''' Fill_Grid.
    ''' </summary>
    Dim dt_ As New DataTable

    ''' <summary>
    ''' Set by the caller before the form loads; a value above -1 makes Fill_Combo preselect that
    ''' type and disable the combo, locking the form to one document type.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1


    ''' <summary>
    ''' Stays False until FormLoadEvents has run the first Fill_Grid, so SelectedIndexChanged events
    ''' raised while Fill_Combo binds the combo do not start queries or access checks early.
    ''' </summary>
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; mode 1 always opens the form in normal state.
    ''' </summary>
    Dim IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ''' <summary>
    ''' SQL fragment passed to Select_All; it is reset to "and (1=1)" at load, which adds no
    ''' restriction, and is replaced by the text from either search control.
    ''' </summary>
    Dim WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
    '------------------------------------------------------ This_FormClosed
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Errors while saving are logged and not raised, so closing the form is never blocked.
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed" , Err.Description)
        End Try
    End Sub
    '------------------------------------------------------ This_Form_Load
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    '------------------------------------------------------ ThisForm_KeyDown
    Private Sub ThisForm_KeyDown(ByVal sender As [Object], ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape first hides an open ucWhere2 panel and closes the form only on the next
            ' press; Insert, F2 and F3 act only while the matching toolbar button is visible.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case System.Windows.Forms.Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case System.Windows.Forms.Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case System.Windows.Forms.Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As [Object], ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Both jumps are guarded by RowCount so an empty grid is never moved.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case System.Windows.Forms.Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick

    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click

    End Sub


    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click

    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click

    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the second search panel; its Search and Close handlers hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' ucWhere1 stays on screen after a search, while ucWhere2 hides itself before the reload.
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
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change Then
            ' Access runs before the reload so the restore button already matches the newly
            ' selected type.
            SetUserAccess()
            Fill_Grid()
        End If
    End Sub
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled to stop re-entry during the loop; Finally re-enables it even
            ' if adding fails, and the exception itself is swallowed.
            btnSelectAll.Enabled = False
            ' Adds every row index to the selection; with 3 rows it adds 0, 1 and 2.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
    Private Sub btnRestoreWhDocHTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRestoreWhDocHTemp.Click
        ' Checks the same permission that SetUserAccess uses for the button's visibility, here
        ' with True as the second argument; a failed check returns before anything changes, and
        ' types outside these four skip the check.
        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case SR_Common.Enums.Fix_WhDocType2.WhDoc_SellFactor
                If Not Functions.IsAccess(SR_Common.Enums.UserPermissions.Access_CreateNew_SellFactor_AfterSave, True) Then Return
            Case SR_Common.Enums.Fix_WhDocType2.WhDoc_PreSellFactor
                If Not Functions.IsAccess(SR_Common.Enums.UserPermissions.Access_CreateNew_PreSellFactor_AfterSave, True) Then Return
            Case SR_Common.Enums.Fix_WhDocType2.WhDoc_ReturnSell
                If Not Functions.IsAccess(SR_Common.Enums.UserPermissions.Access_CreateNew_ReturnSellFactor_AfterSave, True) Then Return
            Case SR_Common.Enums.Fix_WhDocType2.WhDoc_BuyFactor
                If Not Functions.IsAccess(SR_Common.Enums.UserPermissions.Access_CreateNew_BuyFactor_AfterSave, True) Then Return
        End Select

        ' A current data row is required; any of these three cases leaves the method without
        ' touching the database.
        If GridEX1.RowCount = 0 Then Return
        If GridEX1.CurrentRow Is Nothing Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        ' A missing or non-numeric RowID cell becomes -1.
        Dim WhDocHTemp_ID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        Dim obj As New SR_DatabaseLayer.Temporary.WhDocHTemp
        ' Re-reads the row from the database so a row removed since the grid was filled is
        ' reported instead of restored.
        Dim dt As DataTable = obj.Select_By_RowID(WhDocHTemp_ID)
        obj = Nothing
        If dt.Rows.Count = 0 Then
            AmirLibrary.Msg.Err("رکورد انتخاب شده در پایگاه داده یافت نشد", "خطا")
            Return
        End If
        ' Separate connection and transaction for the status change; it commits only when the
        ' update returns True, exceptions are swallowed, and Finally closes the connection before
        ' the form below is opened either way.
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Try
            cn.Open()
            Dim trans As SqlClient.SqlTransaction = cn.BeginTransaction()
            With New SR_DatabaseLayer.Temporary.WhDocHTemp(trans, cn)
                If .Update_Fix_WhDocHTempType_ID(WhDocHTemp_ID, Fix_WhDocHTempType.Restored_ByUser) Then
                    trans.Commit()
                Else
                    trans.Rollback()
                End If
            End With
        Catch ex As Exception
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
        With New FrmNewWhDoc
            .WhDocHTemp_ID_ = WhDocHTemp_ID
            ' Fix_WhDocType1_ID_ first receives the raw type2 value and is overwritten below only
            ' for the four mapped types.
            .Fix_WhDocType1_ID_ = cboFix_WhDocType2_ID.SelectedValue
            .Fix_WhDocType2_ = cboFix_WhDocType2_ID.SelectedValue
            .cboFix_WhDocType2_ID.Visible = False
            ' Sell factor and pre-sell factor map to WhDoc_Sell, return sell and buy factor map to
            ' WhDoc_Buy.
            Select Case cboFix_WhDocType2_ID.SelectedValue
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_SellFactor
                    .Fix_WhDocType1_ID_ = Fix_WhDocType1.WhDoc_Sell
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_PreSellFactor
                    .Fix_WhDocType1_ID_ = Fix_WhDocType1.WhDoc_Sell
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_ReturnSell
                    .Fix_WhDocType1_ID_ = Fix_WhDocType1.WhDoc_Buy
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_BuyFactor
                    .Fix_WhDocType1_ID_ = Fix_WhDocType1.WhDoc_Buy
            End Select


            ' Mode 0 shows a top-level window owned by this form when IsFormOwnerActive is set;
            ' mode 1 makes it an MDI child of FrmMain, matching the modes used in FormLoadEvents.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

#Region "Form, DataGrid, DataGridView"
    Private Sub FormLoadEvents()
        Try
            ' Must precede Fill_Grid, whose query reads the combo's selected value.
            Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1 'normal
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' Including the current user's RowID keeps toolbar settings separate per user,
                ' while the report name is shared by all users of this form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ' Enabled only after the first grid fill, so later combo changes reload the grid.
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            ' The saved search field is assigned before UserControl_Load so the control starts on
            ' it.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDocHTemp
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            ' Grid styling is applied before SetUserAccess sets the restore button's visibility
            ' for the loaded type.
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid" , TraceLog.RutineLocation.Rutine_Start )
        Try
            ' Search stays disabled while the query runs; DoEvents lets the status label repaint
            ' before the blocking call, and Finally clears both.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()


            ' Captured before the DataSource is replaced, since rebinding loses the current row.
            Set_current_RowID()
            dt_ = (New SR_DatabaseLayer.Temporary.WhDocHTemp).Select_All(cboFix_WhDocType2_ID.SelectedValue, WhereCondition_)
            GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Moves back to the row whose RowID equals the saved value; with -1 or a row that no
            ' longer exists, the position is left to the grid.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid" , TraceLog.RutineLocation.Rutine_End )
    End Sub
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' Stays -1 when there is no current data row or its RowID is not numeric.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
    End Sub
    Private Sub DeleteRecord()
        ' The selection count sets the progress bar's maximum; with nothing selected no connection
        ' is opened.
        Dim count As Integer = GridEX1.SelectedItems.Count
        If count = 0 Then Return
        Dim Deleted_Count As Integer = 0
        Dim MustRollback As Boolean = False
        ' The connection and transaction are opened before the confirmation prompt, so Finally
        ' always has a transaction to end.
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        cn.Open()
        Dim trans As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim obj As New SR_DatabaseLayer.Temporary.WhDocHTemp(trans, cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = count
            .Minimum = 0
            .Value = 0
        End With
        Try
            ' Answering No still runs Finally: MustRollback is False, so the empty transaction
            ' commits, no message is shown because Deleted_Count is 0, and the connection is
            ' closed.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Return
            ' Every delete shares one transaction; the first failure stops the loop, moves the
            ' grid to that row and forces a rollback, so with 5 selected and the 3rd failing, the
            ' first two deletions are undone as well.
            For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                If obj.Delete_(AmirLibrary.AmirValidation.Validating.GetNumericValue(row.GetRow.Cells("RowID").Value, -1)) Then
                    Deleted_Count += 1
                Else
                    MustRollback = True
                    GridEX1.MoveTo(row.GetRow)
                    Exit For
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' Refresh and DoEvents redraw the progress bar between deletions.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            MustRollback = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits and reports only when every delete succeeded, and reloads the grid only if
            ' at least one row went.
            If Not MustRollback Then
                trans.Commit()
                If Deleted_Count > 0 Then
                    AmirLibrary.Msg.Info("تعداد " + Deleted_Count.ToString + " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                ' After a rollback the last logged error text is shown to the user.
                trans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn.Dispose()
            trans.Dispose()
            obj = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub
    Private Sub Fill_Combo()
        Dim obj As New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        ' Loads the invoice types with an empty filter string, binding RowID as the value and
        ' RowName as the text.
        Dim dt As DataTable = obj.Select_All_Invoices("")
        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        ' Applies the caller's preset type and locks the combo so it cannot be changed.
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub
    Private Sub LoadSettings()
        Try
            'before ucGridToolBar LoadSettings because it overrides
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Applied before UcGridToolBar's own settings, as the existing note says, so those can
            ' override it.
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Stores the chosen search field's text; when nothing is selected, the resulting
            ' exception is logged and nothing is saved.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDocHTemp = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' Only these four types set the restore button's visibility; any other type leaves it
            ' as it was, and Bar1.Refresh redraws the bar with the new state.
            Select Case cboFix_WhDocType2_ID.SelectedValue
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_SellFactor
                    btnRestoreWhDocHTemp.Visible = Functions.IsAccess(UserPermissions.Access_CreateNew_SellFactor_AfterSave, False)
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_PreSellFactor
                    btnRestoreWhDocHTemp.Visible = Functions.IsAccess(UserPermissions.Access_CreateNew_PreSellFactor_AfterSave, False)
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_ReturnSell
                    btnRestoreWhDocHTemp.Visible = Functions.IsAccess(UserPermissions.Access_CreateNew_ReturnSellFactor_AfterSave, False)
                Case SR_Common.Enums.Fix_WhDocType2.WhDoc_BuyFactor
                    btnRestoreWhDocHTemp.Visible = Functions.IsAccess(UserPermissions.Access_CreateNew_BuyFactor_AfterSave, False)
            End Select
            Bar1.Refresh()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Sub New"
    Public Sub New()
        InitializeComponent()
        ' The skin is set in the constructor, before Load runs.
        LoadProductSettings()
    End Sub


    Public Sub LoadProductSettings()
        Try
            ' Both listed products get the same active skin; other products keep the toolbar's
            ' default look.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.AManagement
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.SRTran
                    UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
