Imports System.Data
Imports System.Data.SqlClient

Imports AmirLibrary

Imports ValroBex.ClsGeneral
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports SR_DatabaseLayer

''' <summary>
''' Lists users in GridEX1 and lets the user add, edit, view or delete them and open each user's
''' roles, settings and password forms; every action works on the grid's current or selected rows,
''' identified by their RowID column.
''' </summary>
Public Class FrmSelectUserInfo

    ''' <summary>
    ''' Prefix for the location text written to ErrorLog by every handler below, so each log entry
    ''' names this class and then the member.
    ''' </summary>
    Private Const ClassFullName_ As String = _
        "ValroBex\" & _
        "Public Class FrmSelectUserInfo\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means no row. Fill_Grid sets it
    ''' before rebinding and then searches for it so the cursor stays on the same user.
    ''' </summary>
    Private current_RowID As Long = -1

#Region "Define"
    ''' <summary>
    ''' Holds the table most recently bound to GridEX1. Fill_Grid replaces it on every reload, and
    ''' SetFastReportDataTable works on a copy of it.
    ''' </summary>
    Private dt_ As New System.Data.DataTable


    ''' <summary>
    ''' Read only when My.Settings.AppFormsViewMode is 0. Mode 1 always opens the form normal, and
    ''' other modes leave the designer's WindowState untouched.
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
    ''' Filter passed to UserInfo.Select_All. FormLoadEvents overwrites it with its default, so a
    ''' value set through the property before the form loads is replaced.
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

#Region "Form Events"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Persists the active-state combo choice when the form closes, so LoadSettings can restore it
    ''' next time.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            SaveSettings()

        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                      ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                      Err.Description)
        End Try


    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                       ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", _
                       Err.Description)

        End Try


    End Sub

    ''' <summary>
    ''' Escape works in two stages: if the ucWhere2 search panel is open, the first press only hides
    ''' it, and a second press closes the form. The other shortcuts fire only when the matching
    ''' toolbar button is visible, and SetUserAccess sets that visibility.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            Select Case e.KeyCode

                Case System.Windows.Forms.Keys.Escape

                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                        Exit Sub
                    End If

                    Me.Close()

                    Exit Sub


                Case System.Windows.Forms.Keys.Insert

                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If

                    Exit Sub

                Case System.Windows.Forms.Keys.F2

                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If

                    Exit Sub

                Case System.Windows.Forms.Keys.F3

                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If

                    Exit Sub


            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                       ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                       Err.Description)

        End Try

    End Sub

#End Region

#Region "Controls Events"

    ''' <summary>
    ''' Each change of the active-state combo reloads the grid with the current WhereCondition_.
    ''' This includes the change made by LoadSettings during load.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_UserInfo.SelectedIndexChanged
        Fill_Grid()

    End Sub

    ''' <summary>
    ''' Home and End are checked against RowCount so MoveFirst and MoveLast are never called on an
    ''' empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Home

                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If

            Case System.Windows.Forms.Keys.End

                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Double-click bypasses the toolbar's btnEdit_Visible check, but ShowEditForm still tests
    ''' IsAccess(6034) itself.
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
    ''' Toggles the secondary search panel; ucWhere2_Search_Click and ucWhere2_Close_Click both hide
    ''' it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click

        ucWhere2.Visible = Not ucWhere2.Visible

    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click

        WhereCondition_ = WhereClasue

        Fill_Grid()

    End Sub

    ''' <summary>
    ''' Same as ucWhere1's search, but also hides the panel after reloading.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click

        WhereCondition_ = WhereClasue

        Fill_Grid()

        ucWhere2.Visible = False

    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click

        ucWhere2.Visible = False

    End Sub

#End Region

