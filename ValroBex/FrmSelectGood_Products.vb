Imports SR_Common.User
Imports SR_Common.Enums
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmSelectGood_Products
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                              "Public Class FrmSelectGood_Products\"
    ''' <summary>
    ''' RowID of the grid row that was current just before the last reload; -1 means no row.
    ''' Fill_Grid captures it before rebinding and searches for it afterwards, so the cursor stays
    ''' on the same record across a refresh.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Table last returned by Select_Products and bound straight to GridEX1. SetFastReportDataTable
    ''' works on a copy of it, so columns dropped for reports stay available to the grid and to the
    ''' RowID lookups.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Read only once, in FormLoadEvents, and only under view mode 0. Callers must set it before
    ''' the form loads; ShowNewForm, ShowEditForm and ShowViewForm set it to False on
    ''' FrmSelectProductionFormula.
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
    ''' Filter text passed unchanged to Select_Products on every Fill_Grid. FormLoadEvents resets it
    ''' to "and (1=1)", which adds no restriction, and either search control replaces it. Setting
    ''' the property alone does not reload the grid; Fill_Grid must follow.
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

#Region "Constructors"
    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent because it touches UcGridToolBar1 and
    ''' the form icon, which exist only once the designer code has built them. Data is not loaded
    ''' here but in the Load event.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Persists the chosen search field when the form closes. Errors are logged rather than raised,
    ''' so a failure while saving does not interrupt the close.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                              Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to FormLoadEvents; any exception is recorded in LastErrorDesc_ and the error log
    ''' instead of reaching the caller.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub This_Form_Load(...) Handles Me.Load", _
                              Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the open ucWhere2 search panel and closes the form only when that panel
    ''' is already hidden. Insert, F2 and F3 call the same handlers as the toolbar buttons, but only
    ''' when the matching button is visible, so SetUserAccess hiding a button also disables its
    ''' shortcut key.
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
                        Call UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible = True Then
                        Call UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible = True Then
                        Call UcGridToolBar1_View_Click()
                    End If
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                             ClassFullName_ & _
                             "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                             Err.Description)
        End Try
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
    ''' Double-clicking a row goes through ShowEditForm, so it is subject to the same access check
    ''' as the toolbar Edit button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Call UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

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

    ''' <summary>
    ''' Toggles the second search panel; a search run from that panel hides it again before
    ''' reloading.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' Both search controls return a finished where clause. Storing it in WhereCondition_ before
    ''' calling Fill_Grid is what makes the reload use the new filter.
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
    ''' <summary>
    ''' Adds every row index to the selection so that DeleteRecord acts on all loaded rows. The
    ''' button is disabled during the loop and re-enabled in Finally, even if adding a row throws.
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

#Region "Sub & Functions"

    ''' <summary>
    ''' The order matters. The toolbar receives its names, connection string and owner before its
    ''' UserControl_Load. The grid is filled with the match-all filter before the search controls
    ''' load. Grid styling runs after data is bound, and SetUserAccess runs last, so button
    ''' visibility ends up reflecting the user's permissions.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes the form only when IsShowMaximized_ is set; mode 1 forces Normal;
            ' any other value leaves the designer's window state.
            Select Case My.Settings.AppFormsViewMode

                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal

            End Select

            With UcGridToolBar1
                ' The unique name is the form name followed by the current user's RowID. For
                ' example, user 12 gives "FrmSelectGood_Products12", while the report name is the
                ' form name alone.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            WhereCondition_ = "and (1=1)"
            Call Fill_Grid() 'پر کردن گرید

            ' Restores the search field that SaveSettings stored on the previous close.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGood_Products

            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            Call LoadSettings()
            Call SetUserAccess()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub FormLoadEvents()", _
                              Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. It disables ucWhere1's search button and sets the status label, and
    ''' DoEvents lets that paint before the blocking query. It then remembers the current RowID,
    ''' queries with WhereCondition_, rebinds, rebuilds the report and chart table, and finds the
    ''' remembered row. Finally clears the label and re-enables search even when the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & _
                      "Sub Fill_Grid", _
                      TraceLog.RutineLocation.Start)
        Try
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            ' انجام عملیات توسط نخ جاری

            Call Me.Set_current_RowID()

            Dim obj As New SR_DatabaseLayer.Salesroom.ProductionFormula

            dt_ = obj.Select_Products(WhereCondition_)
            GridEX1.DataSource = dt_
            Call SetFastReportDataTable()

            ' Repositions the grid on the RowID captured before the reload. For example, if record
            ' 42 was current and other rows were deleted, the cursor returns to 42. When
            ' current_RowID is -1 or no longer present, the position is left as the rebinding set
            ' it.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub Fill_Grid()", _
                              Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & _
                      "Sub Fill_Grid", _
                      TraceLog.RutineLocation.Ends)
    End Sub
    ''' <summary>
    ''' Resetting to -1 first means every early exit leaves "no row". GetNumericValue falls back to
    ''' -1 when the RowID cell is not numeric, so a blank cell also yields -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub
    ''' <summary>
    ''' The copy keeps the RowID removal out of dt_, which the grid and Find still need. The
    ''' captions become the report column headers, and the same table feeds both the report and the
    ''' chart. A missing column throws, and the exception is caught by Fill_Grid's handler.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy


        With dt.Columns
            .Remove("RowID")
            .Item("Product_Good_ID_C").Caption = "بارکد محصول"
            .Item("Product_Good_ID_N").Caption = "نام محصول"
        End With

        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    ''' <summary>
    ''' Access code 5013 is the same code SetUserAccess uses for the New button's visibility. The
    ''' form opens modeless and not maximized. Under mode 0 it gets this form as Owner only when
    ''' IsFormOwnerActive is set; under mode 1 it becomes an MDI child of FrmMain.
    ''' </summary>
    Private Sub ShowNewForm()
        If Salesroom.Functions.IsAccess(5013, True) = False Then Exit Sub
        Dim frm As New FrmSelectProductionFormula
        With frm
            .IsShowMaximized = False

            Select Case My.Settings.AppFormsViewMode
                Case 0
                    ' تعیین والد برای فرم
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1
                    ' تعیین والد برای فرم
                    .MdiParent = My.Forms.FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Checks access code 6013, then requires a current data row. That row's RowID, or -1 when the
    ''' cell is not numeric, is passed as Product_Good_ID_ before Show, so it is set before the
    ''' child form loads.
    ''' </summary>
    Private Sub ShowEditForm()
        If Salesroom.Functions.IsAccess(6013, True) = False Then Exit Sub

        If GridEX1.RowCount = 0 Then Exit Sub

        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmSelectProductionFormula

        With frm
            .IsShowMaximized = False
            .Product_Good_ID_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))

            Select Case My.Settings.AppFormsViewMode
                Case 0
                    ' تعیین والد برای فرم
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1
                    ' تعیین والد برای فرم
                    .MdiParent = My.Forms.FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Same steps as ShowEditForm, including the RowID handoff and the parenting rules, but without
    ''' an access check.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim frm As New FrmSelectProductionFormula
        With frm
            .IsShowMaximized = False
            .Product_Good_ID_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))

            Select Case My.Settings.AppFormsViewMode
                Case 0
                    ' تعیین والد برای فرم
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1
                    ' تعیین والد برای فرم
                    .MdiParent = My.Forms.FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The connection and transaction are opened before the confirmation prompt. If the user
    ''' answers No, Exit Sub still runs Finally, which commits the empty transaction and closes the
    ''' connection. The ProductionFormula object is built on this transaction, so a failure rolls
    ''' back every deletion in the batch. For example, with 5 rows selected and the third failing,
    ''' the counter reaches 2 but nothing is deleted.
    ''' </summary>
    Private Sub DeleteRecord()
        If Salesroom.Functions.IsAccess(7013, True) = False Then Exit Sub

        Dim cnt As Integer = GridEX1.SelectedItems.Count
        If cnt = 0 Then Exit Sub

        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim deleted_record_cnt As Integer = 0
        Dim HasError As Boolean = False

        cn.Open()

        Dim trans As SqlClient.SqlTransaction
        trans = cn.BeginTransaction

        Dim obj As New SR_DatabaseLayer.Salesroom.ProductionFormula(trans, cn)

        ' The bar's maximum is the selection count. It advances once per successful delete, with
        ' Refresh and DoEvents repainting it during the loop.
        With ProgressBarItem1
            .Visible = True
            .Maximum = cnt
            .Minimum = 0
            .Value = 0
        End With

        Try

            Dim res As MsgBoxResult = AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف")
            If res = MsgBoxResult.No Then Exit Sub


            For Each Selected_Row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems

                Dim RowID As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(Selected_Row.GetRow.Cells("RowID").Value, -1D))

                ' On the first False result the loop stops and the grid cursor moves to the
                ' failing row. The remaining selected rows are not attempted.
                If obj.Delete2_(RowID) = True Then
                    deleted_record_cnt += 1
                Else
                    HasError = True
                    GridEX1.MoveTo(Selected_Row.GetRow) ' اشاره گر گرید به این رکورد برود که خطا داده است
                    Exit For
                End If

                With ProgressBarItem1
                    .Value += 1
                    Bar1.Refresh()
                    My.Application.DoEvents()
                End With
            Next

        Catch ex As Exception
            HasError = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub DeleteRecord()", _
                              Err.Description)
        Finally
            ' Commit happens only when neither a False result nor an exception occurred. The grid
            ' reloads and the count is shown only if at least one row went. Otherwise the rollback
            ' runs and the last logged error is displayed. The connection is closed and the
            ' progress bar hidden in both cases.
            If HasError = False Then
                trans.Commit()
                If deleted_record_cnt > 0 Then

                    Call Fill_Grid()
                    AmirLibrary.Msg.Info("تعداد " & deleted_record_cnt.ToString & " رکورد حذف گردید ", "توجه")

                End If
            Else
                trans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn = Nothing
            trans = Nothing
            obj = Nothing
            ProgressBarItem1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Applies the user's alternating-row settings first, then the shared grid style from
    ''' ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            '--- Load Default Alternating Color
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor


            Call ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                               ClassFullName_ & _
                               "Private Sub LoadSettings()", _
                               Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' If no search field is selected, SelectedItem is Nothing and ToString throws. The
            ' error is logged and the previously saved value is kept.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGood_Products = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub SaveSettings()", _
                              Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same codes that ShowNewForm, ShowEditForm and DeleteRecord check on action, here
    ''' with False as the second argument. The View button is not touched, so F3 stays available.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

            'Visible
            UcGridToolBar1.btnNew_Visible = Salesroom.Functions.IsAccess(5013, False)
            UcGridToolBar1.btnEdit_Visible = Salesroom.Functions.IsAccess(6013, False)
            UcGridToolBar1.btnDelete_Visible = Salesroom.Functions.IsAccess(7013, False)


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Private Sub SetUserAccess()", _
                              Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Called from the constructor. ShortenedFactor leaves the defaults, both Salesroom variants
    ''' apply the toolbar skin, and Melvetia also replaces the form icon. Any other product value
    ''' changes nothing.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.ShortenedFactor
                Case SR_Common.Enums.ProductName.Salesroom
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Salesroom_Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                              ClassFullName_ & _
                              "Sub LoadProductSettings()", _
                              Err.Description)
        End Try
    End Sub


End Class
