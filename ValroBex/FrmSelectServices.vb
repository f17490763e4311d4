Imports DevComponents.DotNetBar
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports AmirLibrary.AmirValidation
Imports AmirLibrary
Imports AmirLibrary.AmirConvert
Imports AmirLibrary.AmirFileAndDirectory
Public Class FrmSelectServices

#Region "            Constants and Variables             "
    '------------------------------------------Constants and Variables

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectServices\"

    ''' <summary>
    ''' RowID of the grid's current row, captured just before a reload so the same record can be
    ''' reselected afterwards; -1 means no row was current or no RowID could be read.
    ''' </summary>
    Private current_RowID As Int64 = -1

    'Public variables
    Private dt_ As New DataTable

    ''' <summary>
    ''' Read only in FormLoadEvents, so a caller has to set it before the form is shown for it to
    ''' take effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

    Private WhereCondition_ As String
    '------------------------------------------End Constants and Variables
#End Region

#Region "            Properties             "
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Load overwrites this with "and (1=1)" before the first Fill_Grid, so a value set here before
    ''' the form loads is replaced; afterwards the two search controls overwrite it on each search.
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

#Region "            Form Events             "
    '------------------------------------------Form Events
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Save grid formatting setting

            SaveSettings()
        Catch ex As Exception
            ' Every handler in this form follows the same pattern: it keeps the message in
            ' PublicVariables.LastErrorDesc_ and logs it under ClassFullName_ plus the routine's
            ' signature, so the exception never reaches the caller.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '********** Load Form State
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcut keys mirror the toolbar, and each one fires only when the matching button
            ' is visible; SetUserAccess hides New, Edit and Delete according to the user's rights,
            ' so the keys follow the same rules.
            Select Case e.KeyCode
                Case Keys.Escape ' ESCAPE
                    ' Escape has two stages: the first press hides the floating search panel if it
                    ' is open, and only a press with the panel hidden closes the form.
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert ' INS
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                    End If

                Case Keys.F2 ' F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3 ' F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                    End If

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    '------------------------------------------End Form Events
#End Region

#Region "            Control Events             "
    '------------------------------------------Control Events
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_Service.SelectedIndexChanged
        ' Any change of the active-state filter reloads the grid, because the combo's
        ' SelectedIndex is passed straight to Select_All; this also fires when LoadSettings
        ' restores the saved index, provided the index actually changes.
        Fill_Grid()
    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home

                ' Guards keep MoveFirst and MoveLast from running on an empty grid.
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
        ' Double-click opens the edit form even when the Edit button is hidden; ShowEditForm still
        ' runs its own access check.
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
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the second search panel; ucWhere2_Search_Click and ucWhere2_Close_Click hide it
        ' again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub


    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The first search control is docked, so it only replaces the condition and reloads; the
        ' second one also hides itself after a search.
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


    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False
            ' Adds every row index from 0 to RowCount-1 to the selection, so DeleteRecord then
            ' acts on all listed services; with zero rows the loop does not run, and any exception
            ' is discarded while the button is still re-enabled in Finally.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try

    End Sub


    '------------------------------------------End Control Events
#End Region