#Region "Role Events"
    ''' <summary>
    ''' Adds every grid row index to SelectedItems, which DeleteRecord then processes. The button
    ''' stays disabled during the loop, and Finally re-enables it even if adding fails.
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

    ''' <summary>
    ''' The three guards reject an empty grid, a missing current row and a negative RowIndex before
    ''' the RowID cell is read. The same pattern appears in the other row actions below.
    ''' </summary>
    Private Sub btnUserInfoRoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserInfoRoles.Click

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim child_FrmSelectUserInfoRoles As New FrmSelectUserInfoRoles

        With child_FrmSelectUserInfoRoles
            .IsShowMaximized = False

            ' -1 is the fallback passed to GetNumericValue, matching the -1 this class uses for
            ' "no row".
            .UserInfo_ID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)


            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()

            .Focus()

        End With
    End Sub

    ''' <summary>
    ''' Unlike the roles form, the settings and password forms open modally with ShowDialog, so this
    ''' form is blocked until they close.
    ''' </summary>
    Private Sub btnUserSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserSettings.Click

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim child_FrmAppUserSettings As New FrmAppUserSettings

        child_FrmAppUserSettings.RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)


        child_FrmAppUserSettings.ShowDialog()

    End Sub

    Private Sub btnChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim child_FrmChangePassword As New FrmChangePassword

        child_FrmChangePassword.RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        child_FrmChangePassword.ShowDialog()
    End Sub

#End Region

#Region "Rutins"

    ''' <summary>
    ''' Order matters here: the toolbar receives its names, connection and owner before its
    ''' UserControl_Load. Fill_Grid runs before LoadSettings restores the combo index, and if that
    ''' index differs, the combo's change event reloads the grid a second time. SetUserAccess runs
    ''' last, so its visibilities are the ones left after the toolbar's own load.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try

            Select Case My.Settings.AppFormsViewMode

                Case 0

                    If IsShowMaximized_ = True Then
                        WindowState = FormWindowState.Maximized
                    End If

                Case 1

                    WindowState = FormWindowState.Normal


            End Select


            With UcGridToolBar1
                ' UniqName includes the logged-in user's RowID, so it differs per user, while
                ' UniqNameReport is shared by all users of this form.
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With

            ' The default filter holds for every row, so the first load is limited only by the
            ' active-state combo index.
            WhereCondition_ = "and (1=1)"

            Fill_Grid()


            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()

            LoadSettings()


            SetUserAccess()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                       ClassFullName_ & "Private Sub FormLoadEvents()", _
                       Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Public, so a child form holding this form as CalledForm_ can call it to reload the list. It
    ''' records the current RowID, queries with the combo index and WhereCondition_, rebinds,
    ''' refreshes the report tables, then searches the RowID column for the remembered id. For
    ''' example, if user 12 was current, row 12 is found again after reload. If no row was current,
    ''' the search is for -1.
    ''' </summary>
    Public Sub Fill_Grid()

        Set_current_RowID()

        Dim UserInfo As New SR_DatabaseLayer.Security.UserInfo

        dt_ = UserInfo.Select_All(cboIsActive_UserInfo.SelectedIndex, WhereCondition_)

        GridEX1.DataSource = dt_

        SetFastReportDataTable()


        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)


    End Sub

    ''' <summary>
    ''' current_RowID is reset to -1 first, so any early exit leaves "no row" rather than a stale
    ''' id.
    ''' </summary>
    Private Sub Set_current_RowID()

        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub

    ''' <summary>
    ''' Works on a copy so that removing RowID and setting captions does not alter the table bound
    ''' to the grid. The same copy feeds both the report and the chart. Each named column must exist
    ''' in the query result, or Remove and Item fail.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt As System.Data.DataTable = dt_.Copy

        With dt.Columns

            .Remove("RowID")

            .Item("RowName").Caption = "نام و نام خانوادگی"
            .Item("UserLoginName").Caption = "نام کاربری"
            .Item("IsAdmin").Caption = "مدیر"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt

    End Sub

    ''' <summary>
    ''' The same permission code 5034 also decides btnNew_Visible in SetUserAccess. Here it is
    ''' checked again because Insert and the toolbar event can both reach this method.
    ''' </summary>
    Private Sub ShowNewForm()

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5034, True) = False Then Exit Sub

        Dim child_FrmNewUserInfo As New FrmNewUserInfo

        With child_FrmNewUserInfo
            .CalledForm_ = Me

            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Edit and view both open FrmNewUserInfo non-modally for the current RowID and differ only in
    ''' FormMode_. Only edit is gated by IsAccess(6034).
    ''' </summary>
    Private Sub ShowEditForm()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6034, True) = False Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim child_FrmNewUserInfo As New FrmNewUserInfo

        With child_FrmNewUserInfo
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.frmEdit

            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()


        End With

    End Sub

    Private Sub ShowViewForm()


        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim child_FrmNewUserInfo As New FrmNewUserInfo

        With child_FrmNewUserInfo
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.frmView

            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If

            .Show()
            .Focus()


        End With


    End Sub

    ''' <summary>
    ''' Deletes all selected rows inside one transaction, so the operation is all-or-nothing. The
    ''' loop stops at the first Delete_ that returns False and moves the grid to that row. Finally
    ''' then rolls back every deletion made so far in the transaction. For example, with three rows
    ''' selected and the second failing, the first deletion is undone, no count message appears and
    ''' MsgLastError is shown.
    ''' </summary>
    Private Sub DeleteRecord()

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7034, True) = False Then Exit Sub

        Dim SQLConn As System.Data.SqlClient.SqlConnection
        Dim _Count As Integer

        Dim SelectedItems_Count As Integer = GridEX1.SelectedItems.Count

        ' With nothing selected, this returns before any connection is opened.
        If SelectedItems_Count = 0 Then Exit Sub

        SQLConn = New System.Data.SqlClient.SqlConnection(CnString)

        _Count = 0

        Dim Has_Error As Boolean = False

        SQLConn.Open()
        Dim SQLTrans As SqlClient.SqlTransaction = SQLConn.BeginTransaction
        ' UserInfo is handed the open transaction and connection, unlike the parameterless
        ' instance used in Fill_Grid.
        Dim UserInfo As New SR_DatabaseLayer.Security.UserInfo(SQLTrans, SQLConn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedItems_Count
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Answering No exits inside the Try, so Finally still runs: Has_Error is False, the
            ' empty transaction is committed and the connection is closed.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim Item_ As Janus.Windows.GridEX.GridEXSelectedItem
            Dim Row_ID As Long

            For Each Item_ In GridEX1.SelectedItems

                Row_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Item_.GetRow.Cells("RowID").Value, -1)

                If UserInfo.Delete_(Row_ID) = True Then

                    _Count += 1

                Else
                    Has_Error = True
                    GridEX1.MoveTo(Item_.GetRow)

                    Exit For
                End If

                With ProgressBarItem1
                    .Value += 1
                    Bar1.Refresh()

                End With


                ' Lets the progress bar repaint and the UI respond between deletions.
                My.Application.DoEvents()
            Next


        Catch ex As Exception
            Has_Error = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally

            ' The grid is reloaded only after a commit that actually deleted rows. After a
            ' rollback it keeps its current rows, with the failed row selected.
            If Has_Error = False Then
                SQLTrans.Commit()

                If _Count > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & _Count.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If

            Else
                SQLTrans.Rollback()
                MsgLastError()
            End If

            ' The connection, transaction and progress bar are released on every path, including
            ' cancel and error.
            SQLConn.Close()
            SQLConn.Dispose()

            SQLTrans.Dispose()
            UserInfo = Nothing

            ProgressBarItem1.Visible = False

        End Try

    End Sub

