' Lists shift document headers (ShiftDocH) for a Farsi date range and a search condition in a
' Janus GridEX. From the list the user can view, edit and delete documents, and can open the
' warehouse entry and exit documents linked to the current one. Load runs FormLoadEvents, which
' sets up the toolbar, an always-true condition and today's date, then calls Fill_Grid; each
' search control replaces WhereCondition_ and calls Fill_Grid again. Fill_Grid reloads dt_, hands
' a trimmed, captioned copy to the toolbar's report and chart, and returns to the row that was
' current before the reload. Deletion runs in one SQL transaction across all selected rows, so any
' failure rolls back the whole batch.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary

Public Class FrmSelectShiftDocH

#Region "Consts"
    ''' <summary>
    ''' Prefix added to every location string written to ErrorLog and TraceLog from this form.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectShiftDocH\"
#End Region

#Region "Variables"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to go back to that row.
    ''' </summary>
    Private current_RowID As Int64 = -1

    ''' <summary>
    ''' Read only when AppFormsViewMode is ByUserSettings, and only in FormLoadEvents, so it must be
    ''' set before the form loads.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    Private IsShowMaximized_ As Boolean = True

    ''' <summary>
    ''' Passed to ShiftDocH.Select_All as the filter. FormLoadEvents overwrites it with "and (1=1)",
    ''' so a value set before the form loads is replaced.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
    Private WhereCondition_ As String

    ''' <summary>
    ''' Last result of Select_All; the grid is bound to it and SetFastReportDataTable copies it.
    ''' </summary>
    Private dt_ As New DataTable
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Saves the search-field choice on close; errors are logged and never raised.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' ذخیره سازی متغییرهای این فرم در صورت نیاز

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Call FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Escape works in two steps: the first press hides an open ucWhere2 panel and the next one
    ''' closes the form. Insert, F2 and F3 act only while the matching toolbar button is visible, so
    ''' the buttons SetUserAccess hides also block the shortcuts.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode

                Case Keys.Escape
                    ' در صورت نمایش بودن پنل ساخت شروط جستجو، یکبار با فشردن کلید اسکیپ، آن پنهان می گردد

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

    ' رویداد مربوط به دریافت کلید
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        ' Home and End need at least one row, because MoveFirst and MoveLast are only called when
        ' RowCount is above zero.
        Select Case e.KeyCode

            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()

            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()

        End Select

    End Sub

    ' رویداد مربوط به دوبار کلیک روی گرید
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double-click goes through ShowEditForm, so it is subject to the same permission and
        ' record checks as the Edit button.
        UcGridToolBar1_Edit_Click()

    End Sub

    ' رویداد مربوط به کلیک روی دکمه های داخل سلولهای گرید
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

    ' نمایش دکمه های شروط جستجو
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click

        ucWhere2.Visible = Not ucWhere2.Visible

    End Sub

    ''' <summary>
    ''' The inline search replaces the whole condition and reloads the grid; it does not touch the
    ''' ucWhere2 panel.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue

        Fill_Grid()

    End Sub

    ''' <summary>
    ''' The panel is hidden before the reload, so it is already closed while the query runs.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue

        ' بستن پنل ساخت شروط جستجو
        ucWhere2.Visible = False

        Fill_Grid()

    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ' بستن پنل ساخت شروط جستجو
        ucWhere2.Visible = False

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled while rows are added, and Finally enables it again even if an
            ' error is swallowed.
            btnSelectAll.Enabled = False

            ' Selects every row index from 0 to RowCount-1; with no rows the loop does not run.
            ' DeleteRecord acts on these selections.
            For i As Integer = 0 To (GridEX1.RowCount - 1)
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True

        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

    ''' <summary>
    ''' Opens, in view mode, the warehouse entry document linked to the current shift document.
    ''' </summary>
    Private Sub btnShowWhDoc_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_1.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A RowID cell that is not numeric gives -1.
        Dim ShiftDocH_RowID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim FromWhDocType1 As Fix_WhDocType1 = 0
        Dim FromWhDocType2 As Fix_WhDocType2 = 0

        Dim Dt_WhDocH As DataTable
        Dim objWhDocH As New WhDocH

        ' Get_RowID_3 finds the warehouse header linked to this shift document with the entry
        ' subtype.
        Dim WhDocH_RowID As Int64 = objWhDocH.Get_RowID_3(ShiftDocH_RowID, Fix_WhDocType2.Warehouse_Ent_By_ShiftDoc)
        Dt_WhDocH = objWhDocH.Select_By_RowID(WhDocH_RowID)
        ' Both types are read from the header that was found. When no row is found they stay 0 and
        ' the form still opens with WhDocH_RowID.
        If Dt_WhDocH.Rows.Count > 0 Then
            FromWhDocType1 = AmirValidation.Validating.GetNumericValue(Dt_WhDocH.Rows(0)("Fix_WhDocType1_ID"), 0)
            FromWhDocType2 = AmirValidation.Validating.GetNumericValue(Dt_WhDocH.Rows(0)("Fix_WhDocType2_ID"), 0)

        End If
        '------------------------------------------------------------------

        ' مشاهده سند انبار مربوطه - انتقال کالا بین انبارها - گزینه انبار مقصد
        Dim New_Ent_WhDoc As New FrmNewWhDoc
        With New_Ent_WhDoc
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = FromWhDocType1
            .Fix_WhDocType2_ = FromWhDocType2
            .RowID_ = WhDocH_RowID

            ' Only the owner setting is used here; unlike ShowEditForm, AppFormsViewMode is not
            ' consulted.
            If My.Settings.IsFormOwnerActive = True Then .Owner = Me

            .Show()
            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Same as btnShowWhDoc_1_Click, except that it looks up the linked document with the exit
    ''' subtype.
    ''' </summary>
    Private Sub btnShowWhDoc_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_2.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim ShiftDocH_RowID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim FromWhDocType1 As Fix_WhDocType1 = 0
        Dim FromWhDocType2 As Fix_WhDocType2 = 0

        Dim Dt_WhDocH As DataTable
        Dim objWhDocH As New WhDocH

        Dim WhDocH_RowID As Int64 = objWhDocH.Get_RowID_3(ShiftDocH_RowID, Fix_WhDocType2.Warehouse_Exit_By_ShiftDoc)
        Dt_WhDocH = objWhDocH.Select_By_RowID(WhDocH_RowID)
        If Dt_WhDocH.Rows.Count > 0 Then
            FromWhDocType1 = AmirValidation.Validating.GetNumericValue(Dt_WhDocH.Rows(0)("Fix_WhDocType1_ID"), 0)
            FromWhDocType2 = AmirValidation.Validating.GetNumericValue(Dt_WhDocH.Rows(0)("Fix_WhDocType2_ID"), 0)

        End If
        '------------------------------------------------------------------

        ' مشاهده سند انبار مربوطه - انتقال کالا بین انبارها - گزینه انبار مبدا
        Dim Exit_WhDoc As New FrmNewWhDoc
        With Exit_WhDoc
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = FromWhDocType1
            .Fix_WhDocType2_ = FromWhDocType2
            .RowID_ = WhDocH_RowID

            If My.Settings.IsFormOwnerActive = True Then .Owner = Me

            .Show()
            .Focus()
        End With

    End Sub

