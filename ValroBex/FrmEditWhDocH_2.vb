' Shows the payment state of one warehouse document, identified by RowID_, and lists the cheques
' linked to it, so the user can add, attach, edit or unlink cheques. On load, SHOW_INFO_ reads the
' payable and settled amounts and the document type, which decides which cheque buttons stay
' enabled. Fill_Grid then binds the linked cheques and calls Show_Prices_Info, which recomputes
' the card-reader and cheque totals and ends in Calc_Remainder. The text boxes therefore hold the
' shared state that the remainder is computed from. Fill_Grid is public, so code holding this form
' can refresh the grid and totals. IsReturn records whether the form was left through the
' return-to-invoice button.
Imports System.Data.SqlClient
Imports SR_Common.Enums
Imports SR_Common.LogSystem
Imports AmirLibrary
Imports ValroBex.ClsGeneral
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.ClsDB
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common.PublicVariables
Imports SR_Common.ErrorLog

Public Class FrmEditWhDocH_2

    ''' <summary>
    ''' Prefix joined with a member signature in every WriteLog call, so a log entry names the class
    ''' and the method that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmEditWhDocH_2\"

    ''' <summary>
    ''' Id of the warehouse document shown. It must be set before the form loads, because loading,
    ''' the new-cheque buttons and the grid query all read it; at -1 they run with that id.
    ''' </summary>
    Public RowID_ As Long = -1
    Public CalledForm_ As Form = Nothing
    Private IsReturn_ As Boolean = False

    ''' <summary>
    ''' Lets the caller read, after the form closes, whether the user chose to return to the invoice
    ''' rather than just exit.
    ''' </summary>
    Public Property IsReturn() As Boolean
        Get
            Return IsReturn_
        End Get
        Set(ByVal value As Boolean)
            IsReturn_ = value
        End Set
    End Property

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' As in every handler here, an exception is not rethrown: its text is kept in
            ' LastErrorDesc_ and written to the log, and the form carries on.
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

#Region "Form Events"

    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Escape behaves like the exit button and F5 like the return-to-invoice button. F2 and F3 are
    ''' caught and end the handler without doing anything.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode
                Case Keys.Escape
                    Me.btnExit.PerformClick()
                    Exit Sub
                Case Keys.F2
                    Exit Sub
                Case Keys.F3
                    Exit Sub
                Case Keys.F5
                    Me.btnReturntoInvoice.PerformClick()
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' All loading work goes through FormLoadEvents, so an exception there is logged by
            ' that method rather than here.
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region 'کلیدهای میانبر صفحه کلید

    ''' <summary>
    ''' Double-clicking routes through the edit button, so the same row guards and access checks
    ''' apply as for a click.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        btnEditCheque.PerformClick()
    End Sub
#Region "Control Events"

    ''' <summary>
    ''' Enter in these boxes moves focus to the next control by sending Tab. Suppressing the key
    ''' press keeps the Enter itself from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRemainder.KeyDown, txtPayablePrice.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")

        End Select
    End Sub
    ''' <summary>
    ''' Opens the paid-cheque form modally in new mode, passing this document's id as WhDocH_ID_.
    ''' </summary>
    Private Sub btnNewChequePayH_Click(sender As Object, e As EventArgs) Handles btnNewChequePayH.Click
        With New FrmNewChequePayH
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.NewMode
            .WhDocH_ID_ = RowID_
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Same as the paid-cheque button, but for a new received cheque.
    ''' </summary>
    Private Sub btnNewChequeRecH_Click(sender As Object, e As EventArgs) Handles btnNewChequeRecH.Click
        With New FrmNewChequeRecH
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.NewMode
            .WhDocH_ID_ = RowID_
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Opens the form for choosing existing received cheques for this document, passing only the
    ''' caller and the document id, with no form mode.
    ''' </summary>
    Private Sub btnSelectChequeRecH_Click(sender As Object, e As EventArgs) Handles btnSelectChequeRecH.Click
        With New FrmNewChequeRecD_3_In_WhDocH
            .CalledForm_ = Me
            .WhDocH_ID_ = RowID_
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Unlinks every selected grid row from the document inside one transaction; the message tells
    ''' the user the cheques themselves stay. Each row's TableName column picks the link table. If
    ''' any delete fails or throws, the loop stops and everything is rolled back, including earlier
    ''' successful deletes. For example, with three rows where the second fails, the first delete is
    ''' undone and no count is shown.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim Rows_ As Integer = GridEX1.SelectedItems.Count

        If Rows_ = 0 Then Exit Sub
        Dim cnSr As New SqlConnection(CnString)
        Dim Msg As String
        Dim iRecCount As Integer = 0
        Dim Error_ As Boolean = False

        ' The connection and transaction are opened before the confirmation prompt. Answering No
        ' leaves through Finally, which commits the empty transaction and closes the connection.
        cnSr.Open()

        Dim transaction As SqlTransaction
        transaction = cnSr.BeginTransaction

        Dim BD_WhDocHChequePayH As New WhDocHChequePayH(transaction, cnSr)
        Dim BD_WhDocHChequeRecH As New WhDocHChequeRecH(transaction, cnSr)

        ' The bar runs from 0 to the number of selected rows and advances once per row, including
        ' rows whose TableName matches neither case.
        With ProgressBarItem1
            .Visible = True
            .Maximum = Rows_
            .Minimum = 0
            .Value = 0
        End With

        Try
            Msg = "آیا از حذف ارتباط چکهای انتخاب شده با فاکتور مطمئن هستید" & vbNewLine & vbNewLine
            Msg &= "با تائید این عملیات چکها از سیستم حذف نمی گردند و فقط ارتباط بین چک و فاکتور حذف می گردد" & vbNewLine
            Msg &= "جهت حذف چک از بخش چک و بانک استفاده نمایید" & vbNewLine

            If AmirLibrary.Msg.Delete(Msg, "تائید حذف") = MsgBoxResult.No Then Exit Sub

            For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                ' This local RowID_ is the link row's id from the grid and hides the document-id
                ' field inside the loop.
                Dim RowID_ As Long = AmirValidation.Validating.GetNumericValue(selectedItem.GetRow.Cells("RowID").Value, -1)
                Dim TableName_ As String = AmirValidation.Validating.GetStringValue(selectedItem.GetRow.Cells("TableName").Value, "")

                Select Case TableName_.ToUpper
                    Case "WhDocHChequePayH".ToUpper
                        If BD_WhDocHChequePayH.Delete_(RowID_) = True Then
                            iRecCount += 1
                        Else
                            Error_ = True
                            ' Moving the grid to the failing row before leaving the loop lets the
                            ' user see which link could not be removed.
                            GridEX1.MoveTo(selectedItem.GetRow)
                            Exit For
                        End If
                    Case "WhDocHChequeRecH".ToUpper
                        If BD_WhDocHChequeRecH.Delete_(RowID_) = True Then
                            iRecCount += 1
                        Else
                            Error_ = True
                            GridEX1.MoveTo(selectedItem.GetRow)
                            Exit For
                        End If
                End Select

                ProgressBarItem1.Value += 1
                ' DoEvents lets the progress bar repaint while the loop runs on the UI thread.
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            Error_ = True
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnDelete_Click(...) Handles btnDelete.Click", Err.Description)

        Finally
            ' Commit only when no delete failed and nothing threw. The grid and totals are
            ' reloaded only when at least one row was removed.
            If Error_ = False Then
                transaction.Commit()
                If iRecCount > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & iRecCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                transaction.Rollback()
                MsgLastError()
            End If

            ' Cleanup runs on every path, including the No answer, so the connection is always
            ' closed and the progress bar hidden.
            cnSr.Close()
            cnSr.Dispose()
            transaction.Dispose()
            BD_WhDocHChequePayH = Nothing
            BD_WhDocHChequeRecH = Nothing

            ProgressBarItem1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' The guards need a real current data row. The TableName column, compared in upper case, picks
    ''' the edit form; other values do nothing.
    ''' </summary>
    Private Sub btnEditCheque_Click(sender As Object, e As EventArgs) Handles btnEditCheque.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim TableName_ As String = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.CurrentRow.Cells("TableName").Value, "")

        Select Case TableName_.ToUpper
            Case "WhDocHChequePayH".ToUpper
                ShowEditForm_ChequePayH()
            Case "WhDocHChequeRecH".ToUpper
                ShowEditForm_ChequeRecH()
        End Select
    End Sub

    Private Sub btnReturntoInvoice_Click(sender As Object, e As EventArgs) Handles btnReturntoInvoice.Click
        ' Sets the flag read through IsReturn before closing, so the caller can tell this exit
        ' apart from btnExit.
        IsReturn_ = True
        Me.Close()
    End Sub

