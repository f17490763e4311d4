Imports Janus.Windows.GridEX
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.ErrorLog
Imports SR_DatabaseLayer
Imports AmirLibrary.AmirValidation.Validating
Imports SR_Common.Enums
Public Class FrmSelectPersonCategory

#Region "Class Level Variables & Consts"
    ''' <summary>
    ''' Prefix for every WriteLog location in this form, so a log entry names the class and then the
    ''' routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectPersonCategory\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means none. Fill_Grid searches
    ''' for it after rebinding so the cursor stays on the same record.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' The table last returned by Select_All and bound to the grid; SetFastReportDataTable works on
    ''' a copy so the grid keeps all its columns.
    ''' </summary>
    Private dt_ As New DataTable
#End Region

    ''' <summary>
    ''' Read only in FormLoadEvents and only in MDI_Children mode, so it must be set before the form
    ''' loads to have any effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Filter passed to Select_All on every fill; FormLoadEvents seeds it and both search controls
    ''' replace it.
    ''' </summary>
    Private WhereCondition_ As String
#Region "Public Properties"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

#End Region


#Region "Form Events"
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Escape works in two steps: the first press hides an open ucWhere2 panel and the next closes
    ''' the form. Insert, F2 and F3 act only when the matching toolbar button is visible, so the
    ''' shortcuts follow the same rights that SetUserAccess applies to the buttons.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Each change of the active filter reloads the grid; this also fires when LoadSettings
    ''' restores a saved index that differs from the current one.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_PersonCategory.SelectedIndexChanged
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The RowCount checks keep Home and End from moving in an empty grid.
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
    ''' Double-click goes through the edit path, so it passes the same edit-access check as F2.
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
    ''' This button only toggles the pop-up search panel; the search itself runs from
    ''' ucWhere2_Search_Click.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' ucWhere1 stays on the form, so its search only refilters; ucWhere2 below also hides itself
    ''' after searching.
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
    ''' The button is disabled while rows are added to the selection and re-enabled in Finally
    ''' whether or not adding a row fails.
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

