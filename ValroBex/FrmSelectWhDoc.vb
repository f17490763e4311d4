' Shows a filterable grid of warehouse document headers for one invoice type and a date range, and
' starts printing, settlement, edit, view and delete actions on the selected rows. On load,
' FormLoadEvents fills the type combo, runs the first Fill_Grid and only then lets combo changes
' refill the grid and reset toolbar access. Fill_Grid is the one path that reloads dt_; it also
' rebuilds the report and chart table and puts the cursor back on the row that was current. Each
' row action reads RowID from the current grid row, and the edit, settlement and delete paths run
' access checks before opening another form or changing data. DeleteRecord runs all selected
' deletions in one SQL transaction, so a failure on any row rolls back the whole batch.
#Region " Comments "
Option Explicit On

Imports Janus.Windows.GridEX
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom.Functions
Imports System.Data.SqlClient

Imports SR_Common
Imports ValroBex.General
Imports DevComponents.DotNetBar
Imports AmirLibrary.AmirValidation

Imports AmirLibrary
Imports AmirLibrary.FormatNumeric

#End Region

Public Class FrmSelectWhDoc
#Region " Variables Define "
    ''' <summary>
    ''' Prefix for the location text that every ErrorLog and TraceLog call in this class writes.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectWhDoc\"
    ''' <summary>
    ''' RowID of the row that was current before the last reload, or -1 when there was none;
    ''' Fill_Grid uses it to find that row again after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Last result of WhDocH.Select_All and the grid's DataSource; SetFastReportDataTable works on
    ''' a copy, so its column removals never touch this table.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Set by the caller before the form loads; when it is above -1, Fill_Combo selects this type
    ''' and disables the combo, which limits the form to one invoice type.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Int32 = -1
    ''' <summary>
    ''' Stays False until the first Fill_Grid in FormLoadEvents has finished, so the
    ''' SelectedIndexChanged events raised while Fill_Combo binds and presets the combo do not
    ''' reload the grid or reset access early.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False

#End Region

#Region " Properties Define "
    ''' <summary>
    ''' Applies only when My.Settings.AppFormsViewMode is 0; FormLoadEvents then maximises the form
    ''' if this is True, and view mode 1 always forces the normal window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the extra SQL filter passed to Select_All; FormLoadEvents overwrites it with "and
    ''' (1=1)" and both search panels replace it whole, so a value set before load does not survive
    ''' it.
    ''' </summary>
    Private WhereCondition_ As String
    ''' <summary>
    ''' شرط سرچ فرم را مشخص مي کند بر اين اساس گزارش فاکتور درلیست انتخاب فاکتور ها نشان داده می شود
    ''' </summary>
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#End Region
#Region " Form Events "

    ''' <summary>
    ''' Saves the search field chosen in ucWhere1 when the form closes; errors are only logged, so
    ''' closing always goes ahead.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape first hides the ucWhere2 panel if it is open, and closes the form only when the panel
    ''' is already hidden. Insert, F2 and F3 fire only when the matching toolbar button is visible,
    ''' so keyboard access follows what SetUserAccess and the toolbar allow.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                    Exit Sub
                Case Keys.Insert
                    If Me.UcGridToolBar1.btnNew_Visible = True Then Me.UcGridToolBar1_Add_Click()

                Case Keys.F2
                    If Me.UcGridToolBar1.btnEdit_Visible = True Then Me.UcGridToolBar1_Edit_Click()

                Case Keys.F3
                    If Me.UcGridToolBar1.btnView_Visible = True Then Me.UcGridToolBar1_View_Click()
            End Select
        Catch ex As Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub


#End Region


#Region " GridEX Events "

    ''' <summary>
    ''' Home and End jump to the first or last grid row; the RowCount check prevents a move on an
    ''' empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()

            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    ''' <summary>
    ''' A double-click takes the same path as the Edit button, so it goes through every guard and
    ''' access check in ShowEditForm.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        Me.UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub


#End Region


#Region "Grid Events"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        Call ShowNewForm()

    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        Call DeleteRecord()


    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        ShowEditForm()

    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        Call ShowViewForm()
    End Sub

    ''' <summary>
    ''' Only shows or hides the ucWhere2 panel; the search itself runs when that panel raises
    ''' Search_Click.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub

#End Region