#Region "            Form Sub and Functions             "
    '------------------------------------------Form Sub and Functions

    Private Sub FormLoadEvents()
        Try
            '******* Set Form State
            Select Case My.Settings.AppFormsViewMode
                Case Enums.ViewMdiMode.Normal
                    ' In Normal view mode this form maximizes itself if IsShowMaximized_ is set,
                    ' whereas in Maximized view mode it is deliberately given a normal window
                    ' state.
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Enums.ViewMdiMode.Maximized
                    Me.WindowState = FormWindowState.Normal

            End Select


            '******* Set Toolbar and search and report component into position
            'Appearance
            With UcGridToolBar1
                ' The toolbar's key combines the form name with the current user's RowID, so
                ' anything it stores under UniqName is kept separately per user; the report key
                ' uses the form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            '******* Fill Grid & Chart
            WhereCondition_ = "and (1=1)"
            ' The first load runs before LoadSettings restores the saved active-state index, so
            ' the grid may be filled a second time when that index changes.
            Fill_Grid()

            '******* Set  ucWhere(s) DefaultSearchField
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectServices

            '******* Set  ucWhere(s) Load
            ucWhere1.UserControl_Load()
            ' The saved default search field is assigned before ucWhere1 is loaded so that the
            ' control can start with it.
            ucWhere2.UserControl_Load()

            '******* Set  ucToolbar Load
            UcGridToolBar1.UserControl_Load()

            '******* Set local User Customize
            LoadSettings()


            '******* Set UserAccessLevel Customize
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub 'Proccess All Form-Load Events

    Public Sub Fill_Grid()
        ' Trace entries mark the start and finish of every reload, including reloads where the Try
        ' block fails.
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)

        Try
            ' The docked search control is disabled during a reload, and DoEvents lets the status
            ' label repaint before the database call blocks the UI thread.
            ucWhere1.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' The current RowID must be read before DataSource is replaced, because the new
            ' binding resets the grid's current row.
            Set_current_RowID()

            Dim Good_ As New SR_DatabaseLayer.Salesroom.Good
            ' Select_All always asks for the service good type; the other two filters are the
            ' combo index and the current where condition.
            dt_ = Good_.Select_All(cboIsActive_Service.SelectedIndex, SR_Common.Enums.Fix_GoodType.Service, WhereCondition_)

            GridEX1.DataSource = dt_
            ' The report and chart table is rebuilt from every new dt_; if it throws, the Catch
            ' below skips the reselection step.
            SetFastReportDataTable()

            ' Reselects the previously current record by its RowID. For example, if row 57 was
            ' current before a search and is still in the new result, the grid moves back to it;
            ' with -1, or a RowID that is no longer present, no row matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.Enabled = True

        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Finish)
    End Sub
    Private Sub Set_current_RowID()
        ' Resets to -1 first, so that an early exit never leaves the RowID of an earlier reload
        ' behind.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' GetNumericValue is given -1 as its fallback, so an empty or non-numeric RowID cell is
        ' stored as -1.
        current_RowID = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy, so removing columns for the report never touches dt_, which the grid is
        ' still bound to.
        Dim dt1 As DataTable = dt_.Copy

        With dt1.Columns
            ' Every column named here must exist in the table returned by Select_All: Remove
            ' throws for an unknown name, and Item returns Nothing so setting Caption fails;
            ' either failure ends SetFastReportDataTable and is logged by Fill_Grid.
            .Remove("RowID")
            .Item("RowCode").Caption = "کد خدمات"
            .Remove("IranCode")
            .Remove("GS1")


            .Item("RowName").Caption = "نام خدمات"
            .Item("PurchasePrice").Caption = "فی خرید"
            .Item("SalePrice").Caption = "فی فروش"
            .Remove("DiscountGroupGood_ID_N")
            .Remove("DiscountGroupGood_ID")
            .Remove("TaxGroupGood_ID")
            .Remove("TaxGroupGood_ID_N")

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

            .Remove("GoodCategory_ID")
            .Remove("Main_MeasureUnit_ID")
            .Remove("Default_MeasureUnit_ID")
            .Remove("Fix_GoodType_ID")
            .Remove("OrderPoint")
            .Remove("FirstStock")
            .Remove("IMG_1")
            .Remove("GoodCategory_ID_C")
            .Remove("GoodCategory_ID_N")
            .Remove("Main_MeasureUnit_ID_N")
            .Remove("Default_MeasureUnit_ID_N")
            .Remove("RowNameEN")
            .Remove("RowNameAlias")
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
            .Remove("ConvertRowID")
            .Remove("ConvertRowCode")
            .Remove("DiscountPrice")

        End With

        ' The same trimmed and captioned table feeds both the fast report and the chart.
        UcGridToolBar1.DataTableFastReport = dt1
        UcGridToolBar1.DataTableChart = dt1
    End Sub

    ' Add New Record
    Private Sub ShowNewForm()
        ' Passing True here and False in SetUserAccess is the only difference between the two
        ' kinds of access check in this form.
        If Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromAdd, True) = False Then Exit Sub

        Dim New_FrmSelectServices As FrmNewServices = New FrmNewServices
        With New_FrmSelectServices
            ' The child form receives this form as CalledForm_; no FormMode_ or RowID_ is set for
            ' a new record, unlike in edit and view.
            .CalledForm_ = Me

            '******* Set Form State
            Select Case My.Settings.AppFormsViewMode
                Case Enums.ViewMdiMode.Normal
                    ' Window placement follows the app-wide view mode: in Normal mode the child is
                    ' owned by this form only when IsFormOwnerActive is set, and in Maximized mode
                    ' it becomes an MDI child of FrmMain.
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me

                Case Enums.ViewMdiMode.Maximized
                    .MdiParent = FrmMain

            End Select

            .Show()
            .Focus()
        End With
    End Sub
    ' edit selected record
    Private Sub ShowEditForm()
        If Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromEdit, True) = False Then Exit Sub

        ' Three guards ensure that a real data row is current before its RowID is read;
        ' ShowViewForm repeats them.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim Edit_FrmSelectServices As FrmNewServices = New FrmNewServices

        With Edit_FrmSelectServices
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            ' An unreadable RowID reaches the edit form as -1.
            .RowID_ = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            '******* Set Form State
            Select Case My.Settings.AppFormsViewMode
                Case Enums.ViewMdiMode.Normal
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me

                Case Enums.ViewMdiMode.Maximized
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ' view custommer
    Private Sub ShowViewForm()
        ' Viewing has no access check, unlike New, Edit and Delete.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim View_FrmSelectServices As FrmNewServices = New FrmNewServices
        With View_FrmSelectServices
            .CalledForm_ = Me
            ' The same FrmNewServices form is reused for viewing, opened in Show mode.
            .FormMode_ = Enums.FrmNewEditModes.Show
            .RowID_ = Convert.ToInt64(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            '******* Set Form State
            Select Case My.Settings.AppFormsViewMode
                Case Enums.ViewMdiMode.Normal
                    If My.Settings.IsFormOwnerActive = True Then .Owner = Me

                Case Enums.ViewMdiMode.Maximized
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub DeleteRecord()
        If Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromDelete, True) = False Then Exit Sub

        ' Deletion works on the grid's selected items, not on the current row, so nothing happens
        ' until at least one row is selected.
        Dim Selectedrows As Integer = GridEX1.SelectedItems.Count
        If Selectedrows = 0 Then Exit Sub

        Dim SqlConnection As New SqlConnection(PublicVariables.CnString)

        Dim n As Integer = 0
        Dim HasError As Boolean = False

        ' The connection is opened and the transaction started before the user confirms; all
        ' deletes share that one transaction through the Good object built on it.
        SqlConnection.Open()
        'Generate BL object
        Dim SqlTransaction As SqlTransaction = SqlConnection.BeginTransaction
        Dim Main_BL_Class As New SR_DatabaseLayer.Salesroom.Good(SqlTransaction, SqlConnection)

        ' Loop through the selected items collection and delete each row.
        With ProgressBarItem1
            .Visible = True
            .Maximum = Selectedrows
            .Minimum = 0
            .Value = 0
        End With

        Try
            ' Exit Sub inside Try still runs Finally, so declining the prompt commits the empty
            ' transaction, shows no message because n is 0, and closes the connection.
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            For Each gridrow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                'Get RowID
                Dim RowID As Int64 = Convert.ToInt64(GetNumericValue(gridrow.GetRow.Cells("RowID").Value, -1))
                ' The loop stops at the first Delete_ that returns False and moves the grid to the
                ' failing row so the user can see which one it was.
                If Main_BL_Class.Delete_(RowID) = True Then
                    n += 1
                Else
                    HasError = True
                    GridEX1.MoveTo(gridrow.GetRow)
                    Exit For
                End If

                ' The progress value counts only successful deletes, and Maximum equals the number
                ' of selected rows; Refresh and DoEvents repaint the bar during the loop.
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()

            Next

        Catch ex As Exception
            ' An exception also ends the loop; Exit Sub still passes through Finally, which sees
            ' HasError and rolls back.
            HasError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
            Exit Sub
        Finally
            '******************* 
            If HasError = False Then
                SqlTransaction.Commit()

                If n > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & n.ToString & " رکورد حذف گردید ", "توجه")
                    ' The grid is reloaded only after a commit that removed at least one row;
                    ' Fill_Grid then tries to reselect the previous current row, which may no
                    ' longer exist.
                    Fill_Grid()
                End If
            Else
                SqlTransaction.Rollback()
                ClsGeneral.MsgLastError()

            End If
            ' Connection, transaction and business object are released on every path that enters
            ' the Try block.
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlTransaction.Dispose()
            Main_BL_Class = Nothing

            ProgressBarItem1.Visible = False

        End Try
    End Sub


    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Restoring the saved index fires cboIsActive_SelectedIndexChanged whenever the index
            ' changes, which reloads the grid with the restored filter.
            cboIsActive_Service.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Service

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ' save formatting setting
    Private Sub SaveSettings()
        Try
            ' Settings are saved in order: if no search field is selected, SelectedItem.ToString
            ' throws after the active-state index has already been saved, and only the search
            ' field is skipped.
            Settings_cboIsActive.Default.cboIsActive_Service = cboIsActive_Service.SelectedIndex
            Settings_cboIsActive.Default.Save()

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectServices = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
            ' Only the New, Edit and Delete buttons depend on user rights; View is left as the
            ' toolbar sets it.
            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromAdd, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromEdit, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(Enums.AccessLevelList.Salesroom_Service_FromDelete, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    '------------------------------------------End Form Sub and Functions
#End Region

#Region "            New  and Load Product Settings             "
    '------------------------------------------New and Load Product Sttings
    Public Sub New()
        ' Init
        InitializeComponent()

        ' Runs inside the constructor, before Load, so the skin and icon are applied before
        ' FormLoadEvents runs.
        LoadProductSettings()

    End Sub
    '------------------------------------------End New and Load Product Sttings
#End Region

#Region "          Load Product Settings ByProductType        "
    Public Sub LoadProductSettings()
        Try
            ' Salesroom_SQL gets only the toolbar skin, and Melvetia also gets its own icon; any
            ' other product name leaves the designer defaults.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom_SQL
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Service
                    UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    '------------------------------------------End Load Product Sttings
#End Region

End Class
