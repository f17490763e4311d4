' Lists warehouse document headers in a grid and lets the user view, edit, print or delete them. A
' load fills the type combo, sets both date boxes to today and calls Fill_Grid. Fill_Grid passes
' the two dates, the selected combo value and WhereCondition_ to Salesroom.WhDocH.Select_All and
' binds the result to the grid. It then hands a trimmed copy of that table to the toolbar for
' reports and charts. The search controls replace WhereCondition_ and reload, and a batch delete
' runs inside one SQL transaction. A caller must set the two public fields before the form loads,
' because the combo is filled only once.
Imports System.Data.SqlClient
Imports AmirLibrary
Imports SR_Common.Enums
Imports SR_Common
Imports SR_DatabaseLayer
Imports Janus.Windows.GridEX
Imports DevComponents.DotNetBar
Public Class FrmSelectWhDoc_2

#Region "  Declarations & Enums"
    ''' <summary>
    ''' Prefix for every ErrorLog entry in this form, so a logged error names both the form and the
    ''' routine that raised it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectWhDoc_2\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload; -1 means no row. Fill_Grid uses it
    ''' to return the cursor to the same document after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' The table bound to GridEX1, replaced on every Fill_Grid. SetFastReportDataTable works on a
    ''' copy of it so the grid's columns stay intact.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Values above -1 preselect that document type in the combo and disable the combo, locking the
    ''' list to one type. The default of -1 leaves the combo free to change.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1
    ''' <summary>
    ''' Passed to Fix_WhDocType2.Select_All in Fill_Combo to limit which second-level types the
    ''' combo offers.
    ''' </summary>
    Public Fix_WhDocType1_ As Fix_WhDocType1 = Fix_WhDocType1.None
#End Region

#Region "Form Properties"
    ''' <summary>
    ''' Honoured only when the application view mode is ShowMaxmized; in Restored mode the form is
    ''' always set to Normal.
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

    ''' <summary>
    ''' SQL fragment passed unchanged to Select_All. Load sets it to "and (1=1)", which filters
    ''' nothing; each search control replaces the whole string.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#End Region

#Region " Form Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
     Handles Me.FormClosed
        Try

            ' A failure while saving the search field is logged and does not stop the form from
            ' closing.
            SaveSettings()
       
        Catch ex As Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Any exception during loading is logged and the form still opens, possibly with an
            ' empty grid.
            Call FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape hides the search panel first; only a press while the panel is hidden
                    ' closes the form.
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                Case Keys.Insert
                    ' The shortcut keys act only when the matching toolbar button is visible, so a
                    ' button hidden by SetUserAccess cannot be reached from the keyboard.
                    If UcGridToolBar1.btnNew_Visible Then
                        Call UcGridToolBar1_Add_Click()
                        Exit Sub
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        Call UcGridToolBar1_Edit_Click()
                        Exit Sub
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        Call UcGridToolBar1_View_Click()
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount check keeps Home and End from trying to move inside an empty grid.
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-clicking runs the full edit path, including all of its access checks.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "UcGridToolBar Events"
    'Add Click
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        ShowNewForm()
    End Sub

    'Delete Click
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub

    'Edit Click
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub

    'View Click
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub

    'Search Click
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the search panel; Escape and the panel's own close button only ever hide it.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "UcWhere Controls Events"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        ' Unlike ucWhere1, the ucWhere2 panel hides itself before the reload.
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "Form Controls Events"
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSelectAll.Click
        Dim i As Integer
        Try
            ' The button is disabled during the loop and re-enabled in Finally even if adding
            ' fails. Exceptions from the loop are swallowed without logging.
            btnSelectAll.Enabled = False

            ' Selects every row index from 0 to RowCount-1, so a following delete processes every
            ' row currently shown.
            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnPrint.Click
        ' The three guards stop printing on an empty grid, when there is no current row, or when
        ' the current row has a negative index.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        ' The RowID cell is read as a number, with -1 when it is missing or not numeric. Printing
        ' uses the user's default report id and an empty third argument.
        Dim WhDoc_RowID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        General.Fix_Reports.Print_WhDoc(WhDoc_RowID, PublicVariables.AppUserSettings_.DefaultFix_Reports_ID, "")

    End Sub
#End Region