#Region "ucWhereBuilder Events"
    ''' <summary>
    ''' The clause from the builder replaces the whole current filter rather than adding to it, and
    ''' the grid reloads at once with the current dates and type.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
#End Region

#Region "ucWhereBuilder2 Events"
    ''' <summary>
    ''' Same as the ucWhere1 handler, except that the panel is hidden before the reload.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region " Combos Events "

    ''' <summary>
    ''' Toolbar access is reset before the reload, because the edit and delete rights depend on the
    ''' newly selected invoice type.
    ''' </summary>
    Private Sub cboFix_WhDocType2_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedIndexChanged
        If Is_Fill_Grid_On_ComboBox_Selection_Change = False Then Exit Sub
        Call SetUserAccess()
        Call Fill_Grid()

    End Sub
#End Region


#Region " Toolbar Events "

    ''' <summary>
    ''' Adds every row index to the selection; the button stays disabled while the loop runs, and
    ''' any error is ignored because the Finally block always turns the button back on.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Me.btnSelectAll.Enabled = False
            For i As Integer = 0 To Me.GridEX1.RowCount - 1
                Me.GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            Me.btnSelectAll.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Prints the current document with the user's default report. The three guards cover an empty
    ''' grid, no current row and a non-data row such as a group header. A RowID cell that cannot be
    ''' read as a number reaches Print_WhDoc as -1.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        General.Fix_Reports.Print_WhDoc(WhDocH_RowID, PublicVariables.AppUserSettings_.DefaultFix_Reports_ID, "")
    End Sub

    ''' <summary>
    ''' Same guards as btnPrint_Click, but always uses the fixed A4 report instead of the user
    ''' default.
    ''' </summary>
    Private Sub btnPrint_A4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint_A4.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        General.Fix_Reports.Print_WhDoc(WhDocH_RowID, General.Fix_Reports.FixedReports.چاپ_فاکتور_سايز_A4, "")
    End Sub

    ''' <summary>
    ''' Same guards as btnPrint_Click, but always uses the fixed A5 report.
    ''' </summary>
    Private Sub btnPrint_A5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint_A5.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        General.Fix_Reports.Print_WhDoc(WhDocH_RowID, General.Fix_Reports.FixedReports.چاپ_فاکتور_سايز_A5, "")
    End Sub

    ''' <summary>
    ''' Same guards as btnPrint_Click, but always uses the fixed 8 cm receipt report.
    ''' </summary>
    Private Sub btnPrint_8cm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint_8cm.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        General.Fix_Reports.Print_WhDoc(WhDocH_RowID, General.Fix_Reports.FixedReports.چاپ_فاکتور_فيش_پرينت_8_سانتيمتري, "")
    End Sub

    ''' <summary>
    ''' Same guards as btnPrint_Click, but always uses the fixed 6 cm receipt report.
    ''' </summary>
    Private Sub btnPrint_6cm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint_6cm.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

        General.Fix_Reports.Print_WhDoc(WhDocH_RowID, General.Fix_Reports.FixedReports.چاپ_فاکتور_فيش_پرينت_6_سانتيمتري, "")
    End Sub

    ''' <summary>
    ''' Opens FrmEditWhDocH_1 as a modal dialog for the current document after the row guards and
    ''' two record-level checks: editing records of other users, and editing fixed records. Either
    ''' check failing ends the handler.
    ''' </summary>
    Private Sub btnInvoiceSettle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvoiceSettle.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If


        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        ' Both checks receive the table name "WhDocH" and the RowID and must pass before the
        ' dialog opens; btnInvoiceChecks_Click, btnWhDocHBankAccount_Click and ShowEditForm repeat
        ' the same pair.
        If Not IsAccess_EditOtherUsersRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        If Not IsAccess_EditFixedRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        ' CalledForm_ gives the dialog a reference back to this form; ShowDialog blocks here until
        ' the dialog closes.
        Dim Frm As FrmEditWhDocH_1
        Frm = New FrmEditWhDocH_1
        With Frm
            .CalledForm_ = Me
            .RowID_ = WhDocH_RowID
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Same guards and record checks as btnInvoiceSettle_Click, but opens FrmEditWhDocH_2.
    ''' </summary>
    Private Sub btnInvoiceChecks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvoiceChecks.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        If Not IsAccess_EditOtherUsersRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        If Not IsAccess_EditFixedRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        Dim Frm As FrmEditWhDocH_2
        Frm = New FrmEditWhDocH_2
        With Frm
            .CalledForm_ = Me
            .RowID_ = WhDocH_RowID
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Same guards and record checks as the other settlement buttons, plus a type check: the dialog
    ''' opens only for the four invoice types listed in the Select Case.
    ''' </summary>
    Private Sub btnWhDocHBankAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWhDocHBankAccount.Click
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        If Not IsAccess_EditOtherUsersRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        If Not IsAccess_EditFixedRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If

        ' The type is read from the stored header, not from the combo. If no row is found, the
        ' variable keeps its default Nothing value, and the dialog opens only if that value
        ' matches one of the listed types.
        Dim Dt As DataTable
        Dim Fix_WhDocType2_ As Enums.Fix_WhDocType2 = Nothing
        Dim oWhDocH As New SalesRoom.WhDocH
        Dt = oWhDocH.Select_By_RowID(WhDocH_RowID)
        If Dt.Rows.Count > 0 Then
            Fix_WhDocType2_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)), Enums.Fix_WhDocType2)
        End If
        oWhDocH = Nothing
        Select Case Fix_WhDocType2_
            Case Enums.Fix_WhDocType2.فاکتور_خريد, Enums.Fix_WhDocType2.فاکتور_فروش, _
                 Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي, _
                 Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
            Case Else
                ' The message quotes the combo's text, which can differ from the type of the
                ' document actually selected.
                Msg.Err("امکان تسویه " & Me.cboFix_WhDocType2_ID.Text & "  با دستگاه کارتخوان وجود ندارد", "خطا")

                Exit Sub
        End Select
        Dim Frm As FrmEditWhDocH_3
        Frm = New FrmEditWhDocH_3
        With Frm
            .CalledForm_ = Me
            .RowID_ = WhDocH_RowID
            .ShowDialog()
        End With
    End Sub
#End Region

#Region " Methods "


    ''' <summary>
    ''' Fill_Combo must run before Fill_Grid, because Select_All takes its type from the combo's
    ''' SelectedValue. The combo-change flag is raised only after the first load, and SetUserAccess
    ''' runs last because combo events were ignored until then.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Call Fill_Combo()
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ = True Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select


            With Me.UcGridToolBar1
                ' Adding the user's RowID makes the toolbar's stored grid layout separate for each
                ' user, while report definitions are keyed on the form name alone.
                .UniqName = Me.Name + CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With





            ' Neutral filter that adds no restriction, so the first load depends only on the dates
            ' and the invoice type.
            WhereCondition_ = "and (1=1)"


            ' Both ends of the date range start on today's Farsi date, so the first load shows
            ' only today's documents.
            Me.UcFarsiDate1.Value = FarsiDate.strFarsiDate
            Me.UcFarsiDate2.Value = FarsiDate.strFarsiDate

            Call Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            Me.ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDoc

            Me.ucWhere1.UserControl_Load()
            Me.ucWhere2.UserControl_Load()
            Me.UcGridToolBar1.UserControl_Load()

            Call LoadSettings()
            Call SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Disables ucWhere1's search button during the query and DoEvents lets the status label paint.
    ''' The current RowID is captured before the grid is rebound, the report table is rebuilt from
    ''' the new dt_, and Find moves back to the captured row. Errors are logged and the grid keeps
    ''' its earlier data; the Finally block always clears the status and turns search back on.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.StartRutine)
        Try

            Me.ucWhere1.btnSearch_Enabled = False
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."

            My.Application.DoEvents()

            Call Set_current_RowID()

            Dim WhDocH As New SalesRoom.WhDocH
            ' The combo's SelectedValue is cast straight to the enum, so the combo must already be
            ' bound to the RowID values of Fix_WhDocType2.
            dt_ = WhDocH.Select_All(Me.UcFarsiDate1.Value, Me.UcFarsiDate2.Value, _
                                        CType(Me.cboFix_WhDocType2_ID.SelectedValue, Enums.Fix_WhDocType2), _
                                        WhereCondition_)
            Me.GridEX1.DataSource = dt_


            Call SetFastReportDataTable()
            ' Restores the cursor after a refresh or delete; when current_RowID is -1 or the row
            ' is gone, no row with that RowID is matched.
            Me.GridEX1.Find(Me.GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, Me.current_RowID, -1, Janus.Data.SearchMode.Default)


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally

            Me.lblProgressStatus.Text = ""
            Me.ucWhere1.btnSearch_Enabled = True
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.EndOfRutine)
    End Sub


    ''' <summary>
    ''' Always resets current_RowID to -1 first, so an empty grid, no current row or a non-data row
    ''' leaves -1 for Fill_Grid's Find.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1L
        If Me.GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
    End Sub

    ''' <summary>
    ''' Builds the table that the toolbar's fast report and chart use. It drops key and internal
    ''' columns, gives the rest user-facing captions and hands the same copy to both.
    ''' DataColumnCollection.Remove throws when a column is missing, and a missing column in the
    ''' caption lines throws on Nothing, so Select_All must return every column named here.
    ''' Fill_Grid catches and logs such an error.
    ''' </summary>
    Private Sub SetFastReportDataTable()

        ' Copy keeps the grid's bound dt_ unchanged while columns are removed here.
        Dim Dt As DataTable = dt_.Copy
        Dim Dc As DataColumnCollection = Dt.Columns

        Dc.Remove("RowID")
        Dc.Remove("FinancialYear_ID")
        Dc.Remove("Fix_RecordStatusType_ID")
        Dc.Remove("Fix_WhDocType1_ID")
        Dc.Remove("Fix_WhDocType2_ID")
        Dc.Remove("Warehouse_ID")
        Dc.Remove("Fix_DiscountType_ID")
        Dc.Remove("Coffer_ID")
        Dc.Remove("Person_ID")
        Dc.Remove("ManufactureDocH_ID")
        Dc.Remove("DefinedBySystem")
        Dc.Remove("ShiftDocH_ID")
        Dc.Remove("WarehouseComputationDocH_ID")


        Dc("DocNo").Caption = "شماره"
        Dc("ReferenceValue").Caption = "رفرنس"
        Dc("FDate").Caption = "تاریخ"
        Dc("MDate").Caption = "تاریخ میلادی"
        Dc("DiscountPercent").Caption = "درصد تخفیف"
        Dc("DiscountPrice").Caption = "مبلغ تخفیف"
        Dc("SettlePrice").Caption = "مبلغ تسویه نقدی"
        Dc("TaxPercent").Caption = "درصد مالیات"
        Dc("TaxPrice").Caption = "مبلغ مالیات"
        Dc("TotalPrice").Caption = "جمع مبلغ کالاها"
        Dc("TotalDiscountPriceItems").Caption = "جمع مبلغ تخفیف اقلام"
        Dc("TotalTaxPriceItems").Caption = "جمع مبلغ مالیات اقلام"
        Dc("PayablePrice").Caption = "مبلغ قابل پرداخت"
        Dc("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
        Dc("Fix_WhDocType1_ID_N").Caption = "نوع سند انبار"
        Dc("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
        Dc("Warehouse_ID_N").Caption = "انبار"
        Dc("Fix_DiscountType_ID_N").Caption = "نوع تخفیف"
        Dc("Coffer_ID_N").Caption = "صندوق"

        Dc("Person_ID_C").Caption = "کد طرف حساب"
        Dc("Person_ID_N").Caption = "نام طرف حساب"

        Dc("InsertedBy_N").Caption = "کاربر ثبت کننده"
        Dc("UpdatedBy_N").Caption = "کاربر ویرایش کننده"

        Dc("TotalIncreasePrice").Caption = "جمع اضافات فاکتور"
        Dc("TotalDecreasePrice").Caption = "جمع کسورات فاکتور"

        Dc("RowDesc").Caption = "توضیحات"

        ' InsertedBy and UpdatedBy are removed, while their _N columns above keep a captioned user
        ' name.
        Dc.Remove("InsertedBy")
        Dc.Remove("UpdatedBy")

        Dc("FDateInsert").Caption = "تاریخ ثبت رکورد"
        Dc("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
        Dc("FTimeInsert").Caption = "زمان ثبت رکورد"
        Dc("FTimeUpdate").Caption = "زمان ویرایش رکورد"

        Dc("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
        Dc("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"

        Dc("RowUpdateVersion").Caption = "نسخه رکورد"
        Dc.Remove("UniqueIdentifierValue")
        Dc.Remove("Branch_ID")

        Dc.Remove("IsSend")


        Me.UcGridToolBar1.DataTableFastReport = Dt
        Me.UcGridToolBar1.DataTableChart = Dt

    End Sub

    ''' <summary>
    ''' The access code checked is chosen from the combo's selected type, not from any document; a
    ''' type outside the four cases passes without a check.
    ''' </summary>
    Private Sub ShowNewForm()

        Select Case Me.cboFix_WhDocType2_ID.SelectedValue
            Case Enums.Fix_WhDocType2.فاکتور_خريد
                If Not IsAccess(5014, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي
                If Not IsAccess(5015, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
                If Not IsAccess(5016, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_فروش
                If Not IsAccess(5017, True) Then Exit Sub

        End Select


    End Sub


    ''' <summary>
    ''' Runs the row guards and the two record-level checks, then reads both type IDs from the
    ''' stored header, because FrmNewWhDoc needs them and the combo may show another type. It checks
    ''' the edit right for that type and opens FrmNewWhDoc non-modally in Edit mode.
    ''' </summary>
    Private Sub ShowEditForm()
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        If Not IsAccess_EditOtherUsersRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If
        If Not IsAccess_EditFixedRecords("WhDocH", WhDocH_RowID, True) Then
            Exit Sub
        End If

        Dim Dt As DataTable
        Dim Fix_WhDocType1_ As Enums.Fix_WhDocType1 = Nothing
        Dim Fix_WhDocType2_ As Enums.Fix_WhDocType2 = Nothing
        Dim oWhDocH As New SalesRoom.WhDocH
        Dt = oWhDocH.Select_By_RowID(WhDocH_RowID)
        If Dt.Rows.Count > 0 Then
            Fix_WhDocType1_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)), Enums.Fix_WhDocType1)
            Fix_WhDocType2_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)), Enums.Fix_WhDocType2)
        End If

        ' The edit-right code is chosen from the document's own type; a type outside these four
        ' cases opens without this extra check.
        Select Case Fix_WhDocType2_
            Case Enums.Fix_WhDocType2.فاکتور_خريد
                If Not IsAccess(6014, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي
                If Not IsAccess(6015, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
                If Not IsAccess(6016, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_فروش
                If Not IsAccess(6017, True) Then Exit Sub
        End Select
        Dim Frm As FrmNewWhDoc
        Frm = New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Edit
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = WhDocH_RowID
            ' View mode 0 makes this form the owner only when IsFormOwnerActive is set; mode 1
            ' opens the editor as an MDI child of FrmMain; any other mode sets neither.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then
                        ' مديريت اين فرم زير فرم فرم ليست اسناد تنظيم شود 
                        .Owner = Me
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select


            .Show()
            .Focus()


        End With

    End Sub

    ''' <summary>
    ''' Same as ShowEditForm but in View mode and without any access checks, so any visible row can
    ''' be opened read-only.
    ''' </summary>
    Private Sub ShowViewForm()
        If Me.GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(Me.GridEX1.CurrentRow) Then
            Exit Sub
        End If
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Dim WhDocH_RowID As Int64 = CType(GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)
        Dim Dt As DataTable
        Dim Fix_WhDocType1_ As Enums.Fix_WhDocType1 = Nothing
        Dim Fix_WhDocType2_ As Enums.Fix_WhDocType2 = Nothing
        Dim oWhDocH As New SalesRoom.WhDocH
        Dt = oWhDocH.Select_By_RowID(WhDocH_RowID)
        If Dt.Rows.Count > 0 Then
            Fix_WhDocType1_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)), Enums.Fix_WhDocType1)
            Fix_WhDocType2_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)), Enums.Fix_WhDocType2)
        End If
        Dim Frm As FrmNewWhDoc
        Frm = New FrmNewWhDoc
        With Frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.View
            .Fix_WhDocType1_ID_ = Fix_WhDocType1_
            .Fix_WhDocType2_ = Fix_WhDocType2_
            .RowID_ = WhDocH_RowID
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive Then
                        ' مديريت اين فرم زير فرم فرم ليست اسناد تنظيم شود 
                        .Owner = Me
                    End If

                Case 1
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()


        End With

    End Sub

    ''' <summary>
    ''' Deletes every selected grid row inside one transaction. For each row it reads the document
    ''' types, asks WhDocD to adjust warehouse stock, deletes the linked accounting document for the
    ''' invoice type, then deletes the header. Any failure sets FoundErr and leaves the Sub, and the
    ''' Finally block then rolls back everything done so far. For example, with three rows selected
    ''' and the third header delete failing, the grid moves to the third row and the first two
    ''' deletes are undone.
    ''' </summary>
    Private Sub DeleteRecord()
        ' The delete right is checked once, against the combo's type, even though the selected
        ' rows are then handled by their own stored types.
        Select Case Me.cboFix_WhDocType2_ID.SelectedValue
            Case Enums.Fix_WhDocType2.فاکتور_خريد
                If Not IsAccess(7014, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي
                If Not IsAccess(7015, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
                If Not IsAccess(7016, True) Then Exit Sub
            Case Enums.Fix_WhDocType2.فاکتور_فروش
                If Not IsAccess(7017, True) Then Exit Sub
        End Select


        Dim RowsCount As Int32 = Me.GridEX1.SelectedItems.Count
        If RowsCount = 0 Then Exit Sub
        ' The connection and transaction open before the confirmation prompt, so the Finally block
        ' runs on every exit from the Try, including a "No" answer. In that case FoundErr is still
        ' False and an empty transaction is committed, with no message because DelCount is 0.
        Dim Cn As New SqlConnection(CnString)
        Dim DelCount As Integer = 0
        Dim FoundErr As Boolean = False
        Cn.Open()
        Dim Trn As SqlTransaction = Cn.BeginTransaction

        ' Every data object in the loop is built on the same Trn and Cn, which is what lets one
        ' rollback undo stock, accounting and header changes together.
        Dim WhDocH As New SalesRoom.WhDocH(Trn, Cn)


        With Me.ProgressBarItem1
            .Visible = True
            .Maximum = RowsCount
            .Minimum = 0
            .Value = 0
        End With
        Try

            If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Dim GridEXSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem

            For Each GridEXSelectedItem In Me.GridEX1.SelectedItems

                Dim WhDocH_RowID As Int64 = CType(GetNumericValue(GridEXSelectedItem.GetRow.Cells("RowID").Value, -1), Int64)
                Dim WhDocH_ As New SalesRoom.WhDocH(Trn, Cn)

                Dim Dt As DataTable
                Dim Fix_WhDocType1_ As Enums.Fix_WhDocType1 = Nothing
                Dim Fix_WhDocType2_ As Enums.Fix_WhDocType2 = Nothing

                Dt = WhDocH_.Select_By_RowID(WhDocH_RowID)
                If Dt.Rows.Count > 0 Then
                    Fix_WhDocType1_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType1_ID"), 0)), Enums.Fix_WhDocType1)
                    Fix_WhDocType2_ = CType(Convert.ToInt32(GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType2_ID"), 0)), Enums.Fix_WhDocType2)
                End If

                Dim WhDocD As New SalesRoom.WhDocD(Trn, Cn)

                ' Stock is adjusted while the document still exists, using its Fix_WhDocType1
                ' value, before its accounting document and header are removed.
                If WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDocH_RowID, Fix_WhDocType1_) = False Then
                    FoundErr = True
                    Exit Sub
                End If


                Dim AccDocH As New Accounting.DocH(Trn, Cn)

                ' Each invoice type removes its own kind of accounting document linked by the
                ' header RowID; a type outside these four cases removes no accounting document.
                Select Case Fix_WhDocType2_
                    Case Enums.Fix_WhDocType2.فاکتور_خريد
                        If AccDocH.Delete_2(Enums.Fix_DocHType.DocH_AccDoc_Faktor_Kharid, WhDocH_RowID) = False Then FoundErr = True : Exit Sub
                    Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي
                        If AccDocH.Delete_2(Enums.Fix_DocHType.DocH_AccDoc_Faktor_Masraf_Daxeli_NonRecord, WhDocH_RowID) = False Then FoundErr = True : Exit Sub
                    Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
                        If AccDocH.Delete_2(Enums.Fix_DocHType.DocH_AccDoc_Faktor_Masraf_Daxeli_Record, WhDocH_RowID) = False Then FoundErr = True : Exit Sub
                    Case Enums.Fix_WhDocType2.فاکتور_فروش
                        If AccDocH.Delete_2(Enums.Fix_DocHType.DocH_AccDoc_Faktor_Froush, WhDocH_RowID) = False Then FoundErr = True : Exit Sub
                End Select

                If WhDocH.Delete_(WhDocH_RowID) = True Then
                    DelCount += 1
                Else
                    FoundErr = True
                    Me.GridEX1.MoveTo(GridEXSelectedItem.GetRow)
                    Exit Sub
                End If

                ' The progress bar advances once per deleted row up to RowsCount; refreshing Bar1
                ' and calling DoEvents lets it repaint inside the loop.
                Me.ProgressBarItem1.Value += 1
                Me.Bar1.Refresh()
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            FoundErr = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
        Finally
            ' Commits only if no step failed and no exception was raised. Otherwise it rolls back
            ' and shows the last error, whose text the Catch block stores in LastErrorDesc_. The
            ' grid is reloaded only when at least one row was deleted and committed.
            If Not FoundErr Then
                Trn.Commit()

                If DelCount > 0 Then
                    Msg.Info("تعداد " & DelCount.ToString & " رکورد حذف گردید ", "توجه")

                    Call Fill_Grid()
                End If

            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
            End If
            Cn.Close()
            Cn.Dispose()
            Trn.Dispose()
            WhDocH = Nothing
            Me.ProgressBarItem1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Binds the combo to the invoice types, with RowID as value and RowName as display text. When
    ''' the caller preset a type, that type is selected and the combo locked.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim Dt As DataTable
        Dim Fix_WhDocType2_ As New SalesRoom.Fix_WhDocType2


        Dt = Fix_WhDocType2_.Select_All_Invoices("")
        With Me.cboFix_WhDocType2_ID
            .DataSource = Dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        If Me.cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            Me.cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            Me.cboFix_WhDocType2_ID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the alternating row colours and shared grid style. It then checks the print button
    ''' matching the user's default report ID: the Select Case maps 1 to 4 onto the A4, A5, 8 cm and
    ''' 6 cm buttons, and any other value leaves none checked.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Me.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            Me.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ValroBex.ClsGeneral.SetDatagridviewStyle(Me.GridEX1)

            Select Case PublicVariables.AppUserSettings_.DefaultFix_Reports_ID
                Case 1
                    Me.btnPrint_A4.Checked = True
                Case 2
                    Me.btnPrint_A5.Checked = True
                Case 3
                    Me.btnPrint_8cm.Checked = True
                Case 4
                    Me.btnPrint_6cm.Checked = True
            End Select

        Catch ex As Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub


    Private Sub SaveSettings()
        Try
            ' If ucWhere1 has no selected field, ToString on Nothing throws; the Catch block only
            ' logs it, so closing still goes ahead.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectWhDoc = Me.ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the toolbar's Edit and Delete buttons for the combo's current type, with
    ''' False as the second IsAccess argument where the action paths pass True. For a type outside
    ''' the four cases, the buttons keep their previous visibility. The Insert, F2 and F3 shortcuts
    ''' follow this visibility.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

            Select Case Me.cboFix_WhDocType2_ID.SelectedValue

                Case Enums.Fix_WhDocType2.فاکتور_خريد
                    Me.UcGridToolBar1.btnEdit_Visible = IsAccess(6014, False)
                    Me.UcGridToolBar1.btnDelete_Visible = IsAccess(7014, False)
                Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي
                    Me.UcGridToolBar1.btnEdit_Visible = IsAccess(6015, False)
                    Me.UcGridToolBar1.btnDelete_Visible = IsAccess(7015, False)
                Case Enums.Fix_WhDocType2.فاکتور_مصرف_داخلي_انبار_هاي_رکوردي
                    Me.UcGridToolBar1.btnEdit_Visible = IsAccess(6016, False)
                    Me.UcGridToolBar1.btnDelete_Visible = IsAccess(7016, False)
                Case Enums.Fix_WhDocType2.فاکتور_فروش
                    Me.UcGridToolBar1.btnEdit_Visible = IsAccess(6017, False)
                    Me.UcGridToolBar1.btnDelete_Visible = IsAccess(7017, False)

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)

        End Try
    End Sub


#End Region

#Region " Constructor "
    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it sets images and skins on
    ''' controls that the designer creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

#Region " Load Product "

    ''' <summary>
    ''' Picks toolbar skin and button images by PublicVariables.ProductName_; Melvetia also swaps
    ''' the three settlement button images, and any other product keeps the designer's defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesRoom
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Melvetia
                    Me.btnInvoiceSettle.Image = My.Resources.MelvetiaSkin_Cash
                    Me.btnWhDocHBankAccount.Image = My.Resources.MelvetiaSkin_CreditCard
                    Me.btnInvoiceChecks.Image = My.Resources.MelvetiaSkin_cheque_24
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Else

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
#End Region


   
End Class