#End Region 'رویدادهای کنترل ها

#Region "Form Method"

    ''' <summary>
    ''' Loads the document's payable and settled amounts, then the card-reader and cheque sums. All
    ''' are shown with thousands separators and no decimals. If no row is found, the two amount
    ''' boxes keep their text and the type stays null_.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim _WhDocType_ As Fix_WhDocType2 = Fix_WhDocType2.null_

            Dim WhDocH_ As New WhDocH
            Dim DT_ As New DataTable
            DT_ = WhDocH_.Select_By_RowID(RowID_)

            If DT_.Rows.Count > 0 Then
                txtPayablePrice.Text = AmirValidation.Validating.GetNumericValue(DT_.Rows(0).Item("PayablePrice"), 0).ToString("#,##0")
                txtSettlePrice.Text = AmirValidation.Validating.GetNumericValue(DT_.Rows(0).Item("SettlePrice"), 0).ToString("#,##0")

                _WhDocType_ = Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(DT_.Rows(0).Item("Fix_WhDocType2_ID"), 0))
            End If
            DT_.Dispose()

            txtSumCardReaderPrice.Text = WhDocH_.Get_SUM_CardReaderSettlePrice(RowID_).ToString("#,##0")
            txtSumChequesPrice.Text = WhDocH_.Get_SUM_CheckPrice(RowID_).ToString("#,##0")
            WhDocH_ = Nothing

            ' The document type limits which cheques can be added. The first pair of types
            ' disables new received cheques. The second pair disables new paid cheques and
            ' selecting received cheques. Any other type leaves all three buttons enabled.
            Select Case _WhDocType_
                Case Fix_WhuttAl_.Forosh.pFac, Fix_WhuttAl_.Forosh.pFac_Mosadar
                    btnNewChequeRecH.Enabled = False
                Case Fix_WhuttAl_.kharid.pFac_moshtaree, Fix_WhuttAl_.kharid.pFac_Bar_gasht_AZ_forush
                    btnNewChequePayH.Enabled = False
                    btnSelectChequeRecH.Enabled = False
            End Select

            Calc_Remainder()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only the card-reader and cheque sums from the database; payable and settled keep
    ''' the values SHOW_INFO_ loaded.
    ''' </summary>
    Private Sub Show_Prices_Info()
        Dim WhDocH_ As New WhDocH
        txtSumCardReaderPrice.Text = WhDocH_.Get_SUM_CardReaderSettlePrice(RowID_).ToString("#,##0")
        txtSumChequesPrice.Text = WhDocH_.Get_SUM_CheckPrice(RowID_).ToString("#,##0")
        WhDocH_ = Nothing
        Calc_Remainder()
    End Sub

    Private Sub FormLoadEvents()
        Try
            ' Order matters: SHOW_INFO_ fills the amounts before Fill_Grid recomputes the totals,
            ' and LoadSettings styles the grid after it has been bound.
            FormLoad_Validation()
            Set_ucf_Properties()
            Fill_Combo()
            SHOW_INFO_()
            Fill_Grid()

            ' The size at load becomes the minimum, so the user can enlarge the window but not
            ' shrink it below that size.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()

    End Sub
    Private Sub Fill_Combo()


    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()

    End Sub


    ''' <summary>
    ''' Remainder = payable − (settled + cheques + card reader), all read back from the text boxes.
    ''' For example, 1,000,000 payable with 200,000 settled, 500,000 in cheques and 100,000 by card
    ''' gives 200,000. A negative result means more has been paid than is payable.
    ''' </summary>
    Private Sub Calc_Remainder()
        Dim _Rem As Decimal
        Dim _PayablePrice As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtPayablePrice.Text, 0)
        Dim _SettlePrice As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtSettlePrice.Text, 0)
        Dim _SumCardReaderPrice As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtSumCardReaderPrice.Text, 0)
        Dim _SumChequesPrice As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtSumChequesPrice.Text, 0)
        Dim _SumPrice As Decimal
        _SumPrice = _SettlePrice + _SumChequesPrice + _SumCardReaderPrice
        _Rem = _PayablePrice - _SumPrice
        txtRemainder.Text = _Rem.ToString("#,##0")
    End Sub

    Public Sub Fill_Grid()
        Dim WhDocH_ As New WhDocH
        ' Binds the cheques linked to this document (the second argument is empty), then refreshes
        ' the totals so the remainder matches the grid.
        Dim DT As DataTable = WhDocH_.Select_Invoice_Checks(RowID_, "")

        GridEX1.DataSource = DT
        Show_Prices_Info()

    End Sub


    ''' <summary>
    ''' Opening a paid cheque for editing needs general access plus permission for records of other
    ''' users and for fixed records. Any failed check stops without opening the form. The grid's
    ''' ChequeRowID, not the link RowID, identifies the cheque.
    ''' </summary>
    Private Sub ShowEditForm_ChequePayH()
        If Functions.IsAccess(6018, True) = False Then Exit Sub


        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim ChequeRowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("ChequeRowID").Value, -1)
        If Functions.IsAccess_EditOtherUsersRecords("ChequePayH", ChequeRowID_, True) = False Then Exit Sub
        If Functions.IsAccess_EditFixedRecords("ChequePayH", ChequeRowID_, True) = False Then Exit Sub

        With New FrmNewChequePayH
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.EditMode
            .RowID_ = ChequeRowID_
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Same as the paid-cheque path, for received cheques under their own access code and record
    ''' name.
    ''' </summary>
    Private Sub ShowEditForm_ChequeRecH()
        If Functions.IsAccess(6019, True) = False Then Exit Sub

        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim ChequeRowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("ChequeRowID").Value, -1)
        If Functions.IsAccess_EditOtherUsersRecords("ChequeRecH", ChequeRowID_, True) = False Then Exit Sub
        If Functions.IsAccess_EditFixedRecords("ChequeRecH", ChequeRowID_, True) = False Then Exit Sub

        With New FrmNewChequeRecH
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.EditMode
            .RowID_ = ChequeRowID_
            .ShowDialog()
        End With
    End Sub


    Private Sub LoadSettings()
        Try
            ' Alternating row colour comes from the application settings, then the shared grid
            ' style is applied.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region 'توابع فرم و کنترل ها

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it changes btnExit, which exists only once the
        ' designer controls are built.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only one product value changes anything, the exit button's image; the other two
            ' listed cases and any unlisted value keep the designer image.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SR
                Case SR_Common.Enums.ProductName.Waiter
                Case SR_Common.Enums.ProductName.Melvetia
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
