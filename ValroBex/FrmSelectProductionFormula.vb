' Lists the production formula rows of the product chosen in the ucfGood picker in a Janus GridEX,
' and lets the user add, edit, view or delete them through FrmNewProductionFormula dialogs.
' Loading sets the window state, the toolbar keys and the picker filter, then fills the grid with
' the default "and (1=1)" condition. After that, changing the product or searching from either
' ucWhere control refills the grid through Fill_Grid. Fill_Grid keeps the result in dt_ and hands
' a captioned copy to the toolbar for reports and charts. Access codes 5013, 6013 and 7013 gate
' new, edit and delete, both by hiding toolbar buttons and by a check when each action runs.
Imports System.Windows.Forms
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports System.Data
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirValidation.Validating


Public Class FrmSelectProductionFormula


#Region " Variables "

    ''' <summary>
    ''' Prefix joined to each routine name in error and trace log entries, so a logged location
    ''' reads as this class plus the routine.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmSelectProductionFormula\"
    ''' <summary>
    ''' RowID of the row that was current before the last refill, or -1 for none; Fill_Grid records
    ''' it before rebinding and searches for it afterwards.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result of Select_ProductionFormula and the grid's data source; SetFastReportDataTable
    ''' works on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Set by the caller before the form loads; Set_ucf_Properties copies it into the picker's ID.
    ''' The rest of the form treats -1 as no product chosen.
    ''' </summary>
    Public Product_Good_ID_ As Int64 = -1

#End Region


#Region " Properties "

    ''' <summary>
    ''' Used only when the app setting is Maximized, so a caller can set it False to keep the form
    ''' at normal size.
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
    ''' SQL fragment passed to Select_ProductionFormula along with the product ID. FormLoadEvents
    ''' overwrites it with "and (1=1)", so a value set before Load is replaced, and the search
    ''' controls overwrite it later.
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

#End Region


#Region " This Form Events "

    ''' <summary>
    ''' Saves the chosen search field when the form closes; a failure is logged and the close still
    ''' goes ahead.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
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
    ''' Escape first hides the floating search panel when it is open, and only a second Escape
    ''' closes the form. The Insert, F2 and F3 shortcuts act only when the matching toolbar button
    ''' is visible, so buttons hidden by SetUserAccess also disable their keys.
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

#End Region


#Region " Grid Events "

    ''' <summary>
    ''' The RowCount check keeps Home and End from moving inside an empty grid.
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
    ''' Double-click goes through the edit path, so the 6013 access check and the current-row checks
    ''' still apply.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

#End Region


#Region " UcGridToolBar Events "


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
    ''' Toggles the floating search panel; its own Search and Close handlers hide it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' The docked search control refills the grid and stays visible. ucWhere2 below hides itself
    ''' before refilling.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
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

#End Region

    ''' <summary>
    ''' Adds every row index to the selection so the delete button can act on all rows. The button
    ''' is disabled during the loop and re-enabled in Finally, even if adding a row throws, since
    ''' exceptions are swallowed here.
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

    ''' <summary>
    ''' The label is rebuilt before the grid is refilled, and both read the newly chosen product
    ''' from ucfGood.ReturnId.
    ''' </summary>
    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
        Set_FormulaDescription()
        Fill_Grid()
    End Sub

#Region " Form Subs And Functions "

   
    ''' <summary>
    ''' The order matters: the picker is set up before the first Fill_Grid because Fill_Grid reads
    ''' ucfGood.ReturnId. DefaultSearchField is assigned before ucWhere1.UserControl_Load, and
    ''' SetUserAccess runs after the toolbar has loaded.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case ForminWindowsModes.Maximized
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case ForminWindowsModes.Normal
                    Me.WindowState = FormWindowState.Normal
            End Select

            lblFormulaDescription.Text = ""

            With UcGridToolBar1
                ' The toolbar key combines the form name with the current user's RowID, so the
                ' toolbar's saved state is kept per user, while the report key is shared by all
                ' users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
            End With

            Set_ucf_Properties()

            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectProductionFormula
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

    ''' <summary>
    ''' Limits the picker to goods whose Fix_GoodType_ID is 1 and preselects Product_Good_ID_.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause As String = " (1=1) " & vbCrLf
            WhereClause &= "AND (Fix_GoodType_ID = 1) " & vbCrLf
            WhereClause &= "" & vbCrLf

            With ucfGood
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause
                .ID = Product_Good_ID_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the current RowID, reloads dt_ for the selected product and WhereCondition_,
    ''' rebinds the grid, refreshes the report copy, then looks for the remembered RowID. For
    ''' example, if RowID 42 was current before a search and is still in the result, the grid lands
    ''' on it again. Any error is logged and the grid keeps whatever was bound last.
    ''' </summary>
    Sub Fill_Grid()

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.StartRutine)
        
        Try
            ' Lets pending UI messages run before the query.
            My.Application.DoEvents()
            ' Must run before DataSource is replaced, because after rebinding CurrentRow belongs
            ' to the new data.
            Set_current_RowID()

            Dim db As New ProductionFormula

            ' With no product chosen, ReturnId is -1, and that value is passed to the query
            ' unchanged.
            dt_ = db.Select_ProductionFormula(CLng(ucfGood.ReturnId), WhereCondition_)

            GridEX1.DataSource = dt_
            SetFastReportDataTable()
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.FinishRutine)
    End Sub

    ''' <summary>
    ''' Resets to -1 first, so every early exit leaves the value as no row. A missing or non-numeric
    ''' RowID cell also gives -1, because -1 is passed as the fallback.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
    End Sub

    ''' <summary>
    ''' Works on a copy so that removing Primary_Good_ID and setting captions leaves the grid's
    ''' bound table unchanged; the same copy feeds both report and chart. A missing column makes
    ''' Item return Nothing or Remove throw, and Fill_Grid's handler then logs the error and skips
    ''' the Find step.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt_FastReport As DataTable = dt_.Copy
        With dt_FastReport.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Remove("Primary_Good_ID")
            .Item("Primary_Good_ID_C").Caption = "بارکد کالای مصرفی"
            .Item("Primary_Good_ID_N").Caption = "نام کالای مصرفی"
            .Item("ConsumeValue").Caption = "مقدار مصرفی"
            .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            .Item("RowDesc").Caption = "توضیحات"
        End With
        UcGridToolBar1.DataTableFastReport = dt_FastReport
        UcGridToolBar1.DataTableChart = dt_FastReport
    End Sub

    ''' <summary>
    ''' Requires access 5013 and a selected product. Without a product it shows an error and moves
    ''' focus to the picker. The dialog gets the product ID and a reference to this form.
    ''' </summary>
    Private Sub ShowNewForm()
        If Not Functions.IsAccess(5013, True) Then Exit Sub
        If ucfGood.ReturnId = -1 Then
            Msg.Err("محصولی جهت تعیین فرمول انتخاب نشده است", "خطا")
            ucfGood.Focus()
            Exit Sub
        End If
        Dim frm As New FrmNewProductionFormula
        With frm
            .CalledForm_ = Me
            .Good_ID = CLng(ucfGood.ReturnId)
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Requires access 6013 and a current data row, and opens the dialog in edit mode on that row's
    ''' RowID.
    ''' </summary>
    Private Sub ShowEditForm()
        If Not Functions.IsAccess(6013, True) Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewProductionFormula
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ModeEdit
            .RowID_ = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Same row checks as edit, but there is no access check, so viewing is open to anyone who can
    ''' see the grid.
    ''' </summary>
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frm As New FrmNewProductionFormula
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.ModeView
            .RowID_ = CLng(GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D))
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Opens the connection and begins the transaction before asking for confirmation, so answering
    ''' No leaves through Finally, which commits the empty transaction and closes the connection.
    ''' Every delete shares one transaction. The first delete that returns False stops the loop,
    ''' moves the grid to that row and rolls back the earlier deletes too. For example, with 5 rows
    ''' selected and the third failing, RowCount reaches 2, but nothing is removed and no count is
    ''' shown.
    ''' </summary>
    Private Sub DeleteRecord()

        If Not Functions.IsAccess(7013, True) Then Exit Sub

        Dim SelectedItemCount As Integer = GridEX1.SelectedItems.Count
        If SelectedItemCount = 0 Then Exit Sub


        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim RowCount As Integer = 0
        Dim IsRollBack As Boolean = False

        cn.Open()

        Dim dbTransaction As SqlClient.SqlTransaction = cn.BeginTransaction

        Dim db As New ProductionFormula(dbTransaction, cn)
        With ProgressBarItem1
            .Visible = True
            ' The progress bar counts one step for each selected row that is deleted successfully.
            .Maximum = SelectedItemCount
            .Minimum = 0
            .Value = 0
        End With

        Try
            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                Dim RowID As Int64 = CLng(GetNumericValue(item.GetRow.Cells("RowID").Value, -1D))
                If db.Delete_(RowID) Then
                    RowCount += 1
                Else
                    IsRollBack = True
                    GridEX1.MoveTo(item.GetRow)
                    Exit For
                End If

                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                ' Lets the progress bar repaint between deletes.
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsRollBack = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            ' An exception inside the loop sets IsRollBack, so the deletes done before it
            ' are rolled back.
            If Not IsRollBack Then

                dbTransaction.Commit()

                ' The grid is refilled and the count shown only when at least one row was deleted;
                ' a commit with zero deletes stays silent.
                If RowCount > 0 Then
                    Fill_Grid()
                    Msg.Info("تعداد " & RowCount.ToString & " رکورد حذف گردید ", "توجه")
                End If
            Else
                dbTransaction.Rollback()
                ' On rollback the last logged error is shown, which is the one set by the
                ' exception handler or left over from earlier when Delete_ only returned False.
                ClsGeneral.MsgLastError()
            End If
            cn.Close()
            cn = Nothing
            dbTransaction = Nothing
            db = Nothing

            ProgressBarItem1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the label from two lookups: the good row gives the unit ID and product name, and the
    ''' unit row gives the unit name. If the good is not found, the unit ID stays -1 and both names
    ''' are empty, yet the label is still built. Any exception is swallowed and leaves the label
    ''' empty, since it was cleared first.
    ''' </summary>
    Private Sub Set_FormulaDescription()
        lblFormulaDescription.Text = ""

        Try
            If ucfGood.ReturnId = -1 Then
                lblFormulaDescription.Text = ""
                Exit Sub
            End If

            Dim g As New Good
            Dim dt_g As DataTable = g.Select_By_RowID(CLng(ucfGood.ReturnId))
            Dim MeasureUnit_ID As Int64 = -1
            Dim GoodName As String = ""
            If dt_g.Rows.Count > 0 Then
                MeasureUnit_ID = CLng(GetNumericValue(dt_g.Rows(0).Item("Main_MeasureUnit_ID"), -1D))
                GoodName = GetStringValue(dt_g.Rows(0).Item("RowName"), "")
            End If
            dt_g.Dispose()
            g = Nothing

            Dim MeasureUnitName As String = ""
            Dim mu As New MeasureUnit
            Dim dt_mu As DataTable = mu.Select_By_RowID(MeasureUnit_ID)
            If dt_mu.Rows.Count > 0 Then MeasureUnitName = GetStringValue(dt_mu.Rows(0).Item("RowName"), "")
            dt_mu.Dispose()
            mu = Nothing

            Dim lblText As String = ""

            ' Inserts the unit name and the product name into fixed wording, to head the list of
            ' components for one unit of the product.
            lblText &= "اجزاء تشکیل دهنده 1 " & MeasureUnitName & " از محصول " & GoodName & " : "
            lblFormulaDescription.Text = lblText

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Applies the alternating-row settings, then the shared grid style, which comes last so it can
    ''' adjust them.
    ''' </summary>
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

    ''' <summary>
    ''' When no search field is selected, SelectedItem is Nothing and ToString throws. The error is
    ''' logged and the setting is not saved.
    ''' </summary>
    Private Sub SaveSettings()
        Try

            Settings_ucWhere1DefaultSearchField.Default.FrmSelectProductionFormula = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Passes False to IsAccess, unlike the True used in the action checks. The view button is not
    ''' changed here, so it always stays visible.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(5013, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6013, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7013, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region " Class Constructor "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' load correct icon and customise form use according product name
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Both listed products apply the toolbar skin, and Melvetia also sets its icon. Any other
    ''' product keeps the designer's defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.WorkShopSalesRoom
                    Me.UcGridToolBar1.Set_ActiveSkin()

                Case SR_Common.Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    Me.UcGridToolBar1.Set_ActiveSkin()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
