' A Windows Forms report screen that lists paid cheques between two Persian-calendar dates,
' narrowed to one bank account and to a free-form filter condition. On load it configures the
' account picker and the toolbar, sets an always-false filter, restores saved dates and then fills
' the grid. Fill_Grid queries Reports.ChequePay and binds the result to GridEX1. It hands a
' relabelled copy of that result to the toolbar for printed reports and charts, then reselects the
' row that was current before by its RowID. Both filter controls replace WhereCondition_ and
' refill the grid, and the view action opens a read-only cheque form. The chosen dates are saved
' on close and restored on load when the user setting allows it.
Imports AmirLibrary.AmirValidation
Imports AmirLibrary
Imports SR_Common
Imports SR_Common.Enums
Public Class FrmReportCheckPay

    ''' <summary>
    ''' Prefix for every error and trace log location written by this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportCheckPay\"

    ''' <summary>
    ''' Saves the date range on close; errors are only logged, so closing can never fail here.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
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
    ''' <summary>
    ''' Escape first hides the open search panel, and only a second Escape closes the form. Insert,
    ''' F2 and F3 act only while the matching toolbar button is visible, so hiding a button also
    ''' disables its shortcut.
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
                Case Else

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Home and End jump to the first or last row, but only when the grid has rows.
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
    ''' Double-clicking a row does the same as F3 or the toolbar View button.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_View_Click()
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

    ''' <summary>
    ''' Toggles the pop-up search panel rather than running a search.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

    ''' <summary>
    ''' The inline filter replaces the whole condition; it is not combined with the previous one.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    ''' <summary>
    ''' The pop-up filter hides itself before the refill, so the grid is visible while it loads.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        Me.ucWhere2.Visible = False
    End Sub

    Private Sub ucfBankAccount_selectedID_Changed() Handles ucfBankAccount.selectedID_Changed

    End Sub
#Region "Form SubProcedures"

    ''' <summary>
    ''' Order matters here: the account picker's filter is set before any query, and WhereCondition_
    ''' is set before the first Fill_Grid. The dates default to today and are then overwritten by
    ''' the saved ones, if they are valid.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized_ is true, mode 1 forces normal size, and
            ' any other value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Case 1
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select

            Fill_Combo()
            Set_ucf_Properties()
            With UcGridToolBar1
                ' UniqName includes the current user's RowID, so each user gets a distinct name
                ' for this form, while UniqNameReport is the form name alone and is shared by all
                ' users.
                .UniqName = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
                .OwenerForm = Me
            End With

            ' A condition that is false for every row, so nothing matches until the user runs a
            ' search.
            WhereCondition_ = "and (1=0)"
            UcFarsiDate1.Value = FarsiDate.strFarsiDate
            UcFarsiDate2.Value = FarsiDate.strFarsiDate

            LoadSettings_FDateSave()

            Fill_Grid()

            Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True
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
            ' Limits the bank-account picker to accounts that appear on at least one paid cheque,
            ' by going from ChequePayH to its cheque-book page and then to the book's account.
            ' GROUP BY lists each account once.
            Dim Where As String = " RowID IN(SELECT CB.BankAccount_ID FROM ChequePayH A " & vbCrLf
            Where &= "INNER JOIN ChequeBookPage CBP ON A.ChequeBookPage_ID = CBP.RowID " & vbCrLf
            Where &= "INNER JOIN ChequeBook CB ON CBP.ChequeBook_ID = CB.RowID  " & vbCrLf
            Where &= "GROUP BY CB.BankAccount_ID)" & vbCrLf

            ucfBankAccount.ConnectionString = PublicVariables.CnString
            ucfBankAccount.WhereClause = Where
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Private current_RowID As Int64 = -1     ' By this Field ,will control current row after grid Refresh
    Private dt_ As New DataTable
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

    ''' <summary>
    ''' Disables the panel and shows the status text, and DoEvents lets the label repaint before the
    ''' blocking query runs.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Captures the current RowID before rebinding, because a new DataSource loses the
            ' current row.
            Set_current_RowID()

            Dim RptDB As New SR_DatabaseLayer.Salesroom.Reports
            dt_ = RptDB.ChequePay(UcFarsiDate1.Value, UcFarsiDate2.Value, CLng(ucfBankAccount.ReturnId), WhereCondition_)

            Me.GridEX1.DataSource = dt_
            Me.SetFastReportDataTable()

            ' Reselects the previously current record by RowID; when current_RowID is -1 or the
            ' record is gone, nothing matches and the grid keeps its default position.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.current_RowID, -1, 1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            ' Runs even when the query or the binding fails, so the panel is never left disabled.
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            ucWhere1.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.[End])
    End Sub

    ''' <summary>
    ''' Resets the value to -1 first, so each early exit means that no row is remembered.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        ' A negative index means the current row is not a data row, so there is no RowID to read.
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        ' A missing or non-numeric cell value falls back to -1.
        current_RowID = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1D)
    End Sub

    ''' <summary>
    ''' Works on a copy, so removing RowID and changing captions do not touch the columns bound to
    ''' GridEX1. There is no Try here: a column name that ChequePay does not return makes a caption
    ''' assignment throw, and that exception ends in Fill_Grid's handler, which then skips the row
    ''' reselection.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        Dim dt As DataTable = Me.dt_.Copy
        'دریافت کپی جدول اصلی گزارشات

        ' ---------------------------------------------
        'الف- طراحی جدول مربوط به گزارشات
        Dim dtc As DataColumnCollection = dt.Columns
        ' RowID is an internal key and is left out of printed reports and charts.
        dtc.Remove("RowID")

        dtc("FDate1").Caption = "تاریخ پرداخت"
        dtc("FDate2").Caption = "سررسید"
        dtc("ChequePrice").Caption = "مبلغ چک"
        dtc("PageSerial").Caption = "شماره چک"

        dtc("BankAccount_ID_C").Caption = "شماره حساب"
        dtc("BankAccount_ID_N").Caption = "نام حساب"
        dtc("Person_ID_C").Caption = "کد گیرنده"
        dtc("Person_ID_N").Caption = "نام گیرنده"
        dtc("Fix_ChequePayStatus_ID_N").Caption = "وضعیت"
        dtc("Regard").Caption = "بابت"
        dtc("RowDesc").Caption = "توضیحات"


        dtc = Nothing

        ' The same relabelled copy feeds both the report and the chart, so both show the same
        ' Persian headers.
        Me.UcGridToolBar1.DataTableFastReport = dt                                      ' انتصاب جدول پایه به کنترول گزارشات
        Me.UcGridToolBar1.DataTableFastReportParams = Me.ReportParameters()

        Me.UcGridToolBar1.DataTableChart = dt                                      ' انتصاب جدول پایه به کنترول نمودارها

        ' ---------------------------------------------


    End Sub
    ''' <summary>
    ''' Builds a one-row table of report header values: the date range plus the selected account's
    ''' code and description, each column captioned in Persian.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("FDate_1") : .Columns.Add("FDate_2")
            .Columns.Add("AccountCode") : .Columns.Add("AccountName")

            .Columns("FDate_1").Caption = "از تاریخ"
            .Columns("FDate_2").Caption = "تا تاریخ"
            .Columns("AccountCode").Caption = "شماره حساب"
            .Columns("AccountName").Caption = "نام حساب"


            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value, ucfBankAccount.ReturnCode, ucfBankAccount.ReturnDesc)
        End With
        Return dt
    End Function

    ' --------------------------------------------------------------
    Private Sub ShowNewForm()
    End Sub
    Private Sub ShowEditForm()

    End Sub
    ''' <summary>
    ''' Reads the RowID of the current data row (-1 if it is unreadable) and opens the cheque form
    ''' in View mode without blocking this form. CalledForm_ gives that form a reference back to
    ''' this one.
    ''' </summary>
    Private Sub ShowViewForm()


        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim RowID As Int64 = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1D)


        Dim frm As New FrmNewChequePayH
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .RowID_ = RowID
            ' Makes this form the owner only when the app-wide setting asks for it.
            If My.Settings.IsFormOwnerActive Then .Owner = Me
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub DeleteRecord()

    End Sub

    Private Sub Fill_Combo()

    End Sub

    Private Sub LoadSettings()
        Try
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(Me.GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when the user has chosen to keep search dates. Each saved date is applied only
    ''' when Test_Date returns an empty string for it; otherwise today's date from FormLoadEvents
    ''' stays.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportCheckPay_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportCheckPay_1
                End If
                If FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportCheckPay_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportCheckPay_2
                End If
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Writes both dates and persists them with Save(), but only when the user keeps search dates;
    ''' otherwise earlier saved values remain as they were.
    ''' </summary>
    Private Sub SaveSettings()
        Try

            If PublicVariables.AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportCheckPay_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportCheckPay_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If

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
    ''' <summary>
    ''' Read only inside FormLoadEvents under view mode 0, so it must be set before the form loads
    ''' to have any effect.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return Me.IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            Me.IsShowMaximized_ = value
        End Set
    End Property
    Private IsShowMaximized_ As Boolean = True
#End Region
    ''' <summary>
    ''' FormLoadEvents overwrites this with the always-false condition, so a value set before
    ''' loading does not reach the first fill.
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
    Private WhereCondition_ As String
    '------------------------------------------------------------------

    ' ----------------------------------------------------------------
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Called after InitializeComponent because it uses UcGridToolBar1, which must already
        ' exist.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the toolbar's active skin; any other product keeps the
            ' default look.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Sales_Room_For_Accounting
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Sales_Room_For_Management
                    UcGridToolBar1.Set_ActiveSkin()
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
