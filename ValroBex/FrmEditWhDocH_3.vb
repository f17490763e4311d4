' Records card-reader bank-account settlement amounts against one warehouse document header,
' identified by RowID_, and lists them in GridEX1. It also shows the header's payable and settled
' prices, the card-reader and cheque sums, and the remainder. On load it fills the combo, reads
' the header, then fills the grid, which refreshes the sums and the remainder. Each insert or
' delete runs in one SQL transaction together with AutoDoc.Invoice for the same header, and
' commits only when both succeed. The caller sets RowID_ before the form loads and can read
' IsReturn after it closes.
Imports SR_Common
Imports AmirLibrary
Imports PublicEnums = SR_Common.Enums

Public Class FrmEditWhDocH_3
    ''' <summary>
    ''' Prefix put before the method name in every error log entry from this form.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\" & _
                                     "Public Class " & _
                                     "FrmEditWhDocH_3\"
    ''' <summary>
    ''' Header row whose bank-account entries are shown and edited; SHOW_INFO_, Fill_Grid, INSERT_
    ''' and the delete handler all read it, so it must be set before Load runs.
    ''' </summary>
    Public RowID_ As Int64 = -1
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Set only by btnReturntoInvoice_Click and exposed through IsReturn, so after the form closes
    ''' the caller can tell that the return button was used.
    ''' </summary>
    Private IsReturn_ As Boolean = False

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
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Both Escape and the return button end in Close, so SaveSettings runs on every way of
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape acts as the exit button and F2 as save-and-new; F3 has no action.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()

                Case Keys.F3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the bank-account combo moves focus on by sending Tab; setting Handled and
    ''' SuppressKeyPress keeps the combo from also processing the Enter.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboBankAccount.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' The connection and transaction are opened before the confirmation prompt, so answering No
    ''' still passes through Finally, which commits an empty transaction and closes the connection.
    ''' Example: with three rows selected and the second delete failing, DeleteCount is 1 and
    ''' HasError is True, so everything is rolled back and no count message appears.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim SelectedItemsCount As Integer = Me.GridEX1.SelectedItems.Count
        If SelectedItemsCount = 0 Then Exit Sub
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim DeleteCount As Integer = 0
        Dim HasError As Boolean = False
        Cn.Open()
        Dim Tr As SqlClient.SqlTransaction = Cn.BeginTransaction
        Dim WhDocHBankAccount As New SR_DatabaseLayer.Salesroom.WhDocHBankAccount(Tr, Cn)
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedItemsCount
            .Minimum = 0
            .Value = 0
        End With
        Try
            Dim Message_ As String = "آیا از حذف رکوردهای انتخاب شده مطمئن هستید" & _
                vbNewLine & vbNewLine

            If Msg.Delete(Message_, "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If
            For Each I As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX1.SelectedItems
                ' A RowID cell that is not numeric becomes -1 and is still passed to Delete_.
                Dim RowID As Int64 = CType(AmirValidation.Validating.GetNumericValue(I.GetRow.Cells("RowID").Value, -1), Int64)
                If WhDocHBankAccount.Delete_(RowID) = True Then
                    DeleteCount += 1
                Else
                    HasError = True
                    ' On the first failed delete the grid moves to the failing row, and Exit Try
                    ' jumps to Finally, where the rollback also undoes the deletions made before
                    ' it.
                    GridEX1.MoveTo(I.GetRow)
                    Exit Try
                End If
                ProgressBarItem1.Value += 1
                ' Lets the progress bar repaint between deletes.
                My.Application.DoEvents()
            Next
            '// فاکتور
            Dim Objs As New SR_DatabaseLayer.Accounting.AutoDoc(Tr, Cn)
            ' The invoice for the header is rebuilt in the same transaction; if it fails, all
            ' deletions are rolled back.
            If Objs.Invoice(RowID_) = False Then
                HasError = True
            End If

        Catch ex As Exception
            HasError = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnDelete_Click(...) Handles btnDelete.Click", Err.Description)
        Finally
            ' The grid is reloaded and the count shown only after a commit that removed at least
            ' one row.
            If HasError = False Then
                Tr.Commit()
                If DeleteCount > 0 Then
                    Msg.Info("تعداد " & DeleteCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                Tr.Rollback()
            End If
            Cn.Close()
            Cn.Dispose()
            Tr.Dispose()
            WhDocHBankAccount = Nothing
            ProgressBarItem1.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' F2 also reaches here through PerformClick.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub
    ''' <summary>
    ''' Sets the flag before Close so that it is already set when the caller reads IsReturn.
    ''' </summary>
    Private Sub btnReturntoInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturntoInvoice.Click
        IsReturn_ = True

        Me.Close()

    End Sub
    ''' <summary>
    ''' Stops at the first failing step, so a rejected or failed entry leaves the input as typed.
    ''' After a successful insert it reloads the grid and totals, then resets the amount for the
    ''' next entry.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub
        If INSERT_() = False Then Exit Sub
        Fill_Grid()
        CLEAR_DATA_()
    End Sub
    ''' <summary>
    ''' Reads the header's payable and settled prices, shown with thousand separators and no
    ''' decimals. The document type from the same row decides whether adding and deleting are
    ''' allowed. If no row is found, both boxes keep their text and the type stays 0.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim WhDocType2 As PublicEnums.Fix_WhDocType2 = 0
            Dim Objs As New SR_DatabaseLayer.Salesroom.WhDocH, Dt As DataTable = New DataTable
            Dt = Objs.Select_By_RowID(RowID_)
            If Dt.Rows.Count > 0 Then
                txtPayablePrice.Text = (CType(AmirValidation.Validating.GetNumericValue(Dt.Rows(0).Item("PayablePrice"), 0), Decimal)).ToString("#,##0")
                txtSettlePrice.Text = (CType(AmirValidation.Validating.GetNumericValue(Dt.Rows(0).Item("SettlePrice"), 0), Decimal)).ToString("#,##0")
                WhDocType2 = CType(AmirValidation.Validating.GetNumericValue(Dt.Rows(0).Item("Fix_WhDocType2_ID"), 0), Integer)
            End If
            Dt.Dispose()

            ' The sums are fetched whether or not the header row was found.
            txtSumCardReaderPrice.Text = (Objs.Get_SUM_CardReaderSettlePrice(RowID_)).ToString("#,##0")
            txtSumChequesPrice.Text = (Objs.Get_SUM_CheckPrice(RowID_)).ToString("#,##0")

            Objs = Nothing
            ' Only the four listed document types enable the add and delete buttons. For the two
            ' DarEnte types the settle label is renamed to read as the amount paid.
            Select Case WhDocType2
                Case PublicEnums.Fix_WhDocType2.DarEnteDasti, _
                     PublicEnums.Fix_WhDocType2.DarEnte, _
                     PublicEnums.Fix_WhDocType2.PornForush, _
                     PublicEnums.Fix_WhDocType2.ForoshForoush
                    btnDelete.Enabled = True
                    btnSaveAndNew.Enabled = True
                    If WhDocType2 = PublicEnums.Fix_WhDocType2.DarEnteDasti Or WhDocType2 = PublicEnums.Fix_WhDocType2.DarEnte Then
                        lblSettlePrice.Text = "مبلغ پرداختی"
                    End If
                Case Else
                    btnDelete.Enabled = False
                    btnSaveAndNew.Enabled = False
            End Select
            Calc_Remainder()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes only the card-reader and cheque sums, not the header prices, and then recomputes
    ''' the remainder from the text boxes.
    ''' </summary>
    Private Sub Show_Prices_Info()
        Dim Objs As New SR_DatabaseLayer.Salesroom.WhDocH
        txtSumCardReaderPrice.Text = (Objs.Get_SUM_CardReaderSettlePrice(RowID_)).ToString("#,##0")
        txtSumChequesPrice.Text = (Objs.Get_SUM_CheckPrice(RowID_)).ToString("#,##0")
        Objs = Nothing
        Calc_Remainder()
    End Sub
    ''' <summary>
    ''' The order matters: SHOW_INFO_ fills the payable and settled boxes before Fill_Grid
    ''' recomputes the remainder through Show_Prices_Info. An exception in any step skips the rest,
    ''' including LoadSettings. Setting MinimumSize to the current size stops the form from being
    ''' shrunk below its size at load.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            FormLoad_Validation()
            Set_ucf_Properties()
            Fill_Combo()
            SHOW_INFO_()
            Fill_Grid()
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Only the amount is reset, so the chosen bank account stays selected for the next entry.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        ucmSettlePrice.Value = 0
        cboBankAccount.Focus()

    End Sub
    ''' <summary>
    ''' Lists only bank accounts with HasCardReader = 1, active or not. RowID is the value and
    ''' RowName the display text.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim Objs As New SR_DatabaseLayer.Salesroom.BankAccount
        Dim Dt As DataTable
        Dim Where_ As String = ""
        Where_ &= " AND (HasCardReader = 1) " & vbNewLine
        Where_ &= "" & vbNewLine
        Dt = Objs.Select_All(PublicEnums.IsActive.All, Where_)
        With cboBankAccount
            .DataSource = Dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        Objs = Nothing
    End Sub
    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Private Sub FormLoad_Validation()

    End Sub
    ''' <summary>
    ''' Works from the displayed text rather than from stored numbers, reading each box through
    ''' GetNumericValue with 0 as the fallback. Example: payable 1,000,000 with settled 200,000,
    ''' cheques 300,000 and card reader 100,000 gives 400,000. An overpayment shows as a negative
    ''' remainder.
    ''' </summary>
    Private Sub Calc_Remainder()
        Dim PayablePrice_ As Decimal = AmirValidation.Validating.GetNumericValue(CType(txtPayablePrice.Text, String), 0)
        Dim SettlePrice_ As Decimal = AmirValidation.Validating.GetNumericValue(CType(txtSettlePrice.Text, String), 0)
        Dim SumCardReaderPrice_ As Decimal = AmirValidation.Validating.GetNumericValue(CType(txtSumCardReaderPrice.Text, String), 0)
        Dim SumChequesPrice_ As Decimal = AmirValidation.Validating.GetNumericValue(CType(txtSumChequesPrice.Text, String), 0)
        Dim AllSettlePrice As Decimal = SettlePrice_ + SumChequesPrice_ + SumCardReaderPrice_

        Dim RemainderPrice_ As Decimal = PayablePrice_ - AllSettlePrice
        txtRemainder.Text = (RemainderPrice_).ToString("#,##0")
    End Sub
    ''' <summary>
    ''' Public so the caller can reload the entries; it also refreshes the sums and the remainder
    ''' through Show_Prices_Info.
    ''' </summary>
    Public Sub Fill_Grid()
        Dim Objs As New SR_DatabaseLayer.Salesroom.WhDocHBankAccount
        Dim Dt As DataTable = Objs.Select_All(RowID_, "")
        Me.GridEX1.DataSource = Dt
        Show_Prices_Info()
    End Sub
    Private Function Validating_() As Boolean
        ' With no selection, SelectedValue is Nothing, which compares as 0 and is rejected.
        If Me.cboBankAccount.SelectedValue <= 0 Then
            Msg.Err("حساب بانکی دستگاه کارتخوان را انتخاب کنید", "خطا")
            Me.cboBankAccount.Focus()
            Return False
        End If
        ' A zero amount passes; only negative amounts are refused.
        If ucmSettlePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmSettlePrice.Focus()
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Inserts the entry and rebuilds the header's invoice in one transaction, so either both are
    ''' kept or neither is. Returning from inside the Try still runs Finally, which closes the
    ''' connection. If Open throws, Tr is never assigned; the Catch logs the error, shows it and
    ''' returns False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim HasError As Boolean = False
        Dim Result As Boolean = True

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction
            Dim WhDocHBankAccount As New SR_DatabaseLayer.Salesroom.WhDocHBankAccount(Tr, Cn)
            If Result Then
                If Not WhDocHBankAccount.Insert_(RowID_, cboBankAccount.SelectedValue, ucmSettlePrice.Value) Then
                    Result = False
                End If
            End If

            If (Result) Then
                '// فاکتور
                Dim Objs As New SR_DatabaseLayer.Accounting.AutoDoc(Tr, Cn)
                If Objs.Invoice(RowID_) = False Then
                    Result = False
                End If
            End If

            If Result Then
                Tr.Commit()
                HasError = False
                Return True
            Else
                ' ClsGeneral.MsgLastError is called after the rollback to show the last recorded
                ' error.
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                HasError = True
                Return False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
            Return False
        Finally
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Applies the alternating-row settings from My.Settings first, then the shared grid style from
    ''' ClsGeneral.SetDatagridviewStyle.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            'style GridEX
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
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


    ''' <summary>
    ''' LoadProductSettings comes after InitializeComponent because it changes the image of btnExit,
    ''' which must already exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Only the CH product changes the exit button image; every other product keeps the designer
    ''' image.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case PublicEnums.ProductName.SR
                Case PublicEnums.ProductName.BK
                Case PublicEnums.ProductName.CH
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
                Case Else
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
