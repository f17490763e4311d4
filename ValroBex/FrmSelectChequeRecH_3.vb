Imports SR_Common

''' <summary>
''' Lists received cheques returned from the coffer or the bank (status Returned) between the two
''' dates. The lower grid shows the detail rows of the cheque selected in the upper grid.
''' </summary>
Public Class FrmSelectChequeRecH_3
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectChequeRecH_3\"
    '---------------------------------------------------
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    Private IsShowMaximized_ As Boolean = True
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
    Private WhereCondition_ As String

    Private current_RowID As Long = -1
    Private dt_ As New DataTable

    ''' <summary>
    ''' SaveSettings runs on close so that the chosen default search field is kept for the next time
    ''' this form opens. Any failure is logged and the close goes ahead.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape first hides the floating search panel if it is open, and closes the form only when
    ''' the panel is already hidden. Insert, F2 and F3 act only while the matching toolbar button is
    ''' visible, so hiding a button also turns off its key.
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

    '---------------------------------- Main Grid Events
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
        ' Each move of the current cell in the upper grid reloads the lower grid with that
        ' cheque's detail rows. This includes moves caused by Fill_Grid when it rebinds the grid
        ' and searches for the saved row.
        Fill_Grid_2()
    End Sub
    ''' <summary>
    ''' Home and End jump only when the grid has rows, so MoveFirst and MoveLast are never called on
    ''' an empty grid.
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
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' A double-click opens the same read-only view as F3 or the View button.
        UcGridToolBar1_View_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
    End Sub

    '---------------------------------- UcGridToolBar1 Events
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
        ' The toolbar Search button shows or hides the floating search panel. Running a search
        ' from that panel hides it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    '---------------------------------- ucWhere1 Events
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The clause from the fixed search bar replaces the previous filter instead of adding to
        ' it.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    '---------------------------------- ucWhere2 Events
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub

    '---------------------------------- btnSelectAll Events
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button stays disabled while each row index is added to the selection, so a
            ' second click cannot start another pass. Finally turns it back on even if adding
            ' fails.
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
            'nothing
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    '---------------------------------- btnPrint Events
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

    End Sub

    '---------------------------------- Private Functions
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()
            ' In the MDI-child mode the designed window state is kept. In the tab-page mode the
            ' form is maximized only when IsShowMaximized is True. The normal mode forces a normal
            ' window.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.ShowFormAsMDIChild

                Case Enums.AppFormsViewModes.ShowFormOnTabPage
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Enums.AppFormsViewModes.ShowFormNormal
                    Me.WindowState = FormWindowState.Normal
            End Select

            Set_ucf_Properties()
            With UcGridToolBar1
                ' The toolbar name joins the form name with the current user's RowID, so each user
                ' gets a different name. UniqNameReport uses the form name alone and is the same
                ' for every user.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With
            ' "1=1" holds for every row, so the first load is limited only by the two dates and
            ' the Returned status.
            WhereCondition_ = "and (1=1)"
            ' Both date boxes start on the same current date, so the first load lists cheques for
            ' that single day until the user widens the range.
            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate
            Fill_Grid()
            ' The saved default search field is assigned before UserControl_Load, so the search
            ' bar starts on the field that SaveSettings stored.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_3
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            ' LoadSettings runs after Fill_Grid, so the alternating colours and the grid style are
            ' applied to grids that are already bound.
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()

    End Sub

    '---------------------------------- Fill_Grid
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            ' The search button is disabled so a second search cannot start while this one runs.
            ' Finally re-enables it and clears the status text whether or not the query fails.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            ' DoEvents lets the status label repaint before the database call blocks the UI
            ' thread.
            My.Application.DoEvents()
            ' This must run before DataSource is replaced, because after the rebind the current
            ' row belongs to the new data.
            Set_current_RowID()
            Dim ws As New SR_DatabaseLayer.Salesroom.ChequeRecH
            ' The query receives the from-date, the to-date, the fixed Returned status and the
            ' current filter text, in that order.
            dt_ = ws.Select_All(UcFarsiDate1.Value, _
                               UcFarsiDate2.Value, _
                               Enums.Fix_ChequeRecStatus.Returned, _
                               WhereCondition_)

            GridEX1.DataSource = dt_
            ' If a column named in SetFastReportDataTable is missing, the exception goes to the
            ' Catch below and the Find that restores the previous row is skipped.
            SetFastReportDataTable()

            ' Searches the RowID column for the value saved by Set_current_RowID. For example, if
            ' RowID 42 was current and is still in the new result, it becomes current again. When
            ' the saved value is -1, the search is for -1.
            GridEX1.Find(GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.ExitSub)
    End Sub
    Private Sub Set_current_RowID()
        current_RowID = -1

        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If
        ' Each early exit leaves current_RowID at -1, so Fill_Grid then searches for -1.
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        ' An empty or non-numeric RowID cell also gives the -1 fallback.
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
    End Sub
    Private Sub SetFastReportDataTable()
        ' The work is done on a copy, so removing columns for reports never touches dt_, which is
        ' still bound to GridEX1.
        Dim dtC As DataTable = dt_.Copy
        With dtC.Columns
            ' Internal and ID columns are dropped, and the remaining ones get captions for the
            ' report and the chart. Every name must exist in the query result: Remove throws on a
            ' missing column, and Item returns Nothing, so setting Caption throws too.
            .Remove("RowID")
            .Remove("Person_ID")
            .Remove("Fix_RecordStatusType_ID")
            .Remove("Fix_ChequeRecStatus_ID")

            .Item("FDate1").Caption = "تاریخ دریافت"
            .Item("FDate2").Caption = "سررسید"
            .Item("MDate1").Caption = "تاریخ دریافت میلادی"
            .Item("MDate2").Caption = "سررسید میلادی"
            .Item("ChequePrice").Caption = "مبلغ چک"
            .Item("Regard").Caption = "بابت"
            .Item("BankName").Caption = "نام بانک"
            .Item("BranchName").Caption = "نام شعبه"
            .Item("AccountNumber").Caption = "شماره حساب"
            .Item("PageSerial").Caption = "شماره چک"
            .Item("Person_ID_C").Caption = "کد پرداخت کننده چک"
            .Item("Person_ID_N").Caption = "نام پرداخت کننده چک"
            .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
            .Item("Fix_ChequeRecStatus_ID_N").Caption = "وضعیت چک"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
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

            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        ' The same trimmed table feeds both the quick report and the chart.
        UcGridToolBar1.DataTableFastReport = dtC
        UcGridToolBar1.DataTableChart = dtC
    End Sub
    Public Sub Fill_Grid_2()
        ' The value stays -1 when there is no current data row. In that case the detail query
        ' still runs, with -1, rather than being skipped.
        Dim ChequeRecH_ID_ As Long = -1
        If Not IsNothing(GridEX1.CurrentRow) Then
            If GridEX1.CurrentRow.RowIndex >= 0 Then
                ChequeRecH_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
            End If
        End If
        Dim dt_2 As DataTable

        Dim ws2 As New SR_DatabaseLayer.Salesroom.ChequeRecD
        dt_2 = ws2.Select_All(ChequeRecH_ID_, "")
        GridEX2.DataSource = dt_2
        ws2 = Nothing
    End Sub

    '---------------------------------- ShowForm's
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()
    End Sub
    Private Sub ShowViewForm()
        ' The three guards stop a view form from opening when the grid is empty, has no current
        ' row, or the current row has a negative index.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim ChequeRecH_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
        ' Opens a modeless form in view mode for the selected cheque header, and CalledForm_
        ' points it back at this form.
        Dim Frm As New FrmNewChequeRecH
        With Frm
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.FormModeView
            .RowID_ = ChequeRecH_ID_
            ' In the tab-page mode this form becomes the owner only when IsFormOwnerActive is set.
            ' The normal mode puts the form under FrmMain as its MDI parent. The MDI-child mode
            ' sets neither.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewModes.ShowFormOnTabPage
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = Me
                    End If

                Case Enums.AppFormsViewModes.ShowFormNormal
                    .MdiParent = FrmMain

            End Select
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub DeleteRecord()

    End Sub

    Private Sub Fill_Combo()


    End Sub
    '---------------------------------- LoadSettings & SaveSettings
    Private Sub LoadSettings()
        Try
            ' Both grids take the same alternating-colour settings and then the shared grid style.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            GridEX2.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX2.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)
            ClsGeneral.SetDatagridviewStyle(GridEX2)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub
    Private Sub SaveSettings()
        Try
            '--   user
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeRecH_3 = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()

        ' LoadProductSettings must follow InitializeComponent because it uses UcGridToolBar1,
        ' which exists only after that call.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only the first two product values listed apply the toolbar's active skin. The other
            ' listed values, and any unlisted value, leave the toolbar unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.BazargamiPLUS
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.BargPLUS
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.BazrasPLUS

                Case Enums.ProductName.HesabyarPLUS

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
