Imports System.Data.SqlClient
Imports ValroBex.ClsGeneral
Imports SR_Common.Enums
Imports SR_Common
Imports AmirLibrary
Imports AmirLibrary.AmirValidation.Validating
Public Class FrmSelectChequeBook
    Inherits System.Windows.Forms.Form

#Region "Constants and Private Vars"
    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmSelectChequeBook\"
    ''' <summary>
    ''' Holds the RowID of the row that was current before the last reload, so Fill_Grid can select
    ''' that row again; -1 means no row was current.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Holds the last result of Fill_Grid. The grid binds to this table, and SetFastReportDataTable
    ''' works on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
#End Region

#Region "Properties"
    ''' <summary>
    ''' Defaults to True, so in view mode 0 the form opens maximized unless the caller sets this to
    ''' False first, as btnViewPages_Click does for the page form.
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
    ''' Extra SQL text that Fill_Grid passes to Select_All. FormLoadEvents sets a neutral default,
    ''' and either search control replaces it whole, never adding to it.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#End Region

#Region "ThisForm Events"

    ''' <summary>
    ''' Settings are saved when the form closes, so the next opening restores the search field and
    ''' the active filter. A failure is only logged, and the form still closes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            SaveSettings()
        Catch ex As Exception

            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                Err.Description)
        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Call FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub This_Form_Load(...) Handles Me.Load", _
                Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' The shortcut keys only call the toolbar handlers when the matching button is visible.
    ''' Because SetUserAccess controls that visibility, a key cannot get past a permission the
    ''' toolbar hides.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case CType(e.KeyCode, Keys)

                Case Keys.Escape
                    ' Escape closes the pop-up search panel first, if it is open, and only closes
                    ' the form when the panel is already hidden.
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
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                Err.Description)
        End Try
    End Sub
#End Region