#End Region

#Region "Settings"

    ''' <summary>
    ''' Setting SelectedIndex here can raise cboIsActive_SelectedIndexChanged, which reloads the
    ''' grid with the restored index.
    ''' </summary>
    Private Sub LoadSettings()

        Try


            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            cboIsActive_UserInfo.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_UserInfo

            ClsGeneral.SetDatagridviewStyle(GridEX1)


        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                      ClassFullName_ & "Private Sub LoadSettings()", _
                      Err.Description)
        End Try

    End Sub

    Private Sub SaveSettings()

        Try

            Settings_cboIsActive.Default.cboIsActive_UserInfo = cboIsActive_UserInfo.SelectedIndex

            Settings_cboIsActive.Default.Save()

        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                      ClassFullName_ & "Sub SaveSettings()", _
                      Err.Description)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Codes 5034, 6034 and 7034 match the IsAccess checks in ShowNewForm, ShowEditForm and
    ''' DeleteRecord. The roles and settings buttons reuse the edit code 6034, while
    ''' btnChangePassword is never hidden here.
    ''' </summary>
    Private Sub SetUserAccess()

        Try

            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5034, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6034, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7034, False)

            btnUserInfoRoles.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6034, False)
            btnUserSettings.Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6034, False)

        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                      ClassFullName_ & "Private Sub SetUserAccess()", _
                      Err.Description)
        End Try


    End Sub

    ''' <summary>
    ''' Called from the constructor right after InitializeComponent. For the two listed products it
    ''' applies the toolbar's active skin, and for any other product it does nothing.
    ''' </summary>
    Public Sub LoadProductSettings()

        Try

            Select Case PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.Nargan
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.SRS
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else

            End Select

        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                      ClassFullName_ & "Sub LoadProductSettings()", _
                      Err.Description)
        End Try

    End Sub

End Class
