' Shows goods categories in a Janus grid, filtered by the active-state combo, by the category
' picked in ucfGoodCategory and by a where clause from two search controls. Loading runs
' FormLoadEvents, which prepares the toolbar and the category filter, loads the grid, then
' restores settings and applies user access. Fill_Grid remembers the current RowID, reloads dt_,
' gives the toolbar a copy with translated captions for reports and charts, and moves back to the
' remembered row. Add, edit and view open FrmNewGoodCategory modally with this form as
' CalledForm_. Deleting removes all selected rows inside one SQL transaction, and settings are
' saved when the form closes.
Option Strict On
Option Explicit On
Option Infer Off 
Imports SR_Common

Public Class FrmSelectGoodCategory

    ''' <summary>
    ''' Prefix for every ErrorLog and TraceLog entry, so each entry names this class and the
    ''' routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectGoodCategory\"

    ''' <summary>
    ''' Set by Set_current_RowID just before the data is reloaded, then searched for in Fill_Grid so
    ''' the cursor stays on the same record; -1 means no row was current.
    ''' </summary>
    Private current_RowID As Long = -1 '' not current
    ''' <summary>
    ''' Last result of Select_All_, bound to GridEX1 and copied for the report and chart tables.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Read only in Set_ucf_Properties, so a caller must set it before Show; btnViewDetails sets it
    ''' to the clicked row's RowID.
    ''' </summary>
    Public GoodCategory_ID_ As Long = -1 '' for edit

    ''' <summary>
    ''' Read only when My.Settings.AppFormsViewMode is 0, and must be set before the form loads to
    ''' have any effect.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Passed as the last argument of Select_All_; FormLoadEvents starts it as "and (1=1)", and
    ''' either search control replaces it.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#Region "Form Load"
    ''' <summary>
    ''' Persists the filter combo and search field; a failure is only logged so closing still
    ''' completes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides an open ucWhere2 and only closes the form on a second press; Insert and
    ''' F2 act only when SetUserAccess left the matching toolbar button visible, so the keyboard
    ''' follows the same permissions.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case e.KeyCode

                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                        Return
                    Else
                        '' Close Form
                        Me.Close()
                        Return
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible = True Then
                        UcGridToolBar1_Add_Click()
                        Return
                    End If

                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        UcGridToolBar1_Edit_Click()
                        Return
                    End If

                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        UcGridToolBar1_View_Click()
                        Return
                    End If

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub

#End Region

#Region "Grid Control Events"
    ''' <summary>
    ''' Any change of the active-state filter reloads the grid, including the change made by
    ''' LoadSettings during load.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIsActive_GoodCategory.SelectedIndexChanged
        Fill_Grid()
    End Sub

    ''' <summary>
    ''' The RowCount guard keeps MoveFirst and MoveLast from running on an empty grid.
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
    ''' Goes through ShowEditForm, so a double-click still needs permission 6004 and a valid current
    ''' row.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    ''' <summary>
    ''' The btnViewDetails column opens another instance of this form, non-modal and not maximized,
    ''' whose GoodCategory_ID_ is the clicked RowID; that value reaches ucfGoodCategory.ID and from
    ''' there feeds Select_All_ through ReturnId.
    ''' </summary>
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

        If GridEX1.RowCount = 0 Then Return
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return
        ' This local shadows the field of the same name; GetNumericValue gives -1 when the cell is
        ' not numeric.
        Dim current_RowID As Long = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))

        Select Case e.Column.Key.ToUpper

            Case "btnViewDetails".ToUpper
                Dim frm As New FrmSelectGoodCategory

                With frm
                    .GoodCategory_ID_ = current_RowID
                    .IsShowMaximized = False
                    ' The child is owned by this form only when the IsFormOwnerActive setting is
                    ' on.
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If

                    .Show()
                    .Focus()
                End With

            Case Else
                Exit Sub
        End Select

    End Sub

#End Region

#Region "ucGridToolbar"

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
        ' The search button toggles the floating ucWhere2 panel; it does not search by itself.
        ucWhere2.Visible = Not (ucWhere2.Visible)
        Exit Sub
    End Sub

    ''' <summary>
    ''' ucWhere1 stays on screen after a search, while ucWhere2 below hides itself before reloading.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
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