#Region "Sub Procedures"

    ''' <summary>
    ''' Order matters here. The toolbar gets its names, connection and owner before its
    ''' UserControl_Load. The grid is filled once with the all-rows filter before LoadSettings
    ''' restores the saved active filter, which may refill it. SetUserAccess runs last, so it
    ''' decides which buttons stay visible after loading.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' In tabbed mode the window is kept Normal; in plain MDI mode it is maximised only
            ' when IsShowMaximized_ is set; any other mode leaves WindowState as designed.
            Select Case My.Settings.AppFormsViewMode
                Case FormsViewMode.MDI_Children
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case FormsViewMode.Tabbed_MDI_Children
                    Me.WindowState = FormWindowState.Normal

            End Select
            With UcGridToolBar1
                ' The unique name joins the form name with the current user's RowID, so each user
                ' gets a different name, while the report name is the same for all users.
                .UniqName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that holds for every row, so the first fill is limited only by the
            ' active filter.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectPersonCategory
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so other code can trigger a refresh. The search button is disabled and a status text
    ''' shown while the query runs, and DoEvents lets that text paint; Finally restores both even
    ''' when loading fails. The current RowID is captured before rebinding and searched for
    ''' afterwards, so a cursor on RowID 42 returns to RowID 42 after the reload.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog("ValroBex\Public Class FrmSelectPersonCategory\Sub Fill_Grid", TraceLog.RutineLocation.StartRutine)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            Set_current_RowID()
            Dim BS As New SR_DatabaseLayer.Salesroom.PersonCategory
            ' The combo's SelectedIndex is cast straight to IsActive, so the order of the combo's
            ' items must match that enum's values.
            dt_ = BS.Select_All(CType(cboIsActive_PersonCategory.SelectedIndex, IsActive), WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog("ValroBex\Public Class FrmSelectPersonCategory\Sub Fill_Grid", TraceLog.RutineLocation.EndRutine)
    End Sub

    ''' <summary>
    ''' Leaves current_RowID at -1 when there is no current row or it is not a data row (negative
    ''' index); a non-numeric RowID cell also gives -1 through GetNumericValue's default.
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
        current_RowID = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub

    ''' <summary>
    ''' Builds the table the toolbar's report and chart use: a copy of dt_ without the key, user-id,
    ''' branch and send-flag columns, with display captions on the rest. Every column named here
    ''' must exist in the table Select_All returns; a missing one makes Remove or Item fail, and
    ''' Fill_Grid's handler then logs it and skips re-selecting the row.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            .Remove("UniqueIdentifierValue")
            .Item("RowName").Caption = "نام طبقه بندی"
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
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        ' The same copy serves both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' The access check uses code 5002, the same code SetUserAccess uses to show the New button.
    ''' The new form is shown modeless, so this returns at once.
    ''' </summary>
    Private Sub ShowNewForm()
        If Not Salesroom.Functions.IsAccess(5002, True) Then
            Exit Sub
        End If

        Dim frm As New FrmNewPersonCategory
        With frm
            .CalledForm_ = Me
            ' In plain MDI mode the new form is owned by this one only when IsFormOwnerActive is
            ' set; in tabbed mode it becomes a child of FrmMain; in any other mode it gets
            ' neither.
            Select Case My.Settings.AppFormsViewMode
                Case FormsViewMode.MDI_Children
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case FormsViewMode.Tabbed_MDI_Children
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Checks edit right 6002, then requires a current data row. The record is passed by RowID_,
    ''' which is -1 if the cell holds no number.
    ''' </summary>
    Private Sub ShowEditForm()

        If Not Salesroom.Functions.IsAccess(6002, True) Then
            Exit Sub
        End If

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim frm As New FrmNewPersonCategory

        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit_
            .RowID_ = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            Select Case My.Settings.AppFormsViewMode
                Case FormsViewMode.MDI_Children
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case FormsViewMode.Tabbed_MDI_Children
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Works like ShowEditForm in View_ mode, but with no IsAccess check, so it runs for any user
    ''' who reaches F3 or the View button.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim frm As New FrmNewPersonCategory

        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View_
            .RowID_ = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            Select Case My.Settings.AppFormsViewMode
                Case FormsViewMode.MDI_Children
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case FormsViewMode.Tabbed_MDI_Children
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Deletes every selected row inside one SQL transaction, so either all deletions commit or all
    ''' are rolled back. Rollback happens on the first failed Delete_ or on any exception. Example:
    ''' with three rows selected, if the second fails, the grid moves to it and the loop stops. The
    ''' first deletion is then undone, and the last error is shown instead of a count.
    ''' </summary>
    Private Sub DeleteRecord()

        If Not Salesroom.Functions.IsAccess(7002, True) Then
            Exit Sub
        End If

        Dim selection_RowCount As Integer = GridEX1.SelectedItems.Count
        If selection_RowCount = 0 Then Exit Sub
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim del_RowCount As Integer = 0
        Dim HasError As Boolean = False
        cn.Open()

        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim ws As New SR_DatabaseLayer.Salesroom.PersonCategory(tr, cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = selection_RowCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Declining exits through Finally with HasError still False, so the empty transaction
            ' is committed and the connection closed; del_RowCount stays 0, so no message or
            ' refill follows.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If


            For Each gridItem As GridEXSelectedItem In GridEX1.SelectedItems
                Dim tmp_RowID As Int64 = CLng(GetNumericValue(gridItem.GetRow.Cells("RowID").Value, -1))
                If ws.Delete_(tmp_RowID) Then
                    del_RowCount = del_RowCount + 1
                Else
                    HasError = True
                    GridEX1.MoveTo(gridItem.GetRow)
                    Exit For
                End If
                ' The bar advances once per deleted row; Refresh and DoEvents let it repaint
                ' during the loop.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            HasError = True
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The grid is refilled only when rows were committed, so a rollback leaves the shown
            ' rows as they were.
            If Not HasError Then

                tr.Commit()
                If del_RowCount > 0 Then
                    AmirLibrary.Msg.Info("تعداد " + del_RowCount.ToString + " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' The connection, transaction and progress bar are released on every path, including
            ' the decline and error paths.
            cn.Close()
            cn.Dispose()
            tr.Dispose()
            ws = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

#End Region

#Region "Setting Sub Procedures"
    ''' <summary>
    ''' Setting the combo's SelectedIndex here raises SelectedIndexChanged, and so Fill_Grid, when
    ''' the saved index differs from the one the form loaded with.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            cboIsActive_PersonCategory.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_PersonCategory
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The active-filter index is saved before the search field. If the search combo has no
    ''' selection, SelectedItem.ToString throws and the handler logs it, so only the first setting
    ''' is kept.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_PersonCategory = cboIsActive_PersonCategory.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectPersonCategory = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Visibility follows rights 5002, 6002 and 7002 for new, edit and delete; the View button is
    ''' not touched here.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5002, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6002, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7002, False)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "LoadProductSettings"
    ''' <summary>
    ''' Product settings run after InitializeComponent because they use the toolbar and icon it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' MetroPole keeps the designer look, Melvetia changes only the toolbar skin, and
            ' Gerdoo also sets the window icon.
            Select Case ProductName_
                Case SR_Common.Enums.ProductName.MetroPole
                Case SR_Common.Enums.ProductName.Melvetia
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Gerdoo
                    Me.Icon = My.Resources.MelvetiaSkin_Person
                    UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region


End Class
