Imports SR_DatabaseLayer
Imports SR_Common
Imports AmirLibrary

''' <summary>
''' Shows people in a grid, filtered by an active-state combo and an SQL condition from
''' where-builder controls, and lets the user add, edit, view or delete them through a shared
''' toolbar. Loading wires the toolbar, runs Fill_Grid, restores saved settings and hides buttons
''' the user may not use. Fill_Grid is the single refresh path: it remembers the current row id,
''' re-queries into dt_, rebinds the grid, rebuilds a captioned copy for reports and charts, then
''' tries to reselect that row. DeleteRecord removes every selected row inside one SQL transaction
''' and refreshes only after a commit. The active-state index and default search field are saved
''' when the form closes.
''' </summary>
Public Class FrmTestSelectPerson

#Region " Class Member Declarations "
    ''' <summary>
    ''' Prefix for every error and trace log location written by this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmSelectPerson\"

#End Region 'Class Member Declarations

#Region " Properties "
    ''' <summary>
    ''' Row id of the grid's current row, captured just before a refresh so Fill_Grid can return to
    ''' it; -1 means no row was current.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Latest query result; bound to the grid and copied for the report and chart tables.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Only read in FromOwner view mode; in FromMDI mode the form always opens Normal.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' SQL fragment passed to Select_All; FormLoadEvents sets it to an always-true condition, and
    ''' the ucWhere2 and ucWhere3 search handlers replace it.
    ''' </summary>
    Private WhereCondition_ As String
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

#Region " ThisForm EventHandlers "
    ''' <summary>
    ''' Persists the combo and search-field choices; any error is logged and the close still goes
    ''' ahead.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' All load work runs in FormLoadEvents; this wrapper only logs failures that escape it.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape hides the search panel first and closes the form only when the panel is already
    ''' hidden. The shortcuts call the toolbar handlers only while the matching button is visible,
    ''' so buttons hidden by SetUserAccess also disable their keys.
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
                    If UcGridToolBar1.btnNew_Visible Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
#End Region 'ThisForm EventHandlers

#Region " Form Controls EventHandlers "
    ''' <summary>
    ''' Any change to the active-state filter re-queries, including when LoadSettings restores a
    ''' different saved index during load.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_Person.SelectedIndexChanged
        Fill_Grid()
    End Sub
#End Region 'Form Controls EventHandlers

#Region " Grid EventHandlers "
    ''' <summary>
    ''' The RowCount checks keep MoveFirst and MoveLast from being called on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    ''' <summary>
    ''' A double-click goes through the same path as the Edit button, so the edit access check still
    ''' applies.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub
#End Region 'Grid EventHandlers

#Region " UcGridToolBar EventHandlers "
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
    ''' Toggles the pop-up search panel; the panel is also hidden after a search, by its close
    ''' button, or by Escape.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region 'UcGridToolBar EventHandlers

#Region " UcWhereBuilder Event Handlers "
    ''' <summary>
    ''' This builder only shows the clause it built in TextBox1; it neither changes WhereCondition_
    ''' nor re-queries.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        TextBox1.Text = WhereClasue
    End Sub
    ''' <summary>
    ''' Applies the clause, hides the panel and refreshes the grid.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' Applies the clause and refreshes like ucWhere2, but stays visible and also shows the clause
    ''' in TextBox1.
    ''' </summary>
    Private Sub ucWhere3_Search_Click(ByVal WhereClasue As String) Handles ucWhere3.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
        TextBox1.Text = WhereClasue
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region 'UcWhereBuilder Event Handlers

    ''' <summary>
    ''' Adds every row index to the selection so DeleteRecord can act on all of them. The button is
    ''' disabled during the loop, and Finally re-enables it even when an exception is swallowed.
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