#Region "Keyboard Events"

    ''' <summary>
    ''' Adds each row index to the selection one at a time; any exception is ignored, and Finally
    ''' always re-enables the button.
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

#Region "Private Functions"

    ''' <summary>
    ''' The order matters. ucfGoodCategory must be configured before Fill_Grid reads its ReturnId,
    ''' DefaultSearchField must be set before ucWhere1.UserControl_Load, and SetUserAccess runs last
    ''' so it overrides the toolbar's own button state.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            ' Mode 0 maximizes only when IsShowMaximized_ is set, mode 1 always uses normal size,
            ' and any other value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0 '' Load When diffrent Maximized - Normal

                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case 1 '' All Forms Will be Shwon With Size Nomal

                    Me.WindowState = FormWindowState.Normal

            End Select

            With UcGridToolBar1
                ' The current user's RowID is appended so toolbar settings are stored separately
                ' for each user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString  '' IMPORTANT BECASE Of USER SETTING
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
            End With


            Call Set_ucf_Properties()

            ' "(1=1)" is always true, so the first load is limited only by the active-state combo
            ' and the category filter.
            WhereCondition_ = "and (1=1)"

            Call Fill_Grid()

            '' Set Default Selected Search Column
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodCategory

            '' User Controls 
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            ' Setting the combo index here raises SelectedIndexChanged, which reloads the grid a
            ' second time whenever the stored index differs from the current one.
            Call LoadSettings()
            Call SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Points the category filter control at the database with an always-true where clause and
    ''' preselects GoodCategory_ID_ (-1 unless a caller set it).
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim whereclause As String = " (1=1) " & vbNewLine

            With ucfGoodCategory
                .ConnectionString = PublicVariables.CnString
                .WhereClause = whereclause
                .ID = GoodCategory_ID_
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so a form holding this one as CalledForm_ can refresh it. The search button is
    ''' disabled and DoEvents lets the status label paint before the query runs. The combo's
    ''' SelectedIndex is cast straight to the IsActive enum, so the item order must match the enum
    ''' values. Finally always clears the label and re-enables search, even when the load fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try

            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' The current row has to be captured before DataSource is replaced, because rebinding
            ' resets the grid position.
            Call Set_current_RowID()

            Dim GoodCategory As New SR_DatabaseLayer.Salesroom.GoodCategory
            dt_ = GoodCategory.Select_All_(CType(cboIsActive_GoodCategory.SelectedIndex, SR_Common.Enums.IsActive), CLng(ucfGoodCategory.ReturnId), WhereCondition_)

            GridEX1.DataSource = dt_
            Call SetFastReportDataTable()
            ' Searches the RowID column for the remembered ID and selects it when it is still
            ' present after the reload.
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
    ''' Resets to -1 first, so any early return leaves "no current row"; a non-numeric RowID cell
    ''' also gives -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1 '' not current
        If GridEX1.RowCount < 0 Then Return
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return
        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub

    ''' <summary>
    ''' Works on a copy so the grid's dt_ keeps every column. Each column removed or captioned here
    ''' must exist in dt_, or Remove or Item throws and the error is caught by Fill_Grid. The same
    ''' table serves both FastReport and the chart.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        '' Set DataTable Forr FastReport And Chart
        Dim dtReport As DataTable = dt_.Copy
        With dtReport.Columns
            .Remove("RowID")
            .Remove("GoodCategory_ID")

            .Item("RowCode").Caption = "کد طبقه بندی"
            .Item("RowName").Caption = "نام طبقه بندی"
            .Item("GoodCategory_ID_C").Caption = "کد طبقه بندی اصلی"
            .Item("GoodCategory_ID_N").Caption = "نام طبقه بندی اصلی"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            '' Upper You must Translate Only You want Show in reports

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
            .Remove("ConvertRowID")

        End With

        UcGridToolBar1.DataTableFastReport = dtReport
        UcGridToolBar1.DataTableChart = dtReport
    End Sub

    Private Sub ShowNewForm()
        ' Permission 5004 is the same code that decides btnNew visibility in SetUserAccess.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5004, True) = False Then Return
        Dim Frm As New FrmNewGoodCategory

        With Frm
            .CalledForm_ = Me
            ' The new record starts under the category currently chosen in ucfGoodCategory.
            .GoodCategory_ID_ = CLng(ucfGoodCategory.ReturnId)
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Needs permission 6004 and a current data row; RowID_ becomes -1 if the cell is not numeric.
    ''' </summary>
    Private Sub ShowEditForm()

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6004, True) = False Then Return
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        Dim frm As New FrmNewGoodCategory
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            .RowID_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Unlike add, edit and delete, viewing checks no permission code.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        Dim frm As New FrmNewGoodCategory
        With frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Requires permission 7004 and a non-empty selection. All selected rows are deleted in one
    ''' transaction: if the second of three deletes fails, the first is rolled back too and no count
    ''' is shown. Choosing No at the confirmation exits through Finally, which commits the
    ''' still-empty transaction and closes the connection.
    ''' </summary>
    Private Sub DeleteRecord()

        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7004, True) = False Then Return
        Dim j As Integer = GridEX1.SelectedItems.Count
        If j = 0 Then Return

        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim nDeleted As Integer = 0
        Dim hasError As Boolean = False
        ' The connection and transaction are opened outside the Try, so a connection failure is
        ' not caught or logged by this routine.
        cn.Open()
        Dim tr As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim GoodCategory As New SR_DatabaseLayer.Salesroom.GoodCategory(tr, cn)

        ' The progress bar counts up to the number of selected rows, one step per successful
        ' delete.
        With ProgressBarItem1
            .Visible = True
            .Maximum = j
            .Minimum = 0
            .Value = 0
        End With

        Try

            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            For Each gridItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim current_RowID As Long = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(gridItem.GetRow.Cells("RowID").Value, -1))

                If GoodCategory.Delete_(current_RowID) = True Then
                    nDeleted = nDeleted + 1
                Else
                    hasError = True
                    ' Moves the grid to the row that failed, then jumps past the rest of the loop
                    ' so no further deletes run.
                    GridEX1.MoveTo(gridItem.GetRow)
                    GoTo Deleted
                End If

                ProgressBarItem1.Value = ProgressBarItem1.Value + 1
                Bar1.Refresh()
                ' DoEvents lets the progress bar repaint while the loop continues.
                My.Application.DoEvents()
            Next

