Imports System.ComponentModel
Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary.AmirValidation
Imports Janus.Windows.GridEX

Public Class FrmSelectPerson
    ''' <summary>
    ''' Prefix for every error-log entry in this form. Each handler appends its own routine name, so
    ''' a log line shows which routine failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectPerson\"
    ''' <summary>
    ''' Holds the RowID of the row that was current just before the last reload, so Fill_Grid can
    ''' select it again. A value of -1 means no row was current.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Holds the last result set from the database. Fill_Grid replaces it and binds it to the grid,
    ''' and SetFastReportDataTable works on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only when the AppFormsViewMode setting is 0. A caller has to set it before the form
    ''' loads, because FormLoadEvents reads it once.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

    Public Property IsShowMaximized() As Boolean
        Get
            Return Me.IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            Me.IsShowMaximized_ = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds a SQL fragment that Select_All receives together with the active-state index. The load
    ''' sets it to "and (1=1)", which matches every row. A search replaces it rather than adding to
    ''' it.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return Me.WhereCondition_
        End Get
        Set(ByVal Value As String)
            Me.WhereCondition_ = Value
        End Set
    End Property

#Region "This From Events"
    ''' <summary>
    ''' Saves the filter choices on close. Errors are logged and swallowed, so a failed save never
    ''' stops the form from closing.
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
    ''' A failure during load is only logged. The form still appears, possibly with an empty grid or
    ''' with toolbar buttons still hidden.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape works in two steps: it hides the search panel first, and closes the form only when
    ''' the panel is already hidden. Insert, F2 and F3 act only while the matching toolbar button is
    ''' visible, so the keys follow the same permission state that SetUserAccess gives the buttons.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If Me.ucWhere2.Visible = True Then
                        Me.ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If Me.UcGridToolBar1.btnNew_Visible = True Then UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If Me.UcGridToolBar1.btnEdit_Visible = True Then UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If Me.UcGridToolBar1.btnView_Visible = True Then UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The combo's index is itself the active-state filter, so any change reloads the grid at once.
    ''' Setting the index from code in LoadSettings raises this event too.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_Person.SelectedIndexChanged
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount test stops the grid from moving when no rows are loaded.
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveFirst()
            Case Keys.End
                If Me.GridEX1.RowCount > 0 Then Me.GridEX1.MoveLast()
        End Select
    End Sub

    ''' <summary>
    ''' A double-click opens the edit form and goes through the same access check as the toolbar's
    ''' edit button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

#End Region

#Region "UcGridToolBar1 Events"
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
        ' Toggles the search panel. Escape and the panel's own close button can also hide it.
        Me.ucWhere2.Visible = Not Me.ucWhere2.Visible
    End Sub
#End Region

#Region "Uc_WhereBuilder Events"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The clause from the search control becomes the whole condition and drops any earlier
        ' filter. The grid then reloads with the current active-state index.
        Me.WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        Me.WhereCondition_ = WhereClasue
        ' Works like ucWhere1's search, but hides the panel before reloading so the grid is fully
        ' visible.
        Me.ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button is disabled while the loop runs so it cannot be triggered again
            ' meanwhile. The catch is empty, so Finally always enables it again. Every loaded row
            ' index ends up selected, and Delete then acts on all of them.
            Me.btnSelectAll.Enabled = False

            For i As Integer = 0 To Me.GridEX1.RowCount - 1
                Me.GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            Me.btnSelectAll.Enabled = True
        End Try
    End Sub


#End Region

#Region "This Form SubFunctions"

    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized is True. Mode 1 forces a normal window,
            ' which matches the Show* routines making their child form an MDI child in that mode.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            '--------------------------------------------------------------------------
            With Me.UcGridToolBar1
                ' Adding the current user's RowID makes the toolbar's unique name differ per user.
                ' For example, a form named FrmSelectPerson and user 12 give FrmSelectPerson12.
                ' The report name stays the same for everyone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            '--------------------------------------------------------------------------
            Me.WhereCondition_ = "and (1=1)"
            ' The grid is first filled here with the combo's default index. LoadSettings runs
            ' later, and if the saved index differs, setting it causes a second load.
            Me.Fill_Grid()
            '--------------------------------------------------------------------------
            Me.ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectPerson
            Me.ucWhere1.SearchAllFieldsSource = MelriRia.ucWhereBuilder.SearchAllFieldsMode.SearchGridDates
            ' These names must match columns returned by Select_All. The _N fields are the name
            ' columns searched in place of the matching ID fields.
            Me.ucWhere1.FieldNamesCommaSeprated = "RowCode,RowName,PhoneNumber,MobileNumber,FaxNumber,EconomicCode,NationalCode,Postalcode,RegistrationCode,Email,Adress,FDate,Fix_PersonType_ID_N,PersonCategory_ID_N,DiscountGroupPerson_ID_N"
            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()
            '--------------------------------------------------------------------------
            LoadSettings()
            ' Runs last, so button visibility reflects the user's permissions whatever the
            ' toolbar's own load did.
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Disables search, shows the status text and remembers the current RowID. It then queries,
    ''' binds, rebuilds the report table and finally searches for the remembered row. The routine is
    ''' Public so code outside this form can request a reload.
    ''' </summary>
    Public Sub Fill_Grid()
        Const ClassFullNameExtra_ As String = ClassFullName_ & "Sub Fill_Grid"
        TraceLog.WriteLog(ClassFullNameExtra_, TraceLog.RutineLocation.Start)
        Try
            Me.ucWhere1.btnSearch_Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status label repaint before the blocking query, but it also
            ' processes any other pending input.
            My.Application.DoEvents()
            '----------------------------------------
            Me.Set_current_RowID()
            '----------------------------------------
            Dim o_Person As New SR_DatabaseLayer.Salesroom.Person
            ' SelectedIndex goes to Select_All unchanged, so the order of items in the combo must
            ' match what Select_All expects.
            dt_ = o_Person.Select_All(Me.cboIsActive_Person.SelectedIndex, Me.WhereCondition_)
            Me.GridEX1.DataSource = dt_
            SetFastReportDataTable()
            ' Looks in the RowID column for the remembered id. When the id is -1 or the row no
            ' longer exists, nothing is found and the grid keeps the position it got from binding.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, Me.current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even when the query throws, so the status text is cleared and search is usable
            ' again after an error.
            Me.lblProgressStatus.Text = ""
            Me.ucWhere1.btnSearch_Enabled = True

        End Try
        TraceLog.WriteLog(ClassFullNameExtra_, TraceLog.RutineLocation.Finish)
    End Sub

    Private Sub Set_current_RowID()
        Me.current_RowID = -1
        ' If any of these checks fails, current_RowID stays -1. GetNumericValue also returns -1
        ' when the cell value is not numeric.
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) = True Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Me.current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    Private Sub SetFastReportDataTable()
        ' The copy lets columns be dropped and captions set for reports without touching the table
        ' bound to the grid. Every Remove and Item call assumes the column exists. An unknown name
        ' throws, Fill_Grid's catch logs it, and the toolbar keeps its previous report table.
        Dim dtFR As DataTable = dt_.Copy
        With dtFR.Columns
            .Remove("RowID")
            .Remove("Fix_PersonType_ID")
            .Remove("PersonCategory_ID")
            .Remove("Fix_PersonRemainderType_ID")
            .Remove("DiscountGroupPerson_ID")
            '-------------------------------------------------------
            .Item("RowCode").Caption = "کد شخص"
            .Item("RowName").Caption = "نام شخص"
            .Item("PhoneNumber").Caption = "شماره تلفن"
            .Item("MobileNumber").Caption = "شماره موبایل"
            .Item("FaxNumber").Caption = "شماره نمابر"
            .Item("EconomicCode").Caption = "کد اقتصادی"
            .Item("NationalCode").Caption = "کد ملی"
            .Item("Postalcode").Caption = "کد پستی"
            .Item("RegistrationCode").Caption = "شماره ثبت"
            .Item("Email").Caption = "نشانی الکترونیکی"
            .Item("Adress").Caption = "نشانی"
            .Item("FDate").Caption = "تاریخ معرفی"
            .Item("MDate").Caption = "تاریخ معرفی میلادی"
            .Item("RemainderTot").Caption = "مانده حساب اول دوره"
            .Item("IMG_1").Caption = "تصویر"
            .Item("Fix_PersonType_ID_N").Caption = "نوع شخص"
            .Item("PersonCategory_ID_N").Caption = "طبقه بندی"
            .Item("Fix_PersonRemainderType_ID_N").Caption = "نوع مانده اول دوره"
            .Item("DiscountGroupPerson_ID_N").Caption = "گروه تخفیف"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            '-------------------------------------------------------
            .Remove("IndebtednessRemanence")
            .Remove("ConvertRowID")
            '-------------------------------------------------------
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            '-------------------------------------------------------
            .Remove("InsertedBy")
            .Remove("UpdatedBy")
            '-------------------------------------------------------
            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
            .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
            .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"
            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
            .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
            '-------------------------------------------------------
            .Item("RowUpdateVersion").Caption = "نسخه رکورد"
            '-------------------------------------------------------
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        ' The same trimmed table feeds both the report and the chart output of the toolbar.
        Me.UcGridToolBar1.DataTableFastReport = dtFR
        Me.UcGridToolBar1.DataTableChart = dtFR
    End Sub

    Private Sub ShowNewForm()
        ' Checks the same access code that SetUserAccess uses for the New button. FormMode_ and
        ' RowID_ are not set here, so the new form keeps its defaults.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5001, True) = False Then Exit Sub
        Dim oForm As New FrmNewPerson
        With oForm
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    ' The owner is set only when IsFormOwnerActive is True. In MDI mode the form
                    ' is parented to FrmMain instead.
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
                Case 1
                    .MdiParent = FrmMain
            End Select
            ' Show is modeless and returns at once, so this list is not refreshed here.
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub ShowEditForm()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6001, True) = False Then Exit Sub

        ' Needs a current data row; a negative RowIndex counts as no row. Without a row the
        ' routine returns quietly and opens nothing.
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) = True Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim oForm As New FrmNewPerson
        With oForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.EditMode
            ' A non-numeric RowID cell gives -1, and the form is still opened in edit mode with
            ' that id.
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Viewing has no IsAccess check, and SetUserAccess never hides the view button. F3 and the
    ''' view button therefore work for anyone who can open this list.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) = True Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim oForm As New FrmNewPerson
        With oForm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.ViewMode
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Deletes every selected row inside one SQL transaction, so the delete is all or nothing. For
    ''' example, with 5 rows selected and the 3rd delete failing, 2 deletes have run. The loop
    ''' stops, the grid moves to the 3rd row, and the rollback leaves all 5 rows in place.
    ''' </summary>
    Private Sub DeleteRecord()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7001, True) = False Then Exit Sub
        Dim cnSave As SqlClient.SqlConnection
        '-----------------------------------------------
        Dim cntSelectedItem As Integer = Me.GridEX1.SelectedItems.Count
        ' With nothing selected, the routine returns before any connection is opened.
        If cntSelectedItem = 0 Then Exit Sub
        '-----------------------------------------------
        cnSave = New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim cntDeleted As Integer = 0
        Dim isErrorOccured As Boolean = False
        ' The connection is opened and the transaction begun before the user confirms, so both
        ' exist even if the user declines.
        cnSave.Open()
        '***********************************************
        Dim trsSave As SqlClient.SqlTransaction = cnSave.BeginTransaction
        ' The Person object uses the transaction and connection it was given, which makes each
        ' Delete_ part of the same transaction.
        Dim obj As New SR_DatabaseLayer.Salesroom.Person(trsSave, cnSave)
        '***********************************************
        With Me.ProgressBarItem1
            .Visible = True
            .Maximum = cntSelectedItem
            .Minimum = 0
            .Value = 0
        End With
        Try
            ' Declining leaves the Try early, but Finally still runs. With no error and nothing
            ' deleted, it commits an empty transaction, closes the connection and hides the
            ' progress bar, without a message or a reload.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            Dim item As Janus.Windows.GridEX.GridEXSelectedItem
            Dim current_ID As Long
            For Each item In Me.GridEX1.SelectedItems
                ' A non-numeric RowID cell becomes -1 and is still passed to Delete_.
                current_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(item.GetRow.Cells("RowID").Value, -1)
                If obj.Delete_(current_ID) = True Then
                    cntDeleted = cntDeleted + 1
                Else
                    isErrorOccured = True
                    Me.GridEX1.MoveTo(item.GetRow)
                    Exit For
                End If

                ' The bar refresh and DoEvents let the progress bar repaint between deletes while
                ' the loop runs on the UI thread.
                Me.ProgressBarItem1.Value += 1
                Me.Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            isErrorOccured = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits only when no delete returned False and nothing threw. The grid reloads only
            ' when at least one row was deleted.
            If isErrorOccured = False Then
                trsSave.Commit()
                If cntDeleted > 0 Then
                    AmirLibrary.Msg.Info("تعداد " + cntDeleted.ToString + " رکورد حذف گردید ", "توجه")
                    Me.Fill_Grid()
                End If
            Else
                ' Any failure rolls back every delete made so far in this run, then reports the
                ' error to the user.
                trsSave.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' Finally disposes the connection first, then the transaction.
            cnSave.Close()
            cnSave.Dispose()
            trsSave.Dispose()
            obj = Nothing
            Me.ProgressBarItem1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Setting SelectedIndex here can raise SelectedIndexChanged and so reload the grid a second
    ''' time during load.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            Me.cboIsActive_Person.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Person
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' The active-state index is saved first. If no search field is selected,
            ' SelectedItem.ToString throws, and the catch only logs it, so the index is kept but
            ' the search field is not.
            Settings_cboIsActive.Default.cboIsActive_Person = Me.cboIsActive_Person.SelectedIndex
            Settings_cboIsActive.Default.Save()
            '-------------------------------------------------------------------
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectPerson = Me.ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
            '-------------------------------------------------------------------
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
            ' Uses the same access codes as ShowNewForm, ShowEditForm and DeleteRecord, with False
            ' as the second argument. The visibility set here also controls the Insert and F2
            ' shortcuts.
            Me.UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5001, False)
            Me.UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6001, False)
            Me.UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7001, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region



#Region "Constructor & LoadProductSettings"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
#End Region


#Region "LoadProductSettings"
    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the toolbar skin, and only FactorSrawAnalyze also changes
            ' the form icon. Any other product value leaves the form as the designer built it.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomAnalyze
                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.FactorSrawAnalyze

                    Me.Icon = My.Resources.Resources.MelvetiaSkin_Person

                    Me.UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region


End Class
