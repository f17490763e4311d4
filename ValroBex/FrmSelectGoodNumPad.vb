' Lists the good-to-numpad rows of one chosen category in a grid and lets the user add, edit, view
' and delete them. On load, FormLoadEvents sets the window state, toolbar and category picker,
' fills the grid, prepares the search controls, then applies grid style and access-based button
' visibility. Fill_Grid is the one reload path, reached from load, a category change, either
' search control and a successful delete. It queries by the picker's ID and WhereCondition_, puts
' the cursor back on the previously current RowID, and hands a trimmed copy of the table to the
' toolbar for reports and charts. Add, edit and view open FrmNewGoodNumPad modally, while delete
' runs every selected row inside one SQL transaction.
Imports SR_Common

Public Class FrmSelectGoodNumPad
    ''' <summary>
    ''' Prefix for the location string written to the error log; each handler appends its own method
    ''' name to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class " & _
    "FrmSelectGoodNumPad\"

    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only these two products apply the toolbar skin; any other product keeps the toolbar
            ' as designed.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.PrirotraInformation
                    UcGridToolBar1.Set_ActiveSkin()

                Case Enums.ProductName.ValnotroSalesroom

                    UcGridToolBar1.Set_ActiveSkin()
                Case Else

            End Select
        Catch ex As Exception
            ' Errors are swallowed here; the description is kept in LastErrorDesc_ so later code
            ' can report it.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class " & _
             "FrmSelectGoodNumPad\Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' RowID of the row that was current before a reload; -1 means none, and Fill_Grid uses it to
    ''' reposition the cursor.
    ''' </summary>
    Private current_RowID As Int64 = -1 'CurrentRowId
    ''' <summary>
    ''' Result of the last Select_All, replaced on every Fill_Grid; SetFastReportDataTable copies it
    ''' rather than altering it.
    ''' </summary>
    Private dt_ As New DataTable 'Data Table
    ''' <summary>
    ''' Set by the caller before the form loads; Set_ucf_Properties passes it to the category picker
    ''' as the preselected ID, and -1 leaves none chosen.
    ''' </summary>
    Public GoodNumPadCategory_ID_ As Int64 = -1

#Region "فرم جاری"

    ''' <summary>
    ''' Only consulted when AppFormsViewMode is 0.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True 'نگهداری حالت نمایش ماکسیموم فرم
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    ''' <summary>
    ''' SQL fragment passed to Select_All together with the category ID; set to a match-all clause
    ''' on load and replaced by whatever clause a search control raises.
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

    'رویداد بستن فرم جاری
    Private Sub ThisForm_FormClosed(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        Try
            ' The chosen search field is saved on every close, so the next load restores it.
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown
        Try
            ' Escape closes the search panel first and the form only on a second press; Insert, F2
            ' and F3 run only when the matching toolbar button is visible, so the keys follow the
            ' same access rules SetUserAccess applies.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub

    Private Sub GridEX1_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles GridEX1.KeyDown
        ' MoveFirst and MoveLast run only when the grid has rows.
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

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, _
    ByVal e As Janus.Windows.GridEX.RowActionEventArgs) _
    Handles GridEX1.RowDoubleClick
        ' A double-click goes through the edit path, so the access and category checks of
        ' ShowEditForm still apply.
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, _
    ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
    Handles GridEX1.ColumnButtonClick

    End Sub

    Private Sub UcGridToolBar1_Add_Click() _
    Handles UcGridToolBar1.Add_Click
        ShowNewForm()
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() _
    Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() _
    Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub

    Private Sub UcGridToolBar1_View_Click() _
    Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() _
        Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) _
        Handles ucWhere1.Search_Click
        ' Unlike ucWhere2, this search control stays as it is after searching.
        WhereCondition_ = WhereClasue
        Me.Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) _
        Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Me.Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() _
        Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles btnSelectAll.Click
        Try
            ' The button is disabled while rows are being added, and Finally re-enables it even if
            ' an exception is thrown; exceptions are otherwise ignored.
            btnSelectAll.Enabled = False

            ' Each row index is added to the selection, so DeleteRecord will then act on every row
            ' in the grid.
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' A new category reloads the grid with that category's rows, keeping the current
    ''' WhereCondition_.
    ''' </summary>
    Private Sub ucfGoodNumPadCategory_selectedID_Changed() Handles ucfGoodNumPadCategory.selectedID_Changed
        Fill_Grid()
    End Sub

    Private Sub FormLoadEvents()
        Try
            ' 0 maximizes only when IsShowMaximized_ is set, 1 forces normal size, and any other
            ' value keeps the designer's state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' The current user's RowID is appended, so this identifier differs per user, while
                ' UniqNameReport stays the same for all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
            End With
            ' The picker must be configured before the first Fill_Grid, because Fill_Grid reads
            ' its ReturnId.
            Set_ucf_Properties()

            ' A condition that matches every row, starting with "and" so it can follow other
            ' conditions.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ' Restores the field saved by SaveSettings; it is assigned before UserControl_Load is
            ' called.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodNumPad
            ucWhere1.UserControl_Load()

            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            ' Access checks come last, after the toolbar's own load, so the visibility they set is
            ' what remains.
            LoadSettings()
            Me.SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & _
            "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try
            ' Matches every category; the second appended line adds only an empty line.
            Dim tmpWhereClause As String = " (1=1) " & vbNewLine
            tmpWhereClause += "" & vbNewLine

            With ucfGoodNumPadCategory
                .ConnectionString = SR_Common.PublicVariables.CnString
                .WhereClause = tmpWhereClause
                .ID = GoodNumPadCategory_ID_
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
            ClassFullName_ & _
            "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