Deleted:
        Catch ex As Exception
            hasError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            ' Commits only when every delete succeeded and no exception occurred; the grid is
            ' reloaded and the count reported only when at least one row was deleted.
            If hasError = False Then
                tr.Commit()
                If nDeleted > 0 Then
                    Call Fill_Grid()
                    Call AmirLibrary.Msg.Info("تعداد " & nDeleted.ToString & " رکورد حذف گردید ", "توجه")
                End If
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If

            ' Runs on every path, including cancel and rollback, and hides the progress bar again.
            cn.Close()
            cn = Nothing
            tr = Nothing
            GoodCategory = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub

#End Region

#Region "Save And Load Settings"
    ''' <summary>
    ''' Applies the stored grid colours and active-state filter, then the shared grid style; it runs
    ''' after the first Fill_Grid, so a changed combo index triggers another reload.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            With GridEX1
                .AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
                .AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            End With
            cboIsActive_GoodCategory.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_GoodCategory

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The combo index is saved first. If no search field is selected, SelectedItem is Nothing and
    ''' ToString throws, so only the combo setting is stored and the error is logged.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Settings_cboIsActive.Default.cboIsActive_GoodCategory = cboIsActive_GoodCategory.SelectedIndex
            Settings_cboIsActive.Default.Save()
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodCategory = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "UserAccess"
    ''' <summary>
    ''' Uses the same codes as the checks in ShowNewForm, ShowEditForm and DeleteRecord, but with
    ''' False as the second argument, only to show or hide the buttons.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(5004, False)
            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(6004, False)
            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess(7004, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent because it changes the designer-created toolbar and the
        ' form icon.
        LoadProductSettings()

    End Sub
    ''' <summary>
    ''' Only the Portable and Melvetia products get the toolbar skin, and only Melvetia also changes
    ''' the icon; any other product keeps the designer defaults.
    ''' </summary>
    Public Sub LoadProductSettings()

        Try

            Select Case PublicVariables.ProductName_

                Case SR_Common.Enums.ProductName.SalesroomPortable
                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.SalesroomMelvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    Me.UcGridToolBar1.Set_ActiveSkin()

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
 End Class