#Region " Form Routines"
    Private Sub FormLoadEvents()
        Try

            Call Fill_Combo()
            ' Window state follows the application-wide view mode; any other mode leaves the
            ' designer's state unchanged.
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModes.ShowMaxmized
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case AppFormsViewModes.Restored
                    Me.WindowState = FormWindowState.Normal
            End Select

            With Me.UcGridToolBar1
                ' UniqName includes the current user's RowID, so each user of this form gets a
                ' distinct toolbar name; UniqNameReport is per form only.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            WhereCondition_ = "and (1=1)"
            ' Both dates start at today's Farsi date, so the first query spans a single day.
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            ' The grid is filled before the search controls and toolbar run UserControl_Load. Grid
            ' styling in LoadSettings and button visibility in SetUserAccess are applied last.
            Call Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDoc_2
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            Call LoadSettings()
            Call SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid. It records the current RowID, queries through Select_All, binds the
    ''' result, rebuilds the report table and moves back to the recorded row. Errors are logged, and
    ''' the status label and search button are always restored.
    ''' </summary>
    Public Sub Fill_Grid()
        Const RutineName As String = ClassFullName_ & "Sub Fill_Grid"
        Call TraceLog.WriteLog(RutineName, TraceLog.RutineLocation.start)
        Dim Salesroom_WhDocH As Salesroom.WhDocH
        Try

            ucWhere1.btnSearch_Enabled = False

            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status text paint before the blocking database call.
            My.Application.DoEvents()
            ' Must run before DataSource is replaced, because rebinding loses the current row.
            Call Set_current_RowID()

            Salesroom_WhDocH = New Salesroom.WhDocH
            dt_ = Salesroom_WhDocH.Select_All(Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, _
             cboFix_WhDocType2_ID.SelectedValue, Me.WhereCondition_)

            GridEX1.DataSource = dt_

            ' Rebuilt on every load so the toolbar's report and chart always match the rows in the
            ' grid.
            Call SetFastReportDataTable()

            ' Looks up the saved RowID in the new data. When it is -1 or that document is gone,
            ' for example after a delete, no row matches and the grid keeps its default position.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        Call TraceLog.WriteLog(RutineName, TraceLog.RutineLocation.Final)
    End Sub

    Private Sub Set_current_RowID()
        ' Resets to -1 first, so any early exit leaves "no row" rather than a stale id.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        Dim dt_T As DataTable
        Dim cols As DataColumnCollection
        dt_T = dt_.Copy ' do not change main datatable that used for update other datatables in gridex
        cols = dt_T.Columns
        ' Drops id and key columns from the report copy. Each Remove throws if the column is
        ' absent, so this list must match what Select_All returns. Such an exception goes to
        ' Fill_Grid's Catch, which then also skips the row restore.
        cols.Remove("RowID")
        cols.Remove("FinancialYear_ID")
        cols.Remove("Fix_RecordStatusType_ID")
        cols.Remove("Fix_WhDocType1_ID")
        cols.Remove("Fix_WhDocType2_ID")
        cols.Remove("Warehouse_ID")
        cols.Remove("Fix_DiscountType_ID")
        cols.Remove("Coffer_ID")
        cols.Remove("Person_ID")
        cols.Remove("ManufactureDocH_ID")
        cols.Remove("DefinedBySystem")
        cols.Remove("ShiftDocH_ID")
        cols.Remove("WarehouseComputationDocH_ID")

        ' Persian captions become the report and chart headers; any column left uncaptioned shows
        ' its column name instead.
        cols("DocNo").Caption = "شماره"
        cols("ReferenceValue").Caption = "رفرنس"
        cols("FDate").Caption = "تاریخ"
        cols("MDate").Caption = "تاریخ میلادی"
        cols("DiscountPercent").Caption = "درصد تخفیف"
        cols("DiscountPrice").Caption = "مبلغ تخفیف"
        cols("SettlePrice").Caption = "مبلغ تسویه نقدی"
        cols("TaxPercent").Caption = "درصد مالیات"
        cols("TaxPrice").Caption = "مبلغ مالیات"
        cols("TotalPrice").Caption = "جمع مبلغ کالاها"
        cols("TotalDiscountPriceItems").Caption = "جمع مبلغ تخفیف اقلام"
        cols("TotalTaxPriceItems").Caption = "جمع مبلغ مالیات اقلام"
        cols("PayablePrice").Caption = "مبلغ قابل پرداخت"


        cols("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
        cols("Fix_WhDocType1_ID_N").Caption = "نوع سند انبار"
        cols("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
        cols("Warehouse_ID_N").Caption = "انبار"
        cols("Fix_DiscountType_ID_N").Caption = "نوع تخفیف"
        cols("Coffer_ID_N").Caption = "صندوق"
        cols("Person_ID_C").Caption = "کد طرف حساب"
        cols("Person_ID_N").Caption = "نام طرف حساب"

        cols("InsertedBy_N").Caption = "کاربر ثبت کننده"
        cols("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
        cols("TotalIncreasePrice").Caption = "جمع اضافات فاکتور"
        cols("TotalDecreasePrice").Caption = "جمع کسورات فاکتور"
        cols("RowDesc").Caption = "توضیحات"

        ' The raw user id columns are removed while their _N name columns stay visible.
        cols.Remove("InsertedBy")
        cols.Remove("UpdatedBy")

        cols("FDateInsert").Caption = "تاریخ ثبت رکورد"
        cols("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
        cols("FTimeInsert").Caption = "زمان ثبت رکورد"
        cols("FTimeUpdate").Caption = "زمان ویرایش رکورد"
        cols("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
        cols("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
        cols("RowUpdateVersion").Caption = "نسخه رکورد"

        cols.Remove("UniqueIdentifierValue")
        cols.Remove("Branch_ID")
        cols.Remove("IsSend")

        ' The same trimmed table serves both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt_T
        UcGridToolBar1.DataTableChart = dt_T
    End Sub

    ''' <summary>
    ''' Add New record
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowNewForm()


        If Salesroom.Functions.IsAccess(Enums.APIs.Salesroom_WhDocH_Add, True) = False Then Exit Sub


    End Sub

    ''' <summary>
    ''' Edit Record
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowEditForm()

        ' The access check comes before the row checks, so a user without edit rights gets no
        ' further even on an empty grid.
        If Salesroom.Functions.IsAccess(Enums.APIs.Salesroom_WhDocH_Edit, True) = False Then Exit Sub

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim Row_ID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        ' Once the row is known, two more checks apply to the "WhDocH" record: one for records of
        ' other users and one for fixed records.
        If Salesroom.Functions.IsAccess_EditOtherUsersRecords("WhDocH", Row_ID, True) = False Then Exit Sub
        If Salesroom.Functions.IsAccess_EditFixedRecords("WhDocH", Row_ID, True) = False Then Exit Sub

        ' Both types stay 0 if the header no longer exists in the database; the edit form then
        ' opens with type 0.
        Dim Fix_WhDocType1_ID As Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ID As Fix_WhDocType2 = 0
        Dim dt As DataTable
        Dim Salesroom_WhDocH_Select As New Salesroom.WhDocH
        ' The types are re-read from the database by RowID rather than taken from the grid cells.
        dt = Salesroom_WhDocH_Select.Select_By_RowID(Row_ID)
        If dt.Rows.Count > 0 Then
            Fix_WhDocType1_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType2_ID"), 0)
        End If

        Dim frm As New FrmNewWhDoc
        With frm
            ' For direct stock adjustment documents, the person and goods type fields are disabled
            ' and the summary panel is hidden before the form is shown.
            Select Case Fix_WhDocType2_ID
                Case Fix_WhDocType2.WhDoc_Fix_DirectStockAdjusment
                    .ucfPerson_ID.Enabled = False
                    .cboFix_GoodType.Enabled = False
                    .Panel_Summorize.Visible = False
            End Select
            ' CalledForm_ gives the edit form a reference back to this list.
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = Row_ID
            ' In ShowMaxmized mode the new form is owned by this one only when IsFormOwnerActive
            ' is set; in Restored mode it becomes an MDI child of FrmMain.
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModes.ShowMaxmized
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case AppFormsViewModes.Restored
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' View Record
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowViewForm()
        ' Viewing makes no access checks but resolves the document types the same way as editing.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim Row_ID As Int64 = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

        Dim Fix_WhDocType1_ID As Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ID As Fix_WhDocType2 = 0
        Dim dt As DataTable
        Dim Salesroom_WhDocH_Select As New Salesroom.WhDocH
        dt = Salesroom_WhDocH_Select.Select_By_RowID(Row_ID)
        If dt.Rows.Count > 0 Then
            Fix_WhDocType1_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType2_ID"), 0)
        End If

        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = Row_ID
            Select Case My.Settings.AppFormsViewMode
                Case AppFormsViewModes.ShowMaxmized
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case AppFormsViewModes.Restored
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    'Delete Selected Record from Database
    Private Sub DeleteRecord()

        ' Deletes every selected row inside one transaction. For each row it reads the type,
        ' adjusts warehouse stock and then deletes the header. Any failure stops the loop and
        ' rolls back all rows in the batch.
        If Salesroom.Functions.IsAccess(APIs.Salesroom_WhDocH_Delete, True) = False Then Exit Sub


        Dim Selected_Records_Count As Integer = GridEX1.SelectedItems.Count
        If Selected_Records_Count = 0 Then Exit Sub
        ' The connection and transaction open before the confirmation. If the user answers No,
        ' Finally still runs: err is False, so an empty transaction commits, no message is shown
        ' and the connection closes.
        Dim cn1 As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim deleted_rows_count As Integer = 0
        Dim err As Boolean = False

        Dim r As GridEXSelectedItem
        Dim WhDoc_RowID As Int64

        cn1.Open()
        Dim tr As SqlTransaction = cn1.BeginTransaction
        ' This single header object, bound to the transaction, performs every delete in the batch.
        Dim Salesroom_WhDocH As New Salesroom.WhDocH(tr, cn1)
        Dim Salesroom_WhDocD As Salesroom.WhDocD
        Dim Salesroom_WhDocH_Select As Salesroom.WhDocH

        With Me.ProgressBarItem1
            .Visible = True 'Visible = True
            ' The progress maximum equals the selection count, and each fully processed row adds
            ' one.
            .Maximum = Selected_Records_Count
            .Minimum = 0
            .Value = 0
        End With
        Dim dt As DataTable
        Dim Fix_WhDocType1_ID As Fix_WhDocType1

        Try
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If
            ' one by one Deleting Selected rows 
            For Each r In GridEX1.SelectedItems
                WhDoc_RowID = AmirValidation.Validating.GetNumericValue(r.GetRow.Cells("RowID").Value, -1)

                ' The lookup object shares the transaction and connection, so it reads within the
                ' same transaction as the deletes.
                Salesroom_WhDocH_Select = New Salesroom.WhDocH(tr, cn1)
                Fix_WhDocType1_ID = 0
                dt = Salesroom_WhDocH_Select.Select_By_RowID(WhDoc_RowID)
                If dt.Rows.Count > 0 Then
                    Fix_WhDocType1_ID = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType1_ID"), 0)
                End If
                Salesroom_WhDocD = New Salesroom.WhDocD(tr, cn1)
                ' The stock update runs before the header delete and uses the type just read. If
                ' it returns False, the loop ends with err set and nothing is deleted for that
                ' row.
                If Salesroom_WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDoc_RowID, Fix_WhDocType1_ID) = False Then
                    err = True
                    Exit For
                Else
                    If Salesroom_WhDocH.Delete_(WhDoc_RowID) Then
                        deleted_rows_count += 1
                    Else
                        err = True
                        ' On a failed delete the grid moves to the failing row so the user can see
                        ' which document stopped the batch.
                        GridEX1.MoveTo(r.GetRow)
                        Exit For
                    End If
                End If

                With Me.ProgressBarItem1
                    .Value += 1
                End With
                Bar1.Refresh()
                ' DoEvents lets the progress bar repaint between rows.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            ' Any exception marks err, so Finally rolls back instead of committing.
            err = True
            PublicVariables.LastErrorDesc_ = ex.Message
            ErrorLog.WriteLog(Information.Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", ex.Message)
        Finally
            ' For example, with three rows selected and the third delete failing, err is True and
            ' the rollback undoes all three. The error message shows and the grid is not reloaded.
            If err = False Then
                tr.Commit()
                If deleted_rows_count > 0 Then
                    Msg.Info("تعداد " & deleted_rows_count.ToString & " رکورد حذف گردید ", "توجه")
                    ' The grid reloads only after a commit that removed at least one row.
                    Me.Fill_Grid()
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If

            cn1.Close()
            cn1.Dispose()
            tr.Dispose()
            Salesroom_WhDocH = Nothing
            Me.ProgressBarItem1.Visible = False
        End Try

    End Sub

    Private Sub Fill_Combo()
        Dim Fix_WhDocType2_ As New Salesroom.Fix_WhDocType2
        Dim dt As DataTable

        ' The second-level types offered depend on Fix_WhDocType1_, queried with an empty second
        ' argument.
        dt = Fix_WhDocType2_.Select_All(Me.Fix_WhDocType1_, "")
        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' A preset value selects that type and disables the combo so the user cannot change it.
        If Me.cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub
    Private Sub LoadSettings()
        Try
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

            ' If no search field is selected, SelectedItem.ToString throws; the error is logged
            ' and nothing is saved. The saved value is read back as DefaultSearchField on the next
            ' load.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDoc_2 = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString

            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Only Edit and Delete visibility is set here. New and View keep whatever visibility
            ' the toolbar set in its own load.
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(APIs.Salesroom_WhDocH_Edit, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(APIs.Salesroom_WhDocH_Delete, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub
#End Region

    Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Must follow InitializeComponent, because LoadProductSettings uses UcGridToolBar1, which
        ' the designer code creates.
        Me.LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Sub LoadProductSettings()
        Try
            ' Both listed product values apply the toolbar's active skin; any other product keeps
            ' the default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.PGS
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.MeliPayamak
                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