#Region "Controls Events"
    ''' <summary>
    ''' Any change to the active filter reloads the grid at once. This includes the SelectedIndex
    ''' assignment in LoadSettings, which can cause a second load during form start-up.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_ChequeBook.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode

            ' These checks keep MoveFirst and MoveLast from running on an empty grid.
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
    ''' Double-clicking a row opens it for editing. ShowEditForm still checks the edit permission,
    ''' so double-clicking cannot get round it.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub


    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region "UcGridToolBar1 Events"

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        Call ShowNewForm()
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        Call DeleteRecord()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        Call ShowEditForm()
    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        Call ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the second search control, which works as a pop-up panel. Its Search and Close
        ' events, and the Escape key, hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "ucWhere1,2 Events"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The whole where clause from the search control replaces the previous one, so each search
        ' stands on its own and does not narrow the one before.
        WhereCondition_ = WhereClasue
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Call Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

#End Region

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled during the loop so it cannot be clicked again. Finally
            ' re-enables it, even though any exception is swallowed silently.
            btnSelectAll.Enabled = False
            ' Each visible row index from 0 to RowCount - 1 is added to the grid selection. This
            ' makes every loaded row a target for DeleteRecord.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub ucfBankAccount_selectedID_Changed() Handles ucfBankAccount.selectedID_Changed

    End Sub

    Private Sub btnViewPages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewPages.Click
        ' The three guards make sure there is a real current data row before its RowID is read. A
        ' grid with 5 rows but no current row exits at the second check.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        ' The page form opens non-modally, so it is not disposed here. It lives on its own, owned
        ' by this form only when the IsFormOwnerActive setting is on.
        Dim f As New FrmSelectChequeBookPage
        With f
            .IsShowMaximized = False
            .ChequeBook_ID_ = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

#Region "Public or Private Subs"

    Private Sub FormLoadEvents()
        Try
            ' View mode 0 maximizes only when IsShowMaximized is True, and mode 1 always opens
            ' normal. Any other value leaves the designer's WindowState as it is.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Adding the current user's RowID to the form name gives each user separate
                ' toolbar identity data on the same form.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
            End With
            ' Must run before Fill_Grid, because Fill_Grid reads ucfBankAccount.ReturnId to filter
            ' by bank account.
            Call Set_ucf_Properties()

            ' The default condition starts with "and" and its test is always true, so it adds no
            ' filter to the query that Select_All builds.
            WhereCondition_ = "and (1=1)"
            Call Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeBook
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            ' The toolbar is loaded before SetUserAccess, so the permission-based button
            ' visibility is applied last and is not overwritten by the toolbar's own load.
            UcGridToolBar1.UserControl_Load()
            Call LoadSettings()
            Call SetUserAccess()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub FormLoadEvents()", _
                Err.Description)
        End Try
    End Sub


    Private Sub Set_ucf_Properties()
        Try
            ' An always-true clause, so the bank account picker offers every account.
            Dim w As String = " (1=1) " & vbNewLine

            With ucfBankAccount
                .ConnectionString = PublicVariables.CnString
                .WhereClause = w
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub Set_ucf_Properties()", _
                Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' This method is public so other code can also reload the grid. The search button is disabled
    ''' during the load, and Finally re-enables it even when the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        Call TraceLog.WriteLog(ClassFullName_ & _
            "Sub Fill_Grid", _
            TraceLog.RutineLocation.InFn)

        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status text paint before the query call, which may block the UI
            ' thread.
            My.Application.DoEvents()

            ' The current RowID must be saved before DataSource is replaced, because rebinding
            ' loses the current row.
            Call Set_current_RowID()

            Dim d As New SR_DatabaseLayer.Salesroom.ChequeBook()

            ' The combo index is passed straight through as the active filter, together with the
            ' chosen bank account id and the current where clause.
            dt_ = d.Select_All(cboIsActive_ChequeBook.SelectedIndex, ucfBankAccount.ReturnId, WhereCondition_)

            GridEX1.DataSource = dt_

            Call SetFastReportDataTable()

            ' Selects the row whose RowID matches the one saved earlier. For example, if row 42
            ' was current, row 42 is current again after the reload. With -1, no row matches and
            ' the grid keeps its default position.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub Fill_Grid()", _
                Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        Call TraceLog.WriteLog(ClassFullName_ & _
            "Sub Fill_Grid", _
            TraceLog.RutineLocation.OutFn)
    End Sub
    ''' <summary>
    ''' Resets current_RowID to -1 first, so any early exit reports "no row" and not a stale id.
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

        current_RowID = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub


    ''' <summary>
    ''' Works on a copy, so removing columns for reports and charts does not touch the table bound
    ''' to the grid. If a named column is missing, Remove or Item fails, and Fill_Grid logs the
    ''' error and skips re-selecting the row.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy

        ' The internal id and audit columns are dropped, and the remaining ones get user-facing
        ' captions. Report and chart share the same table object.
        With dt.Columns
            .Remove("RowID")
            .Item("RowName").Caption = "شرح دسته چک"
            .Remove("BankAccount_ID")
            .Item("FrirsPageSerial").Caption = "سریال اولین برگه"
            .Item("PagesCount").Caption = "تعداد برگه های دسته چک"
            .Item("BankAccount_ID_C").Caption = "شماره حساب"
            .Item("BankAccount_ID_N").Caption = "نام حساب بانکی"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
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
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    Private Sub ShowNewForm()
        ' The same permission code hides the New button in SetUserAccess. Passing True here
        ' probably shows a message when access is denied, unlike the silent False used there.
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(5009, True) Then Exit Sub

        ' A modal form is only hidden when it closes, so it is disposed explicitly once ShowDialog
        ' returns.
        Dim f As New FrmNewChequeBook
        With f
            .CalledForm_ = Me
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ShowEditForm()

        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(6009, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim f As New FrmNewChequeBook

        With f
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.EditMode
            ' The edit form gets the RowID of the current grid row. If the cell has no numeric
            ' value, the fallback passed here is -1.
            .RowID_ = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            .ShowDialog()
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Viewing has no permission check, unlike new, edit and delete. The row guards match
    ''' ShowEditForm.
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

        Dim f As New FrmNewChequeBook
        With f
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ViewMode
            .RowID_ = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub DeleteRecord()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(7009, True) Then Exit Sub

        ' Deletion works on the selected rows, not just the current row, so rows selected with
        ' btnSelectAll are all deleted in one go.
        Dim items_count As Integer = GridEX1.SelectedItems.Count

        If items_count = 0 Then Exit Sub

        Dim cn As SqlConnection = New SqlConnection(PublicVariables.CnString)
        Dim successfulDeleteCount As Integer = 0
        Dim hasError As Boolean = False
        Dim sqTrans As SqlClient.SqlTransaction
        Dim chequebook_delete As SR_DatabaseLayer.Salesroom.ChequeBook

        cn.Open()
        ' All deletes run in one transaction on this connection. Either every selected row is
        ' removed, or, after the first failure, none are.
        sqTrans = cn.BeginTransaction()
        chequebook_delete = New SR_DatabaseLayer.Salesroom.ChequeBook(sqTrans, cn)

        With ProgressBarItem1

            .Visible = True
            ' The progress bar counts selected items. With 3 selected rows it runs 0 to 3 and goes
            ' up once after each successful delete.
            .Maximum = items_count
            .Minimum = 0
            .Value = 0
        End With


        Try
            ' The connection and transaction are already open here. Declining exits through
            ' Finally, where hasError is still False, so the empty transaction is committed and
            ' the connection closed.
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim row As Janus.Windows.GridEX.GridEXSelectedItem
            Dim chequebook_id As Int64

            For Each row In GridEX1.SelectedItems
                chequebook_id = Convert.ToInt64(GetNumericValue(row.GetRow.Cells("RowID").Value, -1D))

                ' The first failed delete moves the grid to the failing row and stops the loop.
                ' With hasError set, Finally rolls back any deletes that already succeeded.
                If chequebook_delete.Delete_(chequebook_id) Then
                    successfulDeleteCount += 1
                Else
                    hasError = True
                    GridEX1.MoveTo(row.GetRow)
                    Exit For
                End If

                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            hasError = True
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub DeleteRecord()", _
                Err.Description)
        Finally

            ' The grid is reloaded only after a commit with at least one delete, and only then is
            ' the count shown. Nothing is reloaded after a rollback, and the last error message is
            ' shown.
            If hasError = False Then
                sqTrans.Commit()
                If successfulDeleteCount > 0 Then
                    Call Fill_Grid()
                    Msg.Info("تعداد " & successfulDeleteCount & " رکورد حذف گردید ", "توجه")
                End If
            Else
                sqTrans.Rollback()
                MsgLastError()
            End If
            cn.Close()

            cn = Nothing
            sqTrans = Nothing
            chequebook_delete = Nothing
            ProgressBarItem1.Visible = False

        End Try

    End Sub
#Region "LoadSettings and SaveSettings"
    ' Load Form Setting 
    Private Sub LoadSettings()
        Try
            ' Setting SelectedIndex raises SelectedIndexChanged, which reloads the grid with the
            ' restored active filter.
            cboIsActive_ChequeBook.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_ChequeBook

            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub LoadSettings()", _
                Err.Description)
        End Try

    End Sub

    ' Save Form Setting 
    Private Sub SaveSettings()
        Try

            ' If no search field is selected, ToString fails. The error is logged, and the active
            ' filter below is then not saved either.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeBook = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

            Settings_cboIsActive.Default.cboIsActive_ChequeBook = cboIsActive_ChequeBook.SelectedIndex
            Settings_cboIsActive.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub SaveSettings()", _
                Err.Description)
        End Try
    End Sub

#End Region


    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5009, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6009, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7009, False)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub SetUserAccess()", _
                Err.Description)
        End Try
    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent, because it sets the icon and images on
    ''' controls that the designer code creates.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

#End Region

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the active toolbar skin, and only the second also changes
            ' the icon and the page button image. Other product values leave the designer
            ' defaults.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesRoom11

                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.MelvetiaSkin

                    Me.Icon = My.Resources.MelvetiaSkin_BankAccount

                    btnViewPages.Image = UcGridToolBar1.btnViewImage

                    Me.UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub LoadProductSettings()", _
                Err.Description)
        End Try
    End Sub

End Class
