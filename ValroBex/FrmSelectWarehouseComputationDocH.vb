' Lists warehouse computation document headers in a grid, filtered by two date pickers and a where
' clause, and lets the user view, edit, delete or multi-select them and open the linked receive
' and payment warehouse documents. Loading runs FormLoadEvents, which sets the default filter,
' fills the grid and then applies settings and user access. Fill_Grid is the single refresh path,
' reached from load, from both search controls and after a successful delete. dt_ holds the bound
' rows, and a trimmed copy of it feeds the toolbar's report and chart. DeleteRecord wraps every
' selected row in one SQL transaction, so the batch is committed or rolled back as a whole.
Imports SR_Common

Public Class FrmSelectWarehouseComputationDocH

#Region "Constructor Function"
    ''' <summary>
    ''' Prefix for the routine names written to the error and trace logs.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectWarehouseComputationDocH\"
    ''' <summary>
    ''' RowID of the row that was current before a refresh, used to reselect that record after
    ''' rebinding; -1 means none.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Query result bound to the grid; it keeps RowID, which row actions and the reselect step
    ''' read.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only honoured in the default view mode; in SDI mode the form is always opened in the normal
    ''' window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent because it uses the toolbar control that the designer
        ' code creates.
        LoadProductSettings() 'Load Product Settings
    End Sub
#End Region

#Region "Properties"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' FormLoadEvents resets the backing field to "and (1=1)", so a value assigned before the form
    ''' loads is replaced at load.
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