#End Region

#Region "Form Procedures"

    ''' <summary>
    ''' Order matters here. Fill_Grid runs before ucWhere1 gets its saved default field and before
    ''' the toolbar's UserControl_Load. SetUserAccess runs last, so its button visibility is the
    ''' last value set during load.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            Call Fill_Combo()

            ' TabForm leaves WindowState as designed.
            Select Case My.Settings.AppFormsViewMode
                Case Fix_AppFormsViewModes.ByUserSettings
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Fix_AppFormsViewModes.MdiChild
                    Me.WindowState = FormWindowState.Normal

                Case Fix_AppFormsViewModes.TabForm

            End Select

            With UcGridToolBar1
                ' UniqName appends the current user's RowID, so it differs per user;
                ' UniqNameReport is the form name alone and is the same for all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString

                .UniqNameReport = Me.Name

                .ConnectionString = PublicVariables.CnString

                .OwenerForm = Me

            End With

            ' An always-true condition, so the first load filters by date only.
            WhereCondition_ = "and (1=1)"
            ' Both dates start at today, so the first list covers only the current Farsi date.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            Call Fill_Grid()

            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectShiftDocH
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            Call LoadSettings()

            ' بررسی دسترسی کاربر گروهی برای ویرایش این فرم
            Call SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid. Search is disabled and the status text is shown, and DoEvents repaints the
    ''' label before the blocking query. The current RowID is saved before DataSource is replaced,
    ''' then Find moves back to the row with that RowID. Finally clears the label and re-enables
    ''' search even when the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)

        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' This must run before rebinding, while CurrentRow still refers to the old data.
            Set_current_RowID()

            Dim obj As New ShiftDocH
            dt_ = obj.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            GridEX1.DataSource = dt_

            ' An exception here skips the Find below, so after a reload with a different column
            ' set the grid is not repositioned.
            SetFastReportDataTable()

            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)

        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub

    ''' <summary>
    ''' Resets to -1 first, so a value from an earlier reload never survives when there is no usable
    ''' current row.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

    End Sub

    ' تنظیمات لیست اطلاعات مورد نظر در مجموعه داده اختصاصی گزارش سیستم
    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns does not change dt_, which the grid is bound
        ' to. Remove throws if a column is missing, and a missing name in Cols(...) gives Nothing;
        ' both depend on Select_All returning every column named here.
        Dim Dt_Report As DataTable = dt_.Copy

        Dim Cols As DataColumnCollection = Dt_Report.Columns
        ' ستونهایی که باید از لیست حذف شوند

        Cols.Remove("RowID")
        Cols.Remove("FinancialYear_ID")
        Cols.Remove("Fix_RecordStatusType_ID")
        Cols.Remove("Warehouse_ID_From")
        Cols.Remove("Warehouse_ID_To")

        ' ستونهای فارسی کردن نوشته روی عنوان ستونها در گزارش سیستم
        Cols("DocNo").Caption = "شماره"
        Cols("FDate").Caption = "تاریخ"
        Cols("MDate").Caption = "تاریخ میلادی"
        Cols("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
        Cols("Warehouse_ID_From_N").Caption = "انبار مبدا"
        Cols("Warehouse_ID_To_N").Caption = "انبار مقصد"
        Cols("InsertedBy_N").Caption = "کاربر ثبت کننده"
        Cols("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
        Cols("RowDesc").Caption = "توضیحات"

        ' The raw user id columns are dropped, while their _N columns stay with the captions set
        ' above.
        Cols.Remove("InsertedBy")
        Cols.Remove("UpdatedBy")

        Cols("FDateInsert").Caption = "تاریخ ثبت رکورد"
        Cols("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
        Cols("FTimeInsert").Caption = "زمان ثبت رکورد"
        Cols("FTimeUpdate").Caption = "زمان ویرایش رکورد"
        Cols("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
        Cols("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
        Cols("RowUpdateVersion").Caption = "نسخه رکورد"

        Cols.Remove("UniqueIdentifierValue")
        Cols.Remove("Branch_ID")
        Cols.Remove("IsSend")

        Cols = Nothing

        ' جدول اطلاعات فاست ریپورت
        UcGridToolBar1.DataTableFastReport = Dt_Report
        UcGridToolBar1.DataTableChart = Dt_Report

    End Sub

    Private Sub ShowNewForm()
        If Not Functions.IsAccess(5020, True) Then Exit Sub


    End Sub

    ''' <summary>
    ''' Checks run in order: permission code 6020, then a usable current row, then the per-record
    ''' checks for other users' records and fixed records on table "ShiftDocH". Only then is the
    ''' edit form opened.
    ''' </summary>
    Private Sub ShowEditForm()
        If Not Functions.IsAccess(6020, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        If Not Functions.IsAccess_EditOtherUsersRecords("ShiftDocH", RowID, True) Then Exit Sub

        If Not Functions.IsAccess_EditFixedRecords("ShiftDocH", RowID, True) Then Exit Sub


        Dim obj As New FrmNewShiftDoc

        With obj
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit
            .RowID_ = RowID

            ' ByUserSettings sets an owner if that setting is on, MdiChild attaches the form to
            ' FrmMain, and TabForm sets neither.
            Select Case My.Settings.AppFormsViewMode
                Case Fix_AppFormsViewModes.ByUserSettings
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me

                Case Fix_AppFormsViewModes.MdiChild
                    .MdiParent = My.Forms.FrmMain

                Case Fix_AppFormsViewModes.TabForm

            End Select

            .Show()
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Unlike edit and delete, this has no IsAccess check; it only needs a current row.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        Dim obj As New FrmNewShiftDoc

        With obj
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .RowID_ = RowID

            Select Case My.Settings.AppFormsViewMode
                Case Fix_AppFormsViewModes.ByUserSettings
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me

                Case Fix_AppFormsViewModes.MdiChild
                    .MdiParent = My.Forms.FrmMain

                Case Fix_AppFormsViewModes.TabForm

            End Select

            .Show()
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Deletes all selected shift documents in one transaction after a permission check and a
    ''' confirmation.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not Functions.IsAccess(7020, True) Then Exit Sub

        Dim SelectedCount As Integer = GridEX1.SelectedItems.Count
        If SelectedCount = 0 Then Exit Sub

        ' The connection and transaction are opened before the confirmation. Answering No exits
        ' inside Try, and Finally then commits the empty transaction and closes the connection,
        ' because errOccured is still False.
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeletedRowsCount As Integer = 0
        Dim errOccured As Boolean = False

        cn.Open()
        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim Obj As New ShiftDocH(tr, cn)

        ' The maximum equals the number of selected rows, so the bar fills when every row has been
        ' processed.
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            ' For each row, stock is corrected for the linked entry document and then for the exit
            ' document, and only then is the header deleted. Any failure jumps to EndOfTry and
            ' ends the loop. For example, with 3 rows selected and a failed Delete_ on the third,
            ' DeletedRowsCount is 2, but the rollback undoes both earlier deletions as well.
            For Each SelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = AmirValidation.Validating.GetNumericValue(SelectedItem.GetRow.Cells("RowID").Value, -1)

                ' Both helpers share tr and cn, so their changes commit or roll back with the
                ' header deletion.
                Dim obj_WhDocH As New WhDocH(tr, cn)
                Dim obj_WhDocD As New WhDocD(tr, cn)

                Dim RowID_Ent As Int64 = obj_WhDocH.Get_RowID_3(RowID, Fix_WhDocType2.Warehouse_Ent_By_ShiftDoc)
                Dim RowID_Exit As Int64 = obj_WhDocH.Get_RowID_3(RowID, Fix_WhDocType2.Warehouse_Exit_By_ShiftDoc)

                ' اصلاح مقادیر ستون موجودی انبار در جدول کالاهای اسناد حذفی قبل از صدور حکم حذف اسناد مربوطه
                If Not obj_WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_Ent, Fix_WhDocType1.Warehouse_Ent) Then
                    errOccured = True
                    GoTo EndOfTry
                End If
                If Not obj_WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_Exit, Fix_WhDocType1.Warehouse_Exit) Then
                    errOccured = True
                    GoTo EndOfTry
                End If

                If Obj.Delete_(RowID) Then
                    DeletedRowsCount += 1
                Else
                    errOccured = True
                    ' Moves to the row that failed so the user can see which document was not
                    ' deleted.
                    GridEX1.MoveTo(SelectedItem.GetRow)
                    GoTo EndOfTry
                End If

                ProgressBarItem1.Value += 1

                Bar1.Refresh()
                ' Lets the progress bar repaint between rows.
                My.Application.DoEvents()
            Next

' Every failure path jumps here so that Finally decides between commit and rollback.
EndOfTry:

        Catch ex As Exception
            errOccured = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            ' Commits only if no step failed. The message and the reload happen only when at least
            ' one row was deleted.
            If errOccured = False Then
                tr.Commit()
                If DeletedRowsCount > 0 Then
                    Msg.Info("تعداد " & DeletedRowsCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If

            ' The connection is closed and disposed on both the commit and the rollback path.
            cn.Close()
            cn.Dispose()

            tr.Dispose()
            Obj = Nothing

            ProgressBarItem1.Visible = False

        End Try

    End Sub

    Private Sub Fill_Combo()

    End Sub

    Private Sub LoadSettings()
        Try

            ' Alternating row colours are applied before the shared grid style from ClsGeneral.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)

        End Try

    End Sub

    Private Sub SaveSettings()
        Try

            ' ذخیره سازی اطلاعات کنترل جستجوی رکوردهای گرید
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectShiftDocH = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString

            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)

        End Try

    End Sub

    ' بررسی دسترسی کاربر جاری برای ویرایش این بخش
    Private Sub SetUserAccess()
        Try

            ' Uses the same codes that ShowEditForm (6020) and DeleteRecord (7020) check, here
            ' with False as the second argument, to hide the buttons in advance.
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6020, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7020, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)

        End Try

    End Sub

#End Region

#Region "Load Product Settings"

    ''' <summary>
    ''' LoadProductSettings uses UcGridToolBar1, so it has to run after InitializeComponent has
    ''' created it.
    ''' </summary>
    Public Sub New()
        ' برای اضافه کردن پشتیبانی طراح ویندوز ازاین تماس استفاده کنید
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the same toolbar skin; any other product leaves the skin
            ' unchanged.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.FlSalesroom
                    UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.OOK_Salesroom
                    UcGridToolBar1.Set_ActiveSkin()


            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)

        End Try

    End Sub

#End Region

End Class