#End Region

#Region "پشتیبانی از گرید"

    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & _
          "Sub Fill_Grid", TraceLog.RutineLocation.Beginning_Of_Rutine)
        Try
            ' Lets pending UI messages run before the query.
            My.Application.DoEvents()
            ' The current RowID must be read before the data source is replaced, since the new
            ' table resets the grid's current row.
            Set_current_RowID()

            Dim tmpGoodNumPad As New SR_DatabaseLayer.Salesroom.GoodNumPad()
            ' When no category is chosen, ReturnId of -1 is passed as the category.
            dt_ = tmpGoodNumPad.Select_All( _
                        CLng(ucfGoodNumPadCategory.ReturnId), WhereCondition_)
            GridEX1.DataSource = dt_

            SetFastReportDataTable()
            ' Moves the cursor back to the saved RowID; for example, after editing the row with
            ' RowID 42 the refilled grid lands on 42 again. With -1, or a deleted row, nothing
            ' matches.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
             "Sub Fill_Grid()", Err.Description)
        Finally

        End Try
        TraceLog.WriteLog(ClassFullName_ & _
           "Sub Fill_Grid", TraceLog.RutineLocation.End_Of_Rutine)
    End Sub

    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Return
        ' With no current row, or a negative row index, current_RowID stays -1.
        If IsNothing(GridEX1.CurrentRow) Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        With GridEX1.CurrentRow
            ' A missing or non-numeric cell value yields -1.
            current_RowID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue( _
                    .Cells("RowID").Value, -1))
        End With
    End Sub

    Private Sub SetFastReportDataTable()
        ' Works on a copy so that removing columns leaves the grid's table intact; if any named
        ' column is absent, Remove or Item throws, Fill_Grid's Catch logs it, and the
        ' repositioning Find is skipped.
        Dim tmp_dt As DataTable = dt_.Copy
        With tmp_dt.Columns
            .Remove("RowID")
            .Remove("GoodNumPadCategory_ID")
            .Remove("Fix_NumPad_ID")
            .Remove("Good_ID")
            .Item("GoodNumPadCategory_ID_N").Caption = "نام گروه"
            .Item("Fix_NumPad_ID_N").Caption = "عدد مربوطه"
            .Item("Good_ID_C").Caption = "بارکد کالا"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"
            .Item("Good_ID_N").Caption = "نام کالا"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("UniqueIdentifierValue")
        End With

        ' The same trimmed table feeds both the report and the chart.
        UcGridToolBar1.DataTableFastReport = tmp_dt
        UcGridToolBar1.DataTableChart = tmp_dt

    End Sub

    Private Sub ShowNewForm()
        ' Same access code that SetUserAccess uses for the New button, checked again because the
        ' Insert key also reaches this method.
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(5039, True) = False Then Exit Sub

        ' A new row needs a chosen category; its ID and description are passed to the dialog.
        If ucfGoodNumPadCategory.ReturnId = -1 Then
            AmirLibrary.Msg.Err("گروهی انتخاب نشده است", "خطا")
            ucfGoodNumPadCategory.Focus()
            Exit Sub
        End If

        ' Shown modally with a reference to this form in CalledForm_.
        With New FrmNewGoodNumPad()
            .CalledForm_ = Me
            .GoodNumPadCategory_ID_ = CLng(ucfGoodNumPadCategory.ReturnId)
            .txtGoodNumPadCategory_ID_N.Text = ucfGoodNumPadCategory.ReturnDesc
            .ShowDialog()
        End With
    End Sub

    Private Sub ShowEditForm()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(6039, True) = False Then Exit Sub

        If ucfGoodNumPadCategory.ReturnId = -1 Then
            AmirLibrary.Msg.Err("گروهی انتخاب نشده است", "خطا")
            ucfGoodNumPadCategory.Focus()
            Exit Sub
        End If

        ' Editing needs a current data row; an empty grid, no current row or a negative index does
        ' nothing.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewGoodNumPad()
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            ' The dialog receives -1 when the cell is not numeric.
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue( _
                   GridEX1.CurrentRow.Cells("RowID").Value, -1))
            .GoodNumPadCategory_ID_ = CLng(ucfGoodNumPadCategory.ReturnId)
            .txtGoodNumPadCategory_ID_N.Text = ucfGoodNumPadCategory.ReturnDesc
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Viewing has no access check, unlike add, edit and delete.
    ''' </summary>
    Private Sub ShowViewForm()
        If ucfGoodNumPadCategory.ReturnId = -1 Then
            AmirLibrary.Msg.Err("گروهی انتخاب نشده است", "خطا")
            ucfGoodNumPadCategory.Focus()
            Exit Sub
        End If

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewGoodNumPad()
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue( _
                   GridEX1.CurrentRow.Cells("RowID").Value, -1))
            .GoodNumPadCategory_ID_ = CLng(ucfGoodNumPadCategory.ReturnId)
            .txtGoodNumPadCategory_ID_N.Text = ucfGoodNumPadCategory.ReturnDesc
            .ShowDialog()
        End With
    End Sub

    Private Sub DeleteRecord()
        If SR_DatabaseLayer.Salesroom.Functions.IsAccess(7039, True) = False Then Exit Sub

        ' Deletes act on all selected rows, not only the current one.
        Dim tmpSelectedItemsCount As Integer = GridEX1.SelectedItems.Count
        If tmpSelectedItemsCount = 0 Then Exit Sub

        ' The connection and transaction are opened before confirmation; answering No exits
        ' through Finally, which commits the empty transaction without refilling, because
        ' RowDeletedCount is 0.
        Dim cn As New System.Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim RowDeletedCount As Integer = 0
        Dim HasError As Boolean = False

        cn.Open()
        Dim tr As System.Data.SqlClient.SqlTransaction = cn.BeginTransaction()
        ' Every Delete_ call runs inside this one transaction.
        Dim tmp As New SR_DatabaseLayer.Salesroom.GoodNumPad(tr, cn)

        With ProgressBarItem1
            .Visible = True
            .Maximum = tmpSelectedItemsCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim tmpGridExSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
            For Each tmpGridExSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue( _
                                                      tmpGridExSelectedItem.GetRow.Cells("RowID").Value, -1))
                ' The first failed delete stops the loop and moves the cursor to that row; Finally
                ' then rolls back, so if the third of five rows fails, the two earlier deletes are
                ' undone as well.
                If tmp.Delete_(RowID) Then
                    RowDeletedCount += 1
                Else
                    HasError = True
                    GridEX1.MoveTo(tmpGridExSelectedItem.GetRow)
                    Exit For
                End If
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' Lets the progress bar repaint between deletes.
                My.Application.DoEvents()

            Next

        Catch ex As Exception
            HasError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            ' Commits only when every delete succeeded, then reloads the grid and reports the
            ' count.
            If HasError = False Then
                tr.Commit()
                If RowDeletedCount > 0 Then
                    Fill_Grid()
                    AmirLibrary.Msg.Info("تعداد " & RowDeletedCount.ToString() & " رکورد حذف گردید ", "توجه")
                End If
            Else
                ' A rollback leaves every selected row in place.
                tr.Rollback()
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn = Nothing
            tr = Nothing
            tmp = Nothing
            ProgressBarItem1.Visible = False
        End Try

    End Sub

    Private Sub LoadSettings()
        Try
            ' Alternating colors come from application settings before the shared grid style is
            ' applied.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' If no search field is selected, SelectedItem is Nothing and ToString throws; the
            ' Catch logs it and the form still closes.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodNumPad = _
                ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

#End Region

    Private Sub SetUserAccess()
        Try
            ' Same codes that ShowNewForm, ShowEditForm and DeleteRecord check, here with False as
            ' the second argument; the View button is not gated.
            UcGridToolBar1.btnNew_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess( _
                              5039, False)

            UcGridToolBar1.btnEdit_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess( _
                             6039, False)

            UcGridToolBar1.btnDelete_Visible = SR_DatabaseLayer.Salesroom.Functions.IsAccess( _
                               7039, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetUserAccess()", Err.Description)

        End Try
    End Sub


End Class
