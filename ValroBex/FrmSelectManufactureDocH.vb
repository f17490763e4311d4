' Lists manufacture documents whose dates fall between two Farsi date boxes and match an optional
' search condition, shows them in a Janus grid, and opens, edits or deletes them. Loading sets up
' the toolbar and default filter, then fills the grid. Each refill remembers the focused RowID,
' requeries ManufactureDocH, rebinds the grid, gives the toolbar a trimmed copy for reports and
' charts, and moves back to the remembered row. Deleting runs in one SQL transaction shared by
' every data object involved, so any failure undoes the whole batch. Two buttons open the
' warehouse documents linked to the focused row, read-only.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common.Enums
Imports AmirLibrary
Imports SR_Common
Public Class FrmSelectManufactureDocH
    ''' <summary>
    ''' Prefix written into every error-log and trace-log entry so the failing routine can be
    ''' identified.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectManufactureDocH\"
    ''' <summary>
    ''' RowID focused just before a refill, captured by Set_current_RowID and searched for after
    ''' rebinding; -1 means there was no usable current row.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result of ManufactureDocH.Select_All; the grid is bound to it and
    ''' SetFastReportDataTable works on a copy of it.
    ''' </summary>
    Dim dt_ As New DataTable
    ''' <summary>
    ''' Condition passed unchanged to Select_All together with the two dates; the load-time default
    ''' "and (1=1)" matches every row, so the first fill is limited only by the date range.
    ''' </summary>
    Private WhereCondition_ As String
    ''' <summary>
    ''' Only read when AppFormsViewMode is 0; in mode 1 the form always opens in Normal state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

#Region "Form Properties"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ''' <summary>
    ''' FormLoadEvents overwrites the field with "and (1=1)", so a value set before the form loads
    ''' does not reach the first query.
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