#Region "Form Events"

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Persists the search field the user last chose, which FormLoadEvents reads back as
            ' the default on the next open.
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first closes the popup search panel and only closes the form when that panel is
    ''' hidden. Insert, F2 and F3 act only while the matching toolbar button is visible, so the keys
    ''' follow the same visibility that SetUserAccess sets.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            ' Home and End are guarded on RowCount so that moving on an empty grid is never
            ' attempted.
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

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Goes through ShowEditForm, so a double-click is still subject to the same edit access
        ' and row-level checks as the toolbar button.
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
    ''' The inline search bar replaces the whole filter and refreshes, leaving the dates unchanged.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ' The popup search panel is hidden before the refresh so it does not cover the reloaded
        ' grid.
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled while every row index from 0 to RowCount-1 is added to the
            ' selection, and Finally re-enables it even if adding fails.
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

    Private Sub btnShowWhDoc_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_1.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' RowID of the current computation header, with -1 passed as the fallback for an empty or
        ' non-numeric cell.
        Dim WarehouseComputationDocH_ID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim WhDoc_ID As Int64
        Dim dt_ As DataTable
        Dim Fix_WhDocType1_ID As Enums.Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ID As Enums.Fix_WhDocType2 = 0
        Dim fH As New SR_DatabaseLayer.Salesroom.WhDocH

        ' Finds the warehouse document header linked to this computation header with the receptive
        ' type. If no row comes back, both document types stay 0 and the viewer is opened with
        ' those zeros.
        WhDoc_ID = fH.Get_RowID_4(WarehouseComputationDocH_ID, Enums.Fix_WhDocType2.WarehouseComputationRecptiveDocH)
        dt_ = fH.Select_By_RowID(WhDoc_ID)
        If dt_.Rows.Count > 0 Then
            Fix_WhDocType1_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType2_ID"), 0)
        End If

        ' The linked document is opened read-only in View mode; unlike ShowEditForm, no MDI parent
        ' is set here.
        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = WhDoc_ID
            If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnShowWhDoc_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowWhDoc_2.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If GridEX1.CurrentRow Is Nothing Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim WarehouseComputationDocH_ID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim WhDoc_ID As Int64
        Dim dt_ As DataTable
        Dim Fix_WhDocType1_ID As Enums.Fix_WhDocType1 = 0
        Dim Fix_WhDocType2_ID As Enums.Fix_WhDocType2 = 0
        Dim fH As New SR_DatabaseLayer.Salesroom.WhDocH

        ' Same flow as the receptive button, but it resolves the linked document of the payment
        ' type.
        WhDoc_ID = fH.Get_RowID_4(WarehouseComputationDocH_ID, Enums.Fix_WhDocType2.WarehouseComputationPaymentDocH)
        dt_ = fH.Select_By_RowID(WhDoc_ID)
        If dt_.Rows.Count > 0 Then
            Fix_WhDocType1_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType1_ID"), 0)
            Fix_WhDocType2_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("Fix_WhDocType2_ID"), 0)
        End If

        Dim frm As New FrmNewWhDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID
            .Fix_WhDocType2_ = Fix_WhDocType2_ID
            .RowID_ = WhDoc_ID
            If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub
#End Region

#Region "Functions\Subs"
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            ' Window state depends on the app view mode: default mode maximizes only when
            ' IsShowMaximized_ is set, and SDI mode forces Normal.
            Select Case My.Settings.AppFormsViewMode
                Case MelriRia.Enums.AppFormsViewMode.Default_Mode
                    If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case MelriRia.Enums.AppFormsViewMode.SDI
                    Me.WindowState = FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' The toolbar's unique name joins the form name and the current user's RowID, so
                ' each user gets their own toolbar state.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' A neutral clause that keeps the query valid when no search has been made; the search
            ' controls replace it later.
            WhereCondition_ = "and (1=1)"
            ' Both date pickers start on today's Farsi date, so the first load shows only today's
            ' documents.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            ' The grid is filled before the search controls and toolbar are loaded, and access is
            ' set last so it applies to the loaded toolbar.
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectWarehouseComputationDocH
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineStart)
        Try
            ' The search button is disabled and DoEvents lets the status label paint before the
            ' query blocks the UI thread; Finally clears the label and re-enables the button on
            ' both success and error.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' Captures the current row before the DataSource is replaced, since rebinding loses
            ' the grid's position.
            Set_current_RowID()

            Dim WarehouseComputationDocH_ As New SR_DatabaseLayer.Salesroom.WarehouseComputationDocH
            ' Rows are selected by the date range from the two pickers plus the current where
            ' clause appended to the query.
            dt_ = WarehouseComputationDocH_.Select_All(UcFarsiDate1.Value, UcFarsiDate2.Value, WhereCondition_)
            Me.GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Reselects the row whose RowID matches the captured value; if the record was deleted
            ' or filtered out, or current_RowID is -1, no row matches. An exception in
            ' SetFastReportDataTable skips this step.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.RutineEnd)
    End Sub

    Private Sub Set_current_RowID()
        ' Reset first so that each early exit leaves -1, meaning no row to reselect.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
        'Caption Grid And FastReports
        Dim dt2FR_ As DataTable = dt_.Copy
        With dt2FR_.Columns
            .Remove("RowID")
            .Remove("FinancialYear_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Warehouse_ID")
            .Item("DocNo").Caption = "شماره" : .Item("FDate").Caption = "تاریخ" : .Item("MDate").Caption = "تاریخ میلادی"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("Warehouse_ID_N").Caption = "انبار"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده" : .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("InsertedBy") : .Remove("UpdatedBy")

            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد" : .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد" : .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"
            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور" : .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
            .Item("RowUpdateVersion").Caption = "نسخه رکورد"
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        ' The same trimmed and captioned table serves as both the report source and the chart
        ' source.
        Me.UcGridToolBar1.DataTableFastReport = dt2FR_
        Me.UcGridToolBar1.DataTableChart = dt2FR_
    End Sub

    Private Sub ShowNewForm()
        ' Checks only the add access and opens no form.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(Enums.AccessNames_Home.WarehouseComputationDocH_Add, True) = False Then Exit Sub
    End Sub

    Private Sub ShowEditForm()
        ' Three checks apply in order: the general edit access, then whether this user may edit
        ' another user's record, then whether the record is fixed. Each check takes the selected
        ' RowID, and any failure stops before the form opens.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(Enums.AccessNames_Home.WarehouseComputationDocH_Edit, True) = False Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditOtherUsersRecords("WarehouseComputationDocH", RowID, True) = False Then Exit Sub
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess_EditFixedRecords("WarehouseComputationDocH", RowID, True) = False Then Exit Sub

        Dim frm As New FrmNewWarehouseComputationDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            .RowID_ = RowID
            ' In SDI mode the edit form becomes an MDI child of the main form; in default mode an
            ' owner is set only when the setting enables it.
            Select Case My.Settings.AppFormsViewMode
                Case MelriRia.Enums.AppFormsViewMode.Default_Mode
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
                Case MelriRia.Enums.AppFormsViewMode.SDI
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Viewing has no access check, so it works even when the edit and delete buttons are hidden.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
        Dim frm As New FrmNewWarehouseComputationDoc
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = RowID
            If My.Settings.IsFormOwnerActive = True Then .Owner = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub DeleteRecord()
        ' The connection, the transaction and the progress bar are set up before the confirmation
        ' prompt. Answering No returns through Finally, which commits the empty transaction and
        ' shows no message because DeletedRecordsCount is 0.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(Enums.AccessNames_Home.WarehouseComputationDocH_Delete, True) = False Then Exit Sub
        Dim cnt As Int32 = GridEX1.SelectedItems.Count
        If cnt = 0 Then Exit Sub
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeletedRecordsCount As Int32 = 0
        Dim HasErr As Boolean = False

        ' Every data-layer object in the loop is built on this connection and transaction, so all
        ' stock updates and deletes share one unit of work.
        cn.Open()
        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim WarehouseComputationDocH_ As New SR_DatabaseLayer.Salesroom.WarehouseComputationDocH(tr, cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = cnt
            .Minimum = 0
            .Value = 0
        End With

        Try
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Return
            For Each li As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim ID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(li.GetRow.Cells("RowID").Value, -1)

                Dim WhDocH_ As New SR_DatabaseLayer.Salesroom.WhDocH(tr, cn)
                Dim WhDocD_ As New SR_DatabaseLayer.Salesroom.WhDocD(tr, cn)
                'Step 1 - Update StockInGoodWarehouse
                Dim WarehouseRecptiveDocH_ID As Int64 = WhDocH_.Get_RowID_4(ID, Enums.Fix_WhDocType2.WarehouseComputationRecptiveDocH)
                Dim WarehousePaymntDocH_ID As Int64 = WhDocH_.Get_RowID_4(ID, Enums.Fix_WhDocType2.WarehouseComputationPaymentDocH)
                If WhDocD_.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WarehouseRecptiveDocH_ID, Enums.Fix_WhDocType1.Receive) = False Then
                    ' Exit Sub inside Try still runs Finally, where HasErr set to True rolls back
                    ' the whole batch. For example, if the second of three rows fails, the first
                    ' row's stock reversal and delete are undone too, even though
                    ' DeletedRecordsCount was already 1.
                    HasErr = True : Exit Sub
                End If
                If WhDocD_.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WarehousePaymntDocH_ID, Enums.Fix_WhDocType1.Payment) = False Then
                    HasErr = True : Exit Sub
                End If
                'Step 3 - Delete 
                If WarehouseComputationDocH_.Delete_(ID) = True Then
                    DeletedRecordsCount += 1
                Else
                    HasErr = True
                    ' Moves the grid to the row whose delete failed so the user can see which
                    ' record stopped the batch.
                    GridEX1.MoveTo(li.GetRow)
                    Exit Sub
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' DoEvents lets the progress bar repaint between rows while the loop runs on the
                ' UI thread.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            HasErr = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commit happens only when nothing failed. With three rows all deleted, the count is
            ' 3: the batch is committed, a message shows the count, and the grid is reloaded. On
            ' failure the rollback is followed by a display of the last recorded error.
            If HasErr = False Then
                tr.Commit()
                If DeletedRecordsCount > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & DeletedRecordsCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback() : ClsGeneral.MsgLastError()
            End If
            ' The connection is closed and the transaction disposed on every path, including the
            ' early Return after the confirmation prompt.
            cn.Close() : cn.Dispose() : tr.Dispose()
            WarehouseComputationDocH_ = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

#Region "Common Functions\Subs"
    Private Sub Fill_Combo()
    End Sub
#End Region

#Region "LoadSettings"
    Private Sub LoadSettings()
        Try
            ' Alternating row colours come from the application settings, and the shared grid
            ' style is then applied on top of them.
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "SaveSettings"
    Private Sub SaveSettings()
        Try
            ' Stores the chosen search field under this form's own settings key; a null
            ' SelectedItem throws, and that is caught and logged.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectWarehouseComputationDocH = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "SetUserAccess"
    Private Sub SetUserAccess()
        Try
            ' Passing False asks for a check only, used here to hide the edit and delete buttons;
            ' the keyboard shortcuts follow this visibility.
            Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(Enums.AccessNames_Home.WarehouseComputationDocH_Edit, False)
            Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(Enums.AccessNames_Home.WarehouseComputationDocH_Delete, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    Sub LoadProductSettings()
        Try
            ' Both listed products apply the same active skin to the toolbar, and any other
            ' product keeps the toolbar's default look.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomPos
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SRReports
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
