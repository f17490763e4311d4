' Lists the measure units recorded for one good in a Janus grid, and lets the user add, edit,
' view, delete and filter them. The good comes from the ucfGood_ID picker or from the Good_ID
' property, and setting Good_ID also looks up and shows that good's main measure unit. Every
' reload goes through Fill_Grid. It combines the chosen good, the active-state combo index and the
' WhereCondition text set by the two ucWhere search controls, then gives the toolbar a trimmed
' copy of the rows for reports and charts. Adding, editing and viewing open FrmNewGoodMeasureUnit,
' and deleting runs all selected rows inside one SQL transaction.
Imports AmirLibrary
Imports SR_DatabaseLayer
Imports SR_Common
Imports System.Data.SqlClient
Public Class FrmSelectGoodMeasureUnit


#Region "متغير های تعریف شده در سطح کلاس و پراپرتی ها"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectGoodMeasureUnit\"
    ''' <summary>
    ''' RowID of the grid row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to put the cursor back on the same record.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Rows last returned by Select_All. They are bound to the grid and copied for the report
    ''' table, so removing columns from the copy never changes the grid's data.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Honoured only when the application view mode is Maximized; in MDI-child mode the form opens
    ''' Normal whatever this holds.
    ''' </summary>
    Dim IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ''' <summary>
    ''' Filter text passed as the last argument of Select_All. It starts as "and (1=1)", which
    ''' matches every row, and is replaced by whatever either search control returns.
    ''' </summary>
    Dim WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

    Private Good_ID_ As Long = -1
    Public Property Good_ID() As Long
        Get
            Return Good_ID_
        End Get
        Set(ByVal Value As Long)
            Good_ID_ = Value

            'خواندن اطلاعات واحد اندازه گیری اصلی کالا 

            txtMain_MeasureUnit_ID_N.Text = ""

            Dim dt_Good As DataTable
            Dim Main_MeasureUnit_ID As Long = -1

            Dim objGood As New Salesroom.Good
            dt_Good = objGood.Select_By_RowID(Good_ID_)
            If dt_Good.Rows.Count > 0 Then
                Main_MeasureUnit_ID = AmirValidation.Validating.GetStringValue(dt_Good.Rows(0).Item("Main_MeasureUnit_ID"))
            End If
            ' Both tables are disposed as soon as the single value is read, and nothing from them
            ' is kept.
            dt_Good.Dispose()
            objGood = Nothing

            Dim dt_Measure As DataTable
            Dim objMeasure As New Salesroom.MeasureUnit
            dt_Measure = objMeasure.Select_By_RowID(Main_MeasureUnit_ID)
            If dt_Measure.Rows.Count > 0 Then
                txtMain_MeasureUnit_ID_N.Text = AmirValidation.Validating.GetStringValue(dt_Measure.Rows(0).Item("RowName"))
            End If
            dt_Measure.Dispose()
            objMeasure = Nothing

        End Set
    End Property

#End Region

#Region "رویداد های اصلی فرم"
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Runs on every close, so the combo choice and the default search field carry over to
            ' the next opening.
            SaveSettings()
        Catch ex As Exception
            ' Every handler in this class follows the same pattern: the description from the VB
            ' Err object is kept in LastErrorDesc_ and written to the error log with this class
            ' path, and the form keeps running.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape first hides the pop-up search panel if it is open; only a second
                    ' press closes the form.
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    ' Each shortcut key checks its toolbar button's visibility, so hiding a button
                    ' also disables its key.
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
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub


#End Region

#Region "رویداد های اشیاء فرم"
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_GoodMeasureUnit.SelectedIndexChanged
        ' Every change of the active-state filter reloads the grid, including the change
        ' LoadSettings makes while the form loads.
        Fill_Grid()
    End Sub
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
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Double-click opens the record for editing like F2, but without checking whether the Edit
        ' button is visible.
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
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' ucWhere1 stays on the form, while ucWhere2 is a pop-up that hides itself after a search;
        ' both write the same WhereCondition_.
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
            ' Adds every row index to the selection one at a time. The button is disabled while
            ' this runs and enabled again in Finally, and any error is ignored.
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
    Private Sub ucfGood_ID_selectedID_Changed() Handles ucfGood_ID.selectedID_Changed
        ' Assigns the property rather than the field, so the main-unit text box is refreshed
        ' before the grid reloads for the new good.
        Good_ID = ucfGood_ID.ReturnId
        Fill_Grid()
    End Sub

#End Region

#Region "توابع و رویه های فرم"
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode 'نحوه نمایش فرم
                Case Enums.AppFormsViewMode.Maximized
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewMode.IsMDIChild
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' The toolbar name is the form name followed by the current user's RowID, so the
                ' user with RowID 7 keeps separate toolbar state from the user with RowID 8. The
                ' report name is shared by all users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' Must run before Fill_Grid, which reads ucfGood_ID.ReturnId; it hands the picker any
            ' Good_ID the caller set before showing the form.
            Set_ucf_Properties()

            WhereCondition_ = "and (1=1)"
            Fill_Grid()

            ' The search controls and toolbar load after the first fill. LoadSettings then sets
            ' the combo index, and if that index differs, SelectedIndexChanged fires and the grid
            ' fills a second time.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodMeasureUnit
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause As String

            ' (1=1) matches every row, so the picker offers all goods.
            WhereClause = " (1=1) " & vbNewLine
            With ucfGood_ID
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause
                .ID = Good_ID_
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Public Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Start)
        Try

            ' The search button is disabled during the query so a second search cannot start.
            ' Finally enables it again and clears the status label, even after an error.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status label repaint before the database call blocks the UI
            ' thread.
            My.Application.DoEvents()

            ' The current RowID is captured before DataSource is replaced.
            Set_current_RowID()

            Dim objGoodMeasureUnit As New Salesroom.GoodMeasureUnit()
            ' The combo's SelectedIndex itself is passed as the active-state filter, so the order
            ' of its items matters.
            dt_ = objGoodMeasureUnit.Select_All(ucfGood_ID.ReturnId, cboIsActive_GoodMeasureUnit.SelectedIndex, WhereCondition_)

            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            ' Searches the new rows' RowID column for the remembered value to restore the
            ' position.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Eeend)
    End Sub
    Private Sub Set_current_RowID()
        ' Resets to -1 first, so any early exit means there is no row to restore.
        current_RowID = -1

        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        ' GetNumericValue turns the cell into a number before the Int64 conversion; a RowID cell
        ' holding 15 gives 15.
        current_RowID = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value))
    End Sub
    Private Sub SetFastReportDataTable()
        ' Works on a copy so the removed columns stay in the grid's table. Every named column must
        ' exist: Remove throws on a missing name and Item returns Nothing. The resulting exception
        ' ends Fill_Grid in its Catch, which skips the re-find.
        Dim dt_F As DataTable = dt_.Copy
        With dt_F.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Remove("Good_ID")
            .Remove("MeasureUnit_ID")
            .Item("TransformRatio").Caption = "نسبت تبدیل"
            .Item("MeasureUnit_ID_N").Caption = "نام واحد اندازه گیری فرعی/بسته بندی کالا"
            .Item("PurchasePrice").Caption = "فی خرید"
            .Item("SalePrice").Caption = "فی فروش"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("BarCode").Caption = "بارکد"
            .Item("IranCode").Caption = "ایران کد"
            .Item("GS1").Caption = "GS1"

            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            ' Id and internal columns are dropped, so reports show only the readable name columns
            ' and the captioned fields.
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
        ' The same trimmed table feeds both the report and the chart.
        UcGridToolBar1.DataTableFastReport = dt_F
        UcGridToolBar1.DataTableChart = dt_F
    End Sub

    Private Sub ShowNewForm()
        ' A ReturnId below zero means no good is chosen. A new unit needs its good, so the picker
        ' gets focus and no form opens.
        If ucfGood_ID.ReturnId < 0 Then
            Msg.Err("کالایی انتخاب نشده است", "خطا")
            ucfGood_ID.Focus()
            Exit Sub
        End If

        Dim frm As New FrmNewGoodMeasureUnit
        With frm
            .Good_ID = ucfGood_ID.ReturnId
            ' FormMode_ is not set for a new record. In Maximized mode this form becomes the owner
            ' only when IsFormOwnerActive is set; in MDI mode the child is placed inside FrmMain
            ' instead.
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode      'نحوه نمایش فرم
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.IsMDIChild
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowEditForm()
        ' Needs a current grid row with a non-negative RowIndex; otherwise nothing opens.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim frm As New FrmNewGoodMeasureUnit
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            ' Edit and View differ only in FormMode_, and both identify the record by the current
            ' row's RowID.
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value)
            Select Case My.Settings.AppFormsViewMode      'نحوه نمایش فرم
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.IsMDIChild
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim frm As New FrmNewGoodMeasureUnit
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .RowID_ = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value)
            Select Case My.Settings.AppFormsViewMode      'نحوه نمایش فرم
                Case Enums.AppFormsViewMode.Maximized
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If
                Case Enums.AppFormsViewMode.IsMDIChild
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub DeleteRecord()
        ' All selected rows are checked before any connection opens, so one row that is still in
        ' use blocks the whole delete.
        Dim ItemCount As Integer = GridEX1.SelectedItems.Count()
        If ItemCount = 0 Then Exit Sub
        If Not Validating_Delete() Then Exit Sub

        Dim cn As New System.Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim row_counter As Integer = 0
        Dim IsRollBack As Boolean = False

        '-----------------------------------------------------------
        cn.Open()
        ' One connection and one transaction are shared by every Delete_ call, so the deletes
        ' commit or roll back together.
        Dim Tran As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim objGoodMeasureUnit As New Salesroom.GoodMeasureUnit(Tran, cn)
        '-----------------------------------------------------------

        With ProgressBarItem1
            .Visible = True
            ' The bar's maximum is the number of selected rows, and it moves forward once for each
            ' successful delete.
            .Maximum = ItemCount
            .Minimum = 0
            .Value = 0
        End With

        Try

            ' Answering No leaves through Finally, which commits the still-empty transaction,
            ' shows no count and closes the connection.
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            For Each Row_Selected As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID_Selected_ As Long = AmirValidation.Validating.GetNumericValue(Row_Selected.GetRow().Cells("RowID").Value)

                ' A false result stops the loop and moves the grid to the failing row. For
                ' example, with three rows selected and the second failing, row_counter is 1, but
                ' the rollback undoes that first delete and no count message appears.
                If objGoodMeasureUnit.Delete_(RowID_Selected_) Then
                    row_counter += 1
                Else
                    IsRollBack = True
                    GridEX1.MoveTo(Row_Selected.GetRow())
                    Exit For
                End If

                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsRollBack = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' The count message and the reload appear only after a commit that deleted at least
            ' one row; a rollback shows the last error instead.
            If IsRollBack = False Then
                Tran.Commit()
                If row_counter > 0 Then
                    Msg.Info("تعداد " & row_counter.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                Tran.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' The connection, the transaction and the progress bar are cleaned up on every path,
            ' including the No answer.
            cn.Close()
            cn.Dispose()
            Tran.Dispose()
            objGoodMeasureUnit = Nothing

            ProgressBarItem1.Visible = False
        End Try

    End Sub
    Private Function Validating_Delete() As Boolean
        Dim result As Boolean = True
        ' Stops at the first selected row that fails and moves the grid to it; the message itself
        ' comes from Validating_Delete_One_Item.
        For Each Row_Selected As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems

            Dim RowID_Selected_ As Long = AmirValidation.Validating.GetNumericValue(Row_Selected.GetRow().Cells("RowID").Value)
            If Validating_Delete_One_Item(RowID_Selected_) = False Then
                result = False
                GridEX1.MoveTo(Row_Selected.GetRow())
                Exit For
            End If
        Next
        Return result
    End Function
    Private Function Validating_Delete_One_Item(ByVal RowID_Selected_ As Long) As Boolean
        Dim obj As New Salesroom.GoodMeasureUnit
        ' Each check uses a new object outside any transaction. When IsExist_In_Good returns true,
        ' the error is shown and the row is refused.
        If obj.IsExist_In_Good(RowID_Selected_) Then
            Msg.Err("بدلیل وجود سابقه در واحدهای پیش فرض اندازه گیری کالا " & vbNewLine & _
                    "امکان حذف این واحد اندازه گیری وجود ندارد", "خطا")
            Return False
        End If
        Return True
    End Function

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Restoring the saved index raises SelectedIndexChanged whenever the index changes,
            ' which refills the grid.
            cboIsActive_GoodMeasureUnit.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_GoodMeasureUnit


            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' The combo index is saved before the search field. If no search field is selected,
            ' ToString fails and the error is logged, but the combo index is already saved.
            Settings_cboIsActive.Default.cboIsActive_GoodMeasureUnit = cboIsActive_GoodMeasureUnit.SelectedIndex
            Settings_cboIsActive.Default.Save()

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodMeasureUnit = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "مقدار دهی همه متغییر ها و پراپرتی های کلاس در سازنده -  شروع از اینجا"
    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it changes the icon and the
    ''' toolbar skin, and those need the controls to exist.
    ''' </summary>
    Public Sub New()
        '---------------------------------------------------
        InitializeComponent()

        '---------------------------------------------------
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Both product values apply the toolbar skin, and only SK also swaps the form icon;
            ' any other value leaves the designer defaults.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SR
                    UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.SK
                    Me.Icon = My.Resources.MelvetiaSkin_GoodMeasureUnit1
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
