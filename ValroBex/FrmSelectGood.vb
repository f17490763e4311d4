Imports System.Data.SqlClient
Imports AmirLibrary.AmirValidation
Imports SR_Common
Imports SR_DatabaseLayer
Imports ValroBex.General
Imports AmirLibrary
Imports Janus.Windows.GridEX

''' <summary>
''' Lists goods of the event-good type in a Janus GridEX, filtered by the active-state combo and a
''' where clause from the two search controls. The toolbar buttons and shortcut keys open FrmNewGood
''' in new, edit or view mode. Selected rows are deleted in one transaction, and the print buttons
''' print reports for the current row. The combo and search-field choices are restored on load and
''' saved on close.
''' </summary>
Public Class FrmSelectGood
    ''' <summary>
    ''' Prefix for error-log and trace-log locations; each routine appends its own signature text to
    ''' it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectGood\"
    ''' <summary>
    ''' RowID of the row that had focus before a reload, so Fill_Grid can refocus it after
    ''' rebinding; -1 means no row.
    ''' </summary>
    Dim current_RowID As Long = -1
    ''' <summary>
    ''' Last result of Salesroom.Good.Select_All, bound straight to the grid; SetFastReportDataTable
    ''' works on a copy so the grid keeps every column.
    ''' </summary>
    Dim dt_ As New DataTable
    ''' <summary>
    ''' Read only in FormLoadEvents, so it must be set before the form loads; it only matters in
    ''' SinglePage view mode.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' SQL fragment passed to Select_All; load sets it to a condition that matches nothing, and
    ''' only the search controls replace it with a real filter. Setting the property does not reload
    ''' the grid by itself.
    ''' </summary>
    Private WhereCondition_ As String

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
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

    ''' <summary>
    ''' Saving runs on close; any exception is logged and does not stop the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the floating ucWhere2 panel, and only a second press closes the form.
    ''' Insert, F2 and F3 act only when the matching toolbar button is visible, so the shortcuts
    ''' follow the same visibility that SetUserAccess sets from permissions.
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
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads at once with the current WhereCondition_. This handler also fires when LoadSettings
    ''' sets SelectedIndex during load, which can cause a second fill that is still empty.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_Good.SelectedIndexChanged
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' Home and End jump to the first or last row; the RowCount check avoids moving inside an empty
    ''' grid.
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
    ''' Goes through the same path as the toolbar Edit button, so ShowEditForm's permission and row
    ''' checks still apply.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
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
    ''' Toggles the floating search panel; its search and close events hide it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not (ucWhere2.Visible)
    End Sub

    ''' <summary>
    ''' The docked ucWhere1 stays visible after searching, while ucWhere2 hides itself before the
    ''' reload.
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
    ''' Adds every row index to the selection, which is the set that DeleteRecord works on. The
    ''' button is disabled during the loop, errors are ignored, and Finally always enables the
    ''' button again.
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

    ''' <summary>
    ''' Needs a real current row with a non-negative index; a RowID cell that is not numeric becomes
    ''' -1 and is still passed on as Good_ID.
    ''' </summary>
    Private Sub btnGoodMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodMeasureUnit.Click
        If GridEX1.RowCount <= 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm_ As New FrmSelectGoodMeasureUnit
        With frm_
            .Good_ID = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            .IsShowMaximized = False
            ' Same placement rule as the Show*Form methods: in SinglePage mode the form gets this
            ' form as owner only when IsFormOwnerActive is set, in MDI mode it becomes a child of
            ' FrmMain, and in any other mode it is shown with no owner.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.SinglePage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewModes.MDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Only expands the button so that its tag, barcode and label-printer sub-items can be
        ' chosen.
        btnPrint.Expanded = True
    End Sub

    ''' <summary>
    ''' The three print handlers share the same current-row guards and differ only in the fixed
    ''' report they pass with the row's RowID.
    ''' </summary>
    Private Sub btnPrint_Tag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint_Tag.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim row_id_ As Long = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        Fix_Reports.Print_Good(row_id_, Fix_Reports.FixedReports.تگ_کالا, "")
    End Sub

    Private Sub btnPrint_Barcode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint_Barcode.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim row_id_ As Long = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        Fix_Reports.Print_Good(row_id_, Fix_Reports.FixedReports.بارکد_کالا, "")
    End Sub

    Private Sub btnPrint_Barcode_LabelPrinter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint_Barcode_LabelPrinter.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim row_id_ As Long = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
        Fix_Reports.Print_Good(row_id_, Fix_Reports.FixedReports.چاپ_بارکد_برای_لیبل_پرینت, "")
    End Sub

    ''' <summary>
    ''' Order matters here. The toolbar is configured and the empty first fill hands it the report
    ''' table before its UserControl_Load runs, and the saved settings and permissions are applied
    ''' last.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.SinglePage
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewModes.MDI
                    Me.WindowState = FormWindowState.Normal

            End Select

            With UcGridToolBar1
                ' Joins the form name and the current user's RowID, so a user with RowID 17 gets
                ' the form name followed by "17".
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' The first fill deliberately returns no rows; goods appear only after a search
            ' supplies a real condition.
            WhereCondition_ = "and (1=0)"
            Fill_Grid()

            ' The saved search field is assigned before ucWhere1.UserControl_Load so the control
            ' sees it while loading.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGood

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            ' LoadSettings runs after the first fill; if the saved combo index differs, its
            ' SelectedIndexChanged handler fills the grid again.
            LoadSettings()

            ' Permission-based button visibility is applied after the toolbar has loaded.
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Disables searching and shows a status text. It captures the focused RowID, queries and binds
    ''' the data, rebuilds the report and chart table, then refocuses the captured row. Finally
    ''' restores the label and the search button even when the query or table rebuild throws.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try

            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Lets the status label paint before the blocking database query runs.
            My.Application.DoEvents()
            '------fill dt

            Set_current_RowID()

            ' The focused RowID has already been captured by this point, because rebinding the
            ' DataSource resets the grid's current row.
            Dim class_base As New Salesroom.Good
            ' The combo index acts as the active-state filter, the goods type is always EventGood,
            ' and WhereCondition_ narrows the rows further.
            dt_ = class_base.Select_All(cboIsActive_Good.SelectedIndex, Enums.Fix_GoodType.EventGood, WhereCondition_)

            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' Moves focus back to the row with the captured RowID; when that is -1 or the row is
            ' no longer in the result, nothing matches and focus stays where binding left it.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True

        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub

    ''' <summary>
    ''' Resets to -1 first, so any failed guard leaves "no row" instead of a stale ID.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    ''' <summary>
    ''' Works on a copy so that removing columns leaves the grid's table alone. A missing column
    ''' name makes Remove throw, and Item returns Nothing so setting Caption then throws. The
    ''' query's column list and this method must therefore change together. Such an exception lands
    ''' in Fill_Grid's Catch after binding, so the refocus step is skipped.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt As DataTable = dt_.Copy
        With dt.Columns

            .Remove("RowID")
            .Remove("GoodCategory_ID")
            .Remove("Main_MeasureUnit_ID")
            .Remove("Default_MeasureUnit_ID")
            .Remove("Fix_GoodType_ID")

            .Item("OrderPoint").Caption = "نقطه سفارش"

            .Remove("FirstStock")
            .Remove("DiscountGroupGood_ID")
            .Remove("TaxGroupGood_ID")


            .Item("RowCode").Caption = "بارکد کالا"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"
            .Item("RowName").Caption = "نام کالا"
            .Item("RowNameEN").Caption = "نام لاتین کالا"
            .Item("RowNameAlias").Caption = "نام اختصاری کالا"
            .Item("PurchasePrice").Caption = "فی خرید"
            .Item("SalePrice").Caption = "فی فروش"
            .Item("IMG_1").Caption = "تصویر"
            .Item("GoodCategory_ID_C").Caption = "کد طبقه بندی"
            .Item("GoodCategory_ID_N").Caption = "نام طبقه بندی"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری پیش فرض"
            .Item("DiscountGroupGood_ID_N").Caption = "گروه تخفیف کالا"
            .Item("TaxGroupGood_ID_N").Caption = "گروه مالیات کالا"
            .Item("Default_MeasureUnit_ID_N").Caption = "کوچکترین واحد اندازه گیری"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("DiscountPrice").Caption = "مبلغ تخفیف"


            .Remove("ConvertRowID")
            .Remove("ConvertRowCode")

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
        ' The report and the chart receive the same trimmed, captioned table instance.
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Access is checked here with True, while SetUserAccess checks the same ID with False.
    ''' CalledForm_ gives the new form a reference back to this list.
    ''' </summary>
    Private Sub ShowNewForm()
        If Not Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_جدید, True) Then Exit Sub

        Dim frm_ As New FrmNewGood

        With frm_
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.SinglePage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewModes.MDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Checks the edit permission and then the current row before building the form; the RowID cell
    ''' falls back to -1 when it is not numeric.
    ''' </summary>
    Private Sub ShowEditForm()
        If Not Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_ویرایش, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim Frm_ As New FrmNewGood
        With Frm_
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.FrmEdit

            .RowID_ = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.SinglePage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewModes.MDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Unlike the new and edit paths, view mode checks no permission, only that a current row
    ''' exists.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim Frm_ As New FrmNewGood
        With Frm_
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.FrmView

            .RowID_ = CLng(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.SinglePage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewModes.MDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The connection and transaction are opened before the user confirms. Answering No exits
    ''' inside Try, so Finally still commits the empty transaction, shows no message since the count
    ''' is 0, and closes the connection. Each selected row is deleted in the shared transaction. The
    ''' first failure stops the loop, moves the grid to the failing row and rolls back every earlier
    ''' delete. For example, if the third of five rows fails, the first two are restored too.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_حذف, True) Then Exit Sub
        Dim selectedCount As Integer = GridEX1.SelectedItems.Count
        If selectedCount = 0 Then Exit Sub

        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim deleted_rows_count As Integer = 0
        Dim IsDeleteError As Boolean = False

        Cn.Open()

        Dim myTrans As System.Data.SqlClient.SqlTransaction = Cn.BeginTransaction
        Dim RowClass As New Salesroom.Good(myTrans, Cn)
        With (ProgressBarItem1)
            .Visible = True
            .Maximum = selectedCount
            .Minimum = 0
            .Value = 0
        End With
        Try

            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            For Each entry As GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID_ As Long = CLng(AmirValidation.Validating.GetNumericValue(entry.GetRow.Cells("RowID").Value, -1D))

                If RowClass.Delete_(RowID_) Then
                    deleted_rows_count += 1
                Else
                    IsDeleteError = True
                    GridEX1.MoveTo(entry.GetRow)
                    Exit For
                End If

                ' Advances only after a successful delete; Refresh and DoEvents repaint the bar
                ' while the loop holds the UI thread.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()

            Next
        Catch ex As Exception
            IsDeleteError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits only when no delete returned False and nothing threw. The grid is reloaded
            ' only when at least one row was actually deleted.
            If (Not (IsDeleteError)) Then
                myTrans.Commit()
                If deleted_rows_count > 0 Then
                    Msg.Info("تعداد " & deleted_rows_count.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                myTrans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Cleanup runs on every path, including the No answer and the rollback path.
            Cn.Close()
            Cn.Dispose()
            myTrans.Dispose()
            RowClass = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    Private Sub LoadSettings()
        Try

            ''--------Search Panel

            cboIsActive_Good.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Good

            ' These grid colours come from application settings rather than from per-form
            ' settings.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The combo index is saved first. If the search combo has no selected item, ToString throws
    ''' and is logged, so the index is kept but the search field is not saved.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_Good = cboIsActive_Good.SelectedIndex
            Settings_cboIsActive.Default.Save()

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGood = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Each button shows only when its permission passes; the Insert and F2 shortcuts in
            ' ThisForm_KeyDown depend on this visibility.
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_جدید, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_ویرایش, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(Enums.AccessID.فرم_کالا_حذف, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent because it changes the icon, images
    ''' and toolbar skin of controls created there.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the two listed products change the skin, and only Melvetia also swaps the icon and
    ''' button image; any other product keeps the designer defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Rahkar
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    btnGoodMeasureUnit.Image = My.Resources.MelvetiaSkin_GoodMeasureUnit
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