#Region " Form Load Sub "
    ''' <summary>
    ''' The order matters: the toolbar needs its names, connection and owner before Fill_Grid hands
    ''' it report data. The first Fill_Grid uses whatever combo index the designer left.
    ''' LoadSettings then restores the saved index, and if that differs the combo's change handler
    ''' queries again. SetUserAccess runs last so the button visibility it sets is the final state.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            '---------------------------------------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case eAppFormsViewMode.FromOwner
                    If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case eAppFormsViewMode.FromMDI
                    Me.WindowState = FormWindowState.Normal
            End Select
            '---------------------------------------------------------------------
            With UcGridToolBar1
                ' Adds the current user's RowID to the form name, so the toolbar keeps this form's
                ' state apart for each user; the report name uses the form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            '---------------------------------------------------------------------
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            '---------------------------------------------------------------------
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectPerson
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            ucWhere3.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            '---------------------------------------------------------------------
            LoadSettings()
            SetUserAccess()
            '---------------------------------------------------------------------
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
#End Region 'Form Load Sub

#Region " Subs "
    ''' <summary>
    ''' The shared refresh used by load, the combo, the search builders and DeleteRecord. Whether
    ''' the query succeeds or fails, Finally clears the status label and re-enables the ucWhere1
    ''' search button.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Entering)
        Try
            '---------------------------------------------------------------------
            ucWhere1.btnSearch_Enabled = False
            ' DoEvents lets the status label and the disabled button repaint before the blocking
            ' database call.
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            '---------------------------------------------------------------------
            Set_current_RowID()
            '---------------------------------------------------------------------
            Dim ClsPerson As New SR_DatabaseLayer.Salesroom.Person
            ' The combo's SelectedIndex is cast straight to Enums.IsActive, so the item order in
            ' the combo must match the enum values.
            dt_ = ClsPerson.Select_All(CType(cboIsActive_Person.SelectedIndex, Enums.IsActive), WhereCondition_)
            GridEX1.DataSource = dt_
            ' The report and chart table is rebuilt on every refresh so it always matches the
            ' grid.
            SetFastReportDataTable()
            '---------------------------------------------------------------------
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
            '---------------------------------------------------------------------
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Leaving)
    End Sub
    ''' <summary>
    ''' Starts at -1 and returns early when there is no usable current row, so a stale id is never
    ''' kept. Because GetNumericValue falls back to -1 for a missing or non-numeric cell, -1 covers
    ''' both "no row" and "bad value".
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D), Int64)
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns and setting captions leaves dt_ and the bound
        ' grid untouched.
        Dim dtk As DataTable = dt_.Copy
        Const cName As String = "کد شخص"
        Const cTitle As String = "نام شخص"
        Const cPhoneNumber As String = "شماره تلفن"
        Const cMobileNumber As String = "شماره موبایل"
        Const cFaxNumber As String = "شماره نمابر"
        Const cEconomicCode As String = "کد اقتصادی"
        Const cNationalCode As String = "کد ملی"
        Const cPostalcode As String = "کد پستی"
        Const cRegistrationCode As String = "شماره ثبت"
        Const cEmail As String = "نشانی الکترونیکی"
        Const cAdress As String = "نشانی"
        Const cFDate As String = "تاریخ معرفی"
        Const cMDate As String = "تاریخ معرفی میلادی"
        Const cRemainderTot As String = "مانده حساب اول دوره"
        Const cIMG_1 As String = "تصویر"
        Const cFix_PersonType_ID_N As String = "نوع شخص"
        Const cPersonCategory_ID_N As String = "طبقه بندی"
        Const cFix_PersonRemainderType_ID_N As String = "نوع مانده اول دوره"
        Const cDiscountGroupPerson_ID_N As String = "گروه تخفیف"
        Const cInsertedBy_N As String = "کاربر ثبت کننده"
        Const cUpdatedBy_N As String = "کاربر ویرایش کننده"
        Const cIsActive As String = "فعال"
        Const cRowDesc As String = "توضیحات"

        Const cFDateInsert As String = "تاریخ ثبت رکورد"
        Const cFDateUpdate As String = "تاریخ ویرایش رکورد"
        Const cFTimeInsert As String = "زمان ثبت رکورد"
        Const cFTimeUpdate As String = "زمان ویرایش رکورد"
        Const cInsertServerDateTime As String = "تاریخ و زمان ثبت رکورد در سرور"
        Const cUpdateServerDateTime As String = "تاریخ و زمان ویرایش رکورد در سرور"
        Const cRowUpdateVersion As String = "نسخه رکورد"
        Const cdtk_RowID As String = "RowID"
        Const cdtk_Fix_PersonType_ID As String = "Fix_PersonType_ID"
        Const cdtk_PersonCategory_ID As String = "PersonCategory_ID"
        Const cdtk_Fix_PersonRemainderType_ID As String = "Fix_PersonRemainderType_ID"
        Const cdtk_DiscountGroupPerson_ID As String = "DiscountGroupPerson_ID"
        '--------------------------------------------------------------------
        Const cdtk_DiscountGroupPerson_ID_N As String = "DiscountGroupPerson_ID_N"
        Const cdtk_IndebtednessRemanence As String = "IndebtednessRemanence"
        Const cdtk_InsertedBy As String = "InsertedBy"
        '--------------------------------------------------------------------
        Const cdtk_UpdatedBy As String = "UpdatedBy"
        Const cdtk_UniqueIdentifierValue As String = "UniqueIdentifierValue"
        '--------------------------------------------------------------------
        With dtk.Columns
            .Remove(cdtk_RowID)
            .Remove(cdtk_Fix_PersonType_ID)
            .Remove(cdtk_PersonCategory_ID)
            .Remove(cdtk_Fix_PersonRemainderType_ID)
            .Remove(cdtk_DiscountGroupPerson_ID)
            '--------------------------------------------------------------------
            .Item("RowCode").Caption = cName
            .Item("RowName").Caption = cTitle
            .Item("PhoneNumber").Caption = cPhoneNumber
            .Item("MobileNumber").Caption = cMobileNumber
            .Item("FaxNumber").Caption = cFaxNumber
            .Item("EconomicCode").Caption = cEconomicCode
            .Item("NationalCode").Caption = cNationalCode
            .Item("Postalcode").Caption = cPostalcode
            .Item("RegistrationCode").Caption = cRegistrationCode
            .Item("Email").Caption = cEmail
            .Item("Adress").Caption = cAdress
            .Item("FDate").Caption = cFDate
            .Item("MDate").Caption = cMDate
            .Item("RemainderTot").Caption = cRemainderTot
            .Item("IMG_1").Caption = cIMG_1
            .Item("Fix_PersonType_ID_N").Caption = cFix_PersonType_ID_N
            .Item("PersonCategory_ID_N").Caption = cPersonCategory_ID_N
            .Item("Fix_PersonRemainderType_ID_N").Caption = cFix_PersonRemainderType_ID_N
            .Item(cdtk_DiscountGroupPerson_ID_N).Caption = cDiscountGroupPerson_ID_N
            '--------------------------------------------------------------------
            .Item("InsertedBy_N").Caption = cInsertedBy_N
            .Item("UpdatedBy_N").Caption = cUpdatedBy_N
            '--------------------------------------------------------------------
            .Remove(cdtk_IndebtednessRemanence)
            .Item("IsActive").Caption = cIsActive
            .Item("RowDesc").Caption = cRowDesc
            .Remove(cdtk_InsertedBy)
            .Remove(cdtk_UpdatedBy)
            '--------------------------------------------------------------------
            .Item("FDateInsert").Caption = cFDateInsert
            .Item("FDateUpdate").Caption = cFDateUpdate
            .Item("FTimeInsert").Caption = cFTimeInsert
            .Item("FTimeUpdate").Caption = cFTimeUpdate
            .Item("InsertServerDateTime").Caption = cInsertServerDateTime
            .Item("UpdateServerDateTime").Caption = cUpdateServerDateTime
            .Item("RowUpdateVersion").Caption = cRowUpdateVersion
            '--------------------------------------------------------------------
            .Remove(cdtk_UniqueIdentifierValue)
        End With
        ' The report and the chart share one table instance.
        Me.UcGridToolBar1.DataTableFastReport = dtk
        Me.UcGridToolBar1.DataTableChart = dtk
    End Sub

#End Region 'Subs

#Region " Form User Sub "
    ''' <summary>
    ''' Opens a modeless create form when IsAccess allows code 5001, the code SetUserAccess also
    ''' uses for the New button.
    ''' </summary>
    Private Sub ShowNewForm()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(5001, True) Then
            '---------------------------------------------------------------------
            Return
        End If
        '---------------------------------------------------------------------
        Dim frm As New FrmNewPerson
        With frm
            ' Gives the child form a reference back to this form.
            .CalledForm_ = Me
            '---------------------------------------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case eAppFormsViewMode.FromOwner
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case eAppFormsViewMode.FromMDI
                    .MdiParent = FrmMain
            End Select
            '---------------------------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Same as ShowNewForm but gated by code 6001. It opens the current row in edit mode.
    ''' </summary>
    Private Sub ShowEditForm()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(6001, True) Then
            '---------------------------------------------------------------------
            Return
        End If
        '---------------------------------------------------------------------
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '---------------------------------------------------------------------
        Dim frm As New FrmNewPerson
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.EditMode
            ' An unreadable RowID cell becomes -1, and that value is passed on unchanged.
            .RowID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D), Int64)
            '---------------------------------------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case eAppFormsViewMode.FromOwner
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case eAppFormsViewMode.FromMDI
                    .MdiParent = FrmMain
            End Select
            '---------------------------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Unlike create, edit and delete, viewing has no access check here, and SetUserAccess never
    ''' hides the View button.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        '---------------------------------------------------------------------
        Dim frm As New FrmNewPerson
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewMode
            .RowID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D), Int64)
            '---------------------------------------------------------------------
            Select Case My.Settings.AppFormsViewMode
                Case eAppFormsViewMode.FromOwner
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case eAppFormsViewMode.FromMDI
                    .MdiParent = FrmMain
            End Select
            '---------------------------------------------------------------------
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Deletes every selected row in one transaction, all or nothing, after checking code 7001 and
    ''' asking the user to confirm.
    ''' </summary>
    Private Sub DeleteRecord()
        If Not SR_DatabaseLayer.Salesroom.Functions.IsAccess(7001, True) Then
            '---------------------------------------------------------------------
            Return
        End If
        '---------------------------------------------------------------------
        Dim SelectedItemsCount As Integer = GridEX1.SelectedItems.Count
        If SelectedItemsCount = 0 Then Exit Sub
        '---------------------------------------------------------------------
        Dim conn As New Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeletedItemsCount As Integer = 0
        Dim IsError As Boolean = False
        conn.Open()
        Dim trans As Data.SqlClient.SqlTransaction = conn.BeginTransaction()
        Dim cls As New SR_DatabaseLayer.Salesroom.Person(trans, conn)
        '---------------------------------------------------------------------
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedItemsCount
            .Minimum = 0
            .Value = 0
        End With
        '---------------------------------------------------------------------
        Try
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            ' All deletes share the transaction held by cls, so none is final until the Commit in
            ' Finally.
            For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(row.GetRow().Cells("RowID").Value, -1D), Int64)
                ' A False result stops the loop: Exit Try jumps to Finally with IsError set, and
                ' the rollback there undoes earlier deletes too. For example, if 5 rows are
                ' selected and the 3rd fails, the 2 already deleted are restored and the grid
                ' cursor moves to the 3rd.
                If cls.Delete_(RowID) Then
                    DeletedItemsCount += 1
                Else
                    IsError = True
                    GridEX1.MoveTo(row.GetRow())
                    Exit Try
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' DoEvents lets the progress bar repaint between deletes.
                My.Application.DoEvents()
            Next
            '---------------------------------------------------------------------
        Catch ex As Exception
            IsError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The grid is refreshed only after a commit that deleted at least one row; after a
            ' rollback the grid is left as it was, cursor included.
            If IsError = False Then
                trans.Commit()
                If DeletedItemsCount > 0 Then
                    Msg.Info("تعداد " & DeletedItemsCount.ToString & " رکورد حذف گردید ", "توجه")
                    Me.Fill_Grid()
                End If
            Else
                trans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Runs on every path, so the connection and transaction are always released and the
            ' progress bar hidden.
            conn.Close()
            conn.Dispose()
            trans.Dispose()
            cls = Nothing
            '---------------------------------------------------------------------
            ProgressBarItem1.Visible = False
        End Try
    End Sub
#End Region 'Form User Sub

#Region " User Sub Functions "
    ''' <summary>
    ''' Applies the user's grid colours and restores the saved active-state index, which can trigger
    ''' Fill_Grid through the combo's change handler.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            '---------------------------------------------------------------------
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            '---------------------------------------------------------------------
            cboIsActive_Person.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Person
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The combo setting is saved before the search field. If the search combo has no selected
    ''' item, ToString throws, so only the search field is left unsaved and the error is logged.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            '---------------------------------------------------------------------
            Settings_cboIsActive.Default.cboIsActive_Person = cboIsActive_Person.SelectedIndex
            Settings_cboIsActive.Default.Save()
            '---------------------------------------------------------------------
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectPerson = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Passing False gets just the yes/no result for button visibility, while the Show and Delete
    ''' methods pass True with the same codes when the user acts.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5001, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6001, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7001, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region 'User Sub Functions

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it uses the toolbar control and
    ''' the form's Icon.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Applies the toolbar skin or form icon for the running product; any other product keeps the
    ''' designer defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case SR_Common.PublicVariables.ProductName_
                Case Enums.ProductName.IxtevelWaterBottling
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Melvetia
                    Icon = My.Resources.Resources.MelvetiaSkin_Person
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
