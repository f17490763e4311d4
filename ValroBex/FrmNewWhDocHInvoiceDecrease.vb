' Lets the user add and remove invoice deduction rows for a warehouse document open in a parent
' FrmNewWhDoc form. This form keeps no data of its own: every read, insert and delete goes through
' methods on CalledForm_FrmNewWhDoc_ and its cn_Temp connection. On load it fills the
' deduction-type combo, copies the parent's total price as the base for percentages, and fills the
' grid. Saving validates, inserts through the parent, refills the grid and clears the inputs. Each
' grid fill writes the summed deductions back into the parent's txtTotalDecrease, so the parent's
' total tracks every add and delete.
Imports AmirLibrary
Imports SR_Common
Imports SR_Common.PublicVariables
Public Class FrmNewWhDocHInvoiceDecrease
    ''' <summary>
    ''' Prefix for every error-log entry this form writes, so log lines can be traced back to this
    ''' class and method.
    ''' </summary>
    Const ClassFullName_ As String = _
                    "ValroBex\" & _
                    "Public Class FrmNewWhDocHInvoiceDecrease\"

    Public RowID_ As Int64 = -1
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Parent form that owns the temporary deduction table and its connection. It must be assigned
    ''' before the form loads; otherwise the load steps that use it fail and are only logged.
    ''' </summary>
    Public CalledForm_FrmNewWhDoc_ As FrmNewWhDoc


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Esc and F2 go through PerformClick so the same button handlers run as for a mouse click. F3
    ''' is matched but does nothing.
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
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Enter moves focus to the next control by sending Tab. Setting Handled and SuppressKeyPress
    ''' stops the Enter key itself from reaching the control.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtRowDesc.KeyDown, txtDecreasePrice.KeyDown, txtDecreasePercent.KeyDown, cboInvoiceDecrease.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Recalculates only while the user is typing in the percent box, so programmatic changes to
    ''' its text do not trigger it. Calc_Percent writes the price box while that box is not focused,
    ''' so the price handler does not clear the percent again.
    ''' </summary>
    Private Sub txtDecreasePercent_TextChanged(sender As Object, e As EventArgs) Handles txtDecreasePercent.TextChanged
        If Me.txtDecreasePercent.Focused = True Then
            Calc_Percent()
        End If
    End Sub
    ''' <summary>
    ''' A price typed directly overrides any percent, so the percent box is cleared to keep the two
    ''' from disagreeing. The text is reformatted with thousands separators, e.g. 1234567 becomes
    ''' 1,234,567, and any fraction is rounded off. Replacing Text moves the caret, so END is sent
    ''' to put it back at the end.
    ''' </summary>
    Private Sub txtDecreasePrice_TextChanged(sender As Object, e As EventArgs) Handles txtDecreasePrice.TextChanged
        If Me.txtDecreasePrice.Focused = True Then
            Me.txtDecreasePercent.Text = ""
            If IsNumeric(sender.text) Then
                sender.text = CDec(sender.text).ToString("#,##0")
                Windows.Forms.SendKeys.Send("{END}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected grid row inside one transaction on the parent's temp connection. The
    ''' loop stops at the first failed delete, and the whole batch is then rolled back.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim SelectedCount_ As Integer = GridEX1.SelectedItems.Count
        If SelectedCount_ = 0 Then Exit Sub
        Dim DeleteCount_ As Integer = 0

        Dim HasError_ As Boolean = False
        ' The transaction starts before the confirmation prompt. If the user answers No, Exit Sub
        ' still runs Finally, which commits the empty transaction and disposes it without
        ' refreshing the grid.
        Dim Tran_ As SqlClient.SqlTransaction = CalledForm_FrmNewWhDoc_.cn_Temp.BeginTransaction
        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedCount_
            .Minimum = 0
            .Value = 0
        End With

        Try
            Dim Msg_ As String = _
                "آیا از حذف رکوردهای انتخاب شده مطمئن هستید" & vbNewLine & vbNewLine
            If Msg.Delete(Msg_, "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            For Each Row_ As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                ' The row key comes from the RowID cell and falls back to -1 when that cell is not
                ' numeric.
                Dim RowID_ As Int64 = AmirValidation.Validating.GetNumericValue(Row_.GetRow.Cells("RowID").Value, -1)

                If CalledForm_FrmNewWhDoc_.Delete_TempWhDocHInvoiceDecrease(RowID_, Tran_) = True Then
                    DeleteCount_ += 1
                Else
                    HasError_ = True
                    ' Moves the grid to the row whose delete failed so the user can see which one
                    ' it was.
                    GridEX1.MoveTo(Row_.GetRow)
                    Exit For
                End If
                ProgressBarItem1.Value += 1
                ' Lets the progress bar repaint between deletes.
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            HasError_ = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub btnDelete_Click(...) Handles btnDelete.Click", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' An exception in the loop sets HasError_, so any deletes made before it are
            ' rolled back. The grid is refilled only when at least one row went.
            If HasError_ = False Then
                Tran_.Commit()
                If DeleteCount_ > 0 Then
                    Msg.Info("تعداد " & DeleteCount_.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                Tran_.Rollback()
            End If
            Tran_.Dispose()
            With ProgressBarItem1
                .Visible = False
            End With

        End Try

    End Sub
    Private Sub btnSaveAndNew_Click(sender As Object, e As EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub


    ''' <summary>
    ''' The steps run in order, and each later step depends on the earlier one succeeding. Fill_Grid
    ''' also refreshes the parent's deduction total, and the inputs are cleared only after a
    ''' successful insert so a failed entry can be corrected.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub
        If INSERT_() = False Then Exit Sub
        Fill_Grid()
        CLEAR_DATA_()
    End Sub
    Private Sub SHOW_INFO_()
        Try
            ' The parent's total price is the base Calc_Percent uses to turn a percent into an
            ' amount.
            txtTotalPrice.Text = _
                CalledForm_FrmNewWhDoc_.txtTotalPrice.Text
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' SHOW_INFO_ runs before the grid and settings are loaded, so the percent base is in place
    ''' before any calculation. MinimumSize is taken from the designed size, so the form cannot
    ''' shrink below it.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            txtRowDesc.MaxLength = 500
            ' Five characters allow values such as 12.50. Validating_ separately rejects anything
            ' above 99.
            txtDecreasePercent.MaxLength = 5
            FormLoad_Validation()
            Set_ucf_Properties()
            Fill_Combo()
            SHOW_INFO_()
            Fill_Grid()
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                             ClassFullName_ & _
                                             "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub CLEAR_DATA_()
        txtDecreasePrice.Text = ""
        txtDecreasePercent.Text = ""
        txtRowDesc.Text = ""
        ' Both SelectedItem and Text are cleared so the combo shows no choice. Focus returns to it
        ' so the next entry starts with the deduction type.
        cboInvoiceDecrease.SelectedItem = Nothing
        cboInvoiceDecrease.Text = ""
        cboInvoiceDecrease.Focus()
    End Sub

    ''' <summary>
    ''' Loads both active and inactive deduction types. The filter holds only a newline, so it adds
    ''' no condition. RowID is the value passed to the insert, and RowName is what the user sees.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim InvoiceDecreaseDB_ As New SR_DatabaseLayer.Salesroom.InvoiceDecrease
        Dim Filter_ As String = ""
        Filter_ &= vbNewLine
        Dim Combo_Table_ As DataTable = _
            InvoiceDecreaseDB_.Select_All(SR_Common.Enums.IsActive.Both, Filter_)

        With cboInvoiceDecrease
            .DataSource = Combo_Table_
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With


        InvoiceDecreaseDB_ = Nothing

    End Sub
    Private Sub Set_ucf_Properties()
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Private Sub FormLoad_Validation()
    End Sub
    Public Sub Fill_Grid()
        Try
            ' Reads all temp deduction rows through the parent with an empty filter.
            Dim Table_ As DataTable = CalledForm_FrmNewWhDoc_.Select_All_TempWhDocHInvoiceDecrease("")
            GridEX1.DataSource = Table_
            ' The total comes from the grid's total row, e.g. rows of 100,000 and 25,000 put
            ' 125,000 in the parent's txtTotalDecrease. A missing or non-numeric total counts as
            ' 0.
            Dim TotalPrice_ As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow.Cells("DecreasePrice").Value, 0)
            CalledForm_FrmNewWhDoc_.txtTotalDecrease.Text = TotalPrice_.ToString("#,##0")
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Sub Fill_Grid()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' A percent above zero puts the check in percent mode, and the price is first recomputed from
    ''' it, so the amount checked and saved is the derived one. A blank or zero percent leaves the
    ''' typed price as entered.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim PercentValue_ As Decimal = AmirValidation.Validating.GetNumericValue(txtDecreasePercent.Text, 0)
        Dim Fix_Percent As SR_Common.Enums.Fix_PercentOrPrice = _
            SR_Common.Enums.Fix_PercentOrPrice.Price
        If PercentValue_ > 0 Then
            Calc_Percent()
            Fix_Percent = SR_Common.Enums.Fix_PercentOrPrice.Percent
        End If
        ' SelectedValue is compared late-bound. When nothing is selected it is Nothing, which
        ' compares as 0, so the entry is rejected.
        If cboInvoiceDecrease.SelectedValue <= 0 Then
            Msg.Err("نوع کسورات را انتخاب کنید", "خطا")
            cboInvoiceDecrease.Focus()
            Return False
        End If
        If Fix_Percent = SR_Common.Enums.Fix_PercentOrPrice.Percent Then
            If PercentValue_ > 99 Then
                Msg.Err("درصد کسورات صحیح نمی باشد", "خطا")
                txtDecreasePercent.Focus()
                Return False
            End If
        End If

        ' A blank price fails here. Zero passes, and the next check rejects only negative amounts.
        If Not IsNumeric(txtDecreasePrice.Text) Then
            Msg.Err("مبلغ صحیح نمی باشد", "خطا")
            txtDecreasePrice.Focus()
            Return False
        End If

        If CDec(txtDecreasePrice.Text) < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            txtDecreasePrice.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True only when the parent reports a successful insert. On an exception the error is
    ''' logged and shown, and False is returned. The percent is 0 in price mode, and the price text
    ''' is passed with its thousands separators left in.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Insert_Ok_ As Boolean = False
        Try
            Dim PercentValue_ As Decimal = AmirValidation.Validating.GetNumericValue(txtDecreasePercent.Text, 0)
            If CalledForm_FrmNewWhDoc_.Insert_TempWhDocHInvoiceDecrease(cboInvoiceDecrease.SelectedValue, _
                PercentValue_, _
                txtDecreasePrice.Text, _
                txtRowDesc.Text) = True Then

                Insert_Ok_ = True
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally

        End Try
        Return Insert_Ok_
    End Function
    ''' <summary>
    ''' The amount is Percent × Total / 100, e.g. 7.5 on a total of 2,000,000 gives 150,000. If
    ''' either value is zero, negative or non-numeric, the price is written as 0.
    ''' </summary>
    Private Sub Calc_Percent()
        Dim TotalPrice_ As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalPrice.Text, 0)
        Dim Percent_ As Decimal = AmirValidation.Validating.GetNumericValue(txtDecreasePercent.Text, 0)
        Dim Price_ As Decimal = 0
        If Percent_ > 0 And TotalPrice_ > 0 Then
            Price_ = Percent_ * TotalPrice_ / 100
        End If

        txtDecreasePrice.Text = Price_.ToString("#,##0")
    End Sub


    ''' <summary>
    ''' Applies the user's alternating-row settings to the grid, then the shared grid style.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                            ClassFullName_ & _
                                            "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                           ClassFullName_ & _
                                           "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Product-specific visuals are applied right after the designer controls exist, before the
        ' form is shown.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only Melvetia swaps the exit button image. Fendebex and any other product keep the
            ' designer image.
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.Fendebex
                Case Enums.ProductName.Melvetia
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number, "" & _
                                             ClassFullName_ & _
                                             "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
End Class