#Region "Form Events"
    ''' <summary>
    ''' Persists the ucWhere1 default search field on close; a failure is only logged and never
    ''' blocks closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '----------------------------------------
        Try
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape closes the floating ucWhere2 panel first and only closes the form on a second press
    ''' when the panel is hidden. Insert, F2 and F3 run only while the matching toolbar button is
    ''' visible, so shortcuts follow the visibility set by SetUserAccess.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '----------------------------------
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' RowCount guards keep Home and End from moving inside an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        '---------------------------------------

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
    ''' Double-click goes through ShowEditForm, so its own permission and per-record checks still
    ''' apply even though the Edit button visibility is not consulted here.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ''----------------------------------------        
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region "ucGridToolBar Events"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        '-----------------------------------------
        ShowNewForm()
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        '--------------------------------------------
        DeleteRecord()
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        '---------------------------------------------
        ShowEditForm()
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        '--------------------------------------------
        ShowViewForm()
    End Sub
    ''' <summary>
    ''' Search toggles the ucWhere2 panel; hiding happens again in its Search and Close handlers.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        '--------------------------------------------
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "ucWhere Events"
    ''' <summary>
    ''' Keeps the current date range and requeries with the new condition; ucWhere1 stays visible.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        '-----------------------------------
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' The panel is hidden before refilling so the grid is unobstructed while the query runs.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        '-----------------------------------
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        '--------------------------------
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "ButtonClick Events"
    ''' <summary>
    ''' Adds every grid row index, 0 through RowCount-1, to SelectedItems, the collection
    ''' DeleteRecord walks. The button is disabled during the loop, exceptions are swallowed, and
    ''' Finally always re-enables it.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        '----------------------------------------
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
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub
    ''' <summary>
    ''' Finds the warehouse document linked to the focused row through the ManufactureDoc_To_WhDoc
    ''' link type and opens it in FrmNewWhDoc in View mode.
    ''' </summary>
    Private Sub btnShowWhDoc_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_1.Click
        '------------------------------------
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        ' A RowID cell that is not numeric yields -1, which is then passed to Get_RowID_2 as is.
        Dim Doc_RowID As Int64 = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
        Dim Fix_WhDocType1_ID_ As Fix_WhDocType1 = Fix_WhDocType1.None
        Dim Fix_WhDocType2_ As Fix_WhDocType2 = Fix_WhDocType2.None
        Dim ObjWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
        Dim RowID_ As Int64 = ObjWhDocH.Get_RowID_2(Doc_RowID, Fix_WhDocType2.ManufactureDoc_To_WhDoc)
        Dim dtWhDocH As DataTable = ObjWhDocH.Select_By_RowID(RowID_)
        ' If no warehouse row comes back, both type values stay None and the form still opens with
        ' whatever RowID Get_RowID_2 returned.
        If dtWhDocH.Rows.Count > 0 Then
            Fix_WhDocType1_ID_ = System.Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(dtWhDocH.Rows(0)("Fix_WhDocType1_ID"), 0))
            Fix_WhDocType2_ = System.Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(dtWhDocH.Rows(0)("Fix_WhDocType2_ID"), 0))
        End If
        Dim Frm As New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = RowID_
            ' Owner is set only when the setting is on; unlike ShowViewForm this form is never
            ' made an MDI child.
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Same flow as the first warehouse button, but follows the MasterConsumerDoc_To_WhDoc link
    ''' type.
    ''' </summary>
    Private Sub btnShowWhDoc_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_2.Click
        '------------------------------------
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim Doc_RowID As Int64 = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
        Dim Fix_WhDocType1_ID_ As Fix_WhDocType1 = Fix_WhDocType1.None
        Dim Fix_WhDocType2_ As Fix_WhDocType2 = Fix_WhDocType2.None
        Dim ObjWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
        Dim RowID_ As Long = ObjWhDocH.Get_RowID_2(Doc_RowID, Fix_WhDocType2.MasterConsumerDoc_To_WhDoc)
        Dim dtWhDocH As DataTable = ObjWhDocH.Select_By_RowID(RowID_)
        If dtWhDocH.Rows.Count > 0 Then
            Fix_WhDocType1_ID_ = System.Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(dtWhDocH.Rows(0)("Fix_WhDocType1_ID"), 0))
            Fix_WhDocType2_ = System.Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(dtWhDocH.Rows(0)("Fix_WhDocType2_ID"), 0))
        End If
        Dim Frm As New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = RowID_
            If My.Settings.IsFormOwnerActive Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
   

#End Region

#Region "Form Detail"
    ''' <summary>
    ''' Order matters here: the filter and both dates are set before Fill_Grid uses them, and
    ''' SetUserAccess runs after UcGridToolBar1.UserControl_Load, so the button visibility it writes
    ''' is the last value set during load.
    ''' </summary>
    Private Sub FormLoadEvents()
        '-------------------------------------       
        Try
            Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' The toolbar name combines the form name and the current user's RowID, e.g. name
                ' FrmSelectManufactureDocH and user 12 give "FrmSelectManufactureDocH12", making
                ' it distinct per user.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            WhereCondition_ = "and (1=1)"
            ' Both date boxes start at today's Farsi date, so the first fill uses a one-day range.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            Fill_Grid()
            ' The saved default search field is assigned before UserControl_Load; SaveSettings
            ' writes it back on close.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectManufactureDocH
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Enter)
        '----------------------------------
        Try
            ' The search button is disabled while the query runs and re-enabled in Finally even
            ' when the query fails.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' Pumps pending messages so the status label repaints before the blocking database
            ' call.
            My.Application.DoEvents()
            ' Captured before DataSource is replaced, because rebinding changes the grid's current
            ' row.
            Set_current_RowID()
            Dim ObjSel As New SR_DatabaseLayer.Salesroom.ManufactureDocH
            dt_ = ObjSel.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            ' Moves the cursor back to the row with the remembered RowID; with -1 or a row that is
            ' no longer returned, no match is found.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                             ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Exit)
    End Sub

    ''' <summary>
    ''' Resets current_RowID to -1 and leaves it there when the grid has no current row or its index
    ''' is negative.
    ''' </summary>
    Private Sub Set_current_RowID()
        '--------------------------------
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))

    End Sub

    ''' <summary>
    ''' Works on a copy so removing columns never touches the table bound to the grid.
    ''' DataColumnCollection.Remove throws for a missing name and a missing Item leaves Caption
    ''' unreachable, so the query must return every column named here; otherwise Fill_Grid's handler
    ''' logs the error.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        '---------------------------------
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")
            .Remove("FinancialYear_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Warehouse_ID")
            .Item("DocNo").Caption = "شماره"
            .Item("FDate").Caption = "تاریخ"
            .Item("MDate").Caption = "تاریخ میلادی"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("Warehouse_ID_N").Caption = "انبار"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("RowDesc").Caption = "توضیحات"
            ' The raw user IDs are dropped while the InsertedBy_N and UpdatedBy_N display columns
            ' stay, with captions.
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
        ' The same trimmed table feeds both the report and the chart, so their columns and
        ' captions match.
        With UcGridToolBar1
            .DataTableFastReport = dt
            .DataTableChart = dt
        End With
    End Sub

    Private Sub ShowNewForm()
        '-----------------------------------
        If Not IsAccess(5023, True) Then Exit Sub
    End Sub
    ''' <summary>
    ''' Checks code 6023, the one SetUserAccess uses for the Edit button, then two per-record checks
    ''' on the ManufactureDocH table. It opens FrmNewManufactureDoc in EditRecord mode:
    ''' AppFormsViewMode 0 sets an owner if enabled, mode 1 makes it an MDI child of FrmMain.
    ''' </summary>
    Private Sub ShowEditForm()
        '-----------------------------------
        If Not IsAccess(6023, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID As Int64 = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
        If Not IsAccess_EditOtherUsersRecords("ManufactureDocH", RowID, True) Then Exit Sub
        If Not IsAccess_EditFixedRecords("ManufactureDocH", RowID, True) Then Exit Sub
        Dim Frm As New FrmNewManufactureDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.EditRecord
            .RowID_ = RowID
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then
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
    ''' Same form and window placement as ShowEditForm, but in View mode and without any permission
    ''' checks.
    ''' </summary>
    Private Sub ShowViewForm()
        '-----------------------------------
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID As Int64 = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
        Dim Frm As New FrmNewManufactureDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .RowID_ = RowID
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then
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
    ''' Checks code 7023, the one used for the Delete button, and does nothing when no rows are
    ''' selected.
    ''' </summary>
    Private Sub DeleteRecord()
        '-------------------------------------
        If Not IsAccess(7023, True) Then Exit Sub
        Dim Count_Selected As Integer = GridEX1.SelectedItems.Count
        If Count_Selected = 0 Then Exit Sub
        Dim Cn As New SqlConnection(SR_Common.PublicVariables.CnString)
        Dim CountDelete As Integer = 0
        Dim blnNo As Boolean = False
        ' The connection and transaction open before the confirmation prompt. Answering No exits
        ' inside Try, so Finally still runs: blnNo is False, the empty transaction commits,
        ' CountDelete is 0, and no message or refill follows.
        Cn.Open()
        Dim Tr As SqlTransaction = Cn.BeginTransaction
        Dim Obj As New SR_DatabaseLayer.Salesroom.ManufactureDocH(Tr, Cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = Count_Selected
            .Minimum = 0
            .Value = 0
        End With
        Try
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            ' For each selected row, the two linked warehouse documents are looked up and each
            ' passes through Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc, with Receipt and
            ' Publish respectively, before the manufacture document is deleted. Every object
            ' shares Tr and Cn, so all of it runs in one transaction.
            For Each gridExItem As GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = System.Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(gridExItem.GetRow.Cells("RowID").Value, -1))
                Dim ObjWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH(Tr, Cn)
                Dim ObjWhDocD As New SR_DatabaseLayer.Salesroom.WhDocD(Tr, Cn)
                Dim RowID_WhDocType2_3 As Int64 = ObjWhDocH.Get_RowID_2(RowID, Fix_WhDocType2.ManufactureDoc_To_WhDoc)
                Dim RowID_WhDocType2_24 As Int64 = ObjWhDocH.Get_RowID_2(RowID, Fix_WhDocType2.MasterConsumerDoc_To_WhDoc)
                If Not ObjWhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_WhDocType2_3, Fix_WhDocType1.Receipt) Then
                    blnNo = True
                    Exit For
                End If
                If Not ObjWhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_WhDocType2_24, Fix_WhDocType1.Publish) Then
                    blnNo = True
                    Exit For
                End If

                If Obj.Delete_(RowID) Then
                    CountDelete += 1
                Else
                    blnNo = True
                    ' The grid moves to the row whose delete failed so the user can see which one
                    ' stopped the batch.
                    GridEX1.MoveTo(gridExItem.GetRow)
                    Exit For
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' Lets the progress bar repaint between rows.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            blnNo = True
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits only if no step failed or threw. E.g. with 3 rows selected and the 2nd
            ' delete failing, CountDelete is 1 but everything rolls back, no count message appears
            ' and MsgLastError runs instead.
            If Not blnNo Then
                Tr.Commit()
                If CountDelete > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & CountDelete.ToString & " رکورد حذف گردید ", "توجه")
                    ' Refills only after a commit that deleted something, restoring the cursor
                    ' through Fill_Grid's RowID search.
                    Fill_Grid()
                End If
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Connection, transaction and progress bar are cleaned up on every path, including the
            ' No answer and errors.
            Cn.Close()
            Cn.Dispose()
            Tr.Dispose()
            Obj = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub
    Private Sub Fill_Combo()
        '-------------------------------------

    End Sub
    ''' <summary>
    ''' Applies the alternating-row settings, then the shared grid style from ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        '---------------------------------------
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        '--------------------------------------
        Try
            ' SelectedItem.ToString throws when no search field is selected; the handler below
            ' only logs it, and the stored default stays unchanged.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectManufactureDocH = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Hides Edit and Delete by the same codes that ShowEditForm and DeleteRecord check. Because
    ''' the KeyDown handler reads button visibility, F2 is blocked too.
    ''' </summary>
    Private Sub SetUserAccess()
        '------------------------------------
        Try
            UcGridToolBar1.btnEdit_Visible = IsAccess(6023, False)
            UcGridToolBar1.btnDelete_Visible = IsAccess(7023, False)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which only exists once
        ' the designer code has built it.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed product variants apply the toolbar skin; any other ProductName_ value
            ' leaves it untouched.
            Select Case SR_Common.PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomPro
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SalesroomStd
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & "Sub LoadProductSettings()", Err.Description)

        End Try
    End Sub
End Class
