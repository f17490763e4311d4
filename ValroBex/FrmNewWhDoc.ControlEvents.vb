' Event handlers for a warehouse document entry form. The discount, tax, increase and decrease
' boxes keep each other in step and call Calculate_PayablePrice or Calculate_TaxPercent on every
' change. The barcode box works as a small command line: it reads trailing suffixes as edits to
' the current grid row, a few fixed codes as button presses, and anything left over as a barcode
' to insert. Each edit is written back through an Update_TempWhDocD_* call and then the grid is
' reloaded with Fill_Grid. The buttons open related forms in the way set by
' My.Settings.AppFormsViewMode, and the settings buttons save or reset the form size, fonts and a
' grid layout stored per user and per document type.
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom.Functions
Imports AmirLibrary

Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirValidation.Validating
Imports AmirLibrary.AmirUI
Imports AmirLibrary.AmirUI.ProgressBarFunctions
Imports AmirLibrary.AmirUI.TextBoxFunctions
Imports AmirLibrary.AmirDate.DateFunctions
Imports AmirLibrary.JanusGridEX
Imports AmirLibrary.SqlClient.SqlFunctions
Imports AmirLibrary.ExcelFunctions
Imports AmirLibrary.DotNetBar.CustomControls

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "Controls Events"

#Region "txtDiscountPercent"

    'Last chk 13940616
    Private Sub txtDiscountPercent_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.LostFocus
        ' Runs when the percent box loses focus. It caps the percent at 100 and writes it back as
        ' a plain number. The discount price is recomputed only when the cap applies, because
        ' typing already kept it in step through TextChanged.
        Dim discountpercent As Decimal
        discountpercent = GetNumericValue(sender.text, 0)
        If discountpercent > 100 Then
            discountpercent = 100
            ' Example: with a total of 2,000,000 and a typed 150, the percent becomes 100 and the
            ' discount price becomes "2,000,000".
            txtDiscountPrice.Text = ((GetNumericValue(txtTotalPrice.Text, 0) * discountpercent) / 100).ToString("#,##0")
        End If
        sender.text = discountpercent
    End Sub

    'Last chk 13940616
    Private Sub txtDiscountPercent_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.TextChanged
        ' Only edits made while this box has focus recompute the discount price. Text written to
        ' it from code, such as the reset to "0" done by txtDiscountPrice_TextChanged, does not
        ' feed back into the price, so the two boxes cannot loop.
        If txtDiscountPercent.Focused = False Then Exit Sub
        Dim discountprice As Decimal
        Dim totalprice As Decimal
        Dim discountpercent As Decimal
        totalprice = GetNumericValue(txtTotalPrice.Text, 0)
        discountpercent = GetNumericValue(txtDiscountPercent.Text, 0)
        ' Example: a total of 1,250,000 at 12 percent gives 150,000. The "#,##0" format rounds to
        ' a whole number with thousands separators, so 12.5 percent of 1,000 shows as "125".
        discountprice = (totalprice * discountpercent) / 100

        txtDiscountPrice.Text = discountprice.ToString("#,##0")
    End Sub

#End Region

#Region "txtDiscountPrice"

    'Last chk 13940616
    Private Sub txtDiscountPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPrice.LostFocus
        ' Caps the typed discount at the current total price and reformats it with separators. For
        ' example, 600,000 against a total of 500,000 becomes "500,000".
        Dim discountprice As Decimal
        Dim totalprice As Decimal
        discountprice = GetNumericValue(sender.text, 0)
        totalprice = GetNumericValue(txtTotalPrice.Text, 0)

        If discountprice > totalprice Then
            discountprice = totalprice
        End If

        sender.text = discountprice.ToString("#,##0")
    End Sub

    'Last chk 13940616
    Private Sub txtDiscountPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPrice.TextChanged
        ' When the user types a discount amount directly, the percent is cleared to "0", since the
        ' amount no longer comes from a percent. The percent box is not focused at that moment, so
        ' its own TextChanged handler exits without overwriting this amount.
        If txtDiscountPrice.Focused Then

            Me.txtDiscountPercent.Text = "0"

            If IsNumeric(sender.text) Then
                ' Each keystroke is reformatted with thousands separators. Replacing the text
                ' moves the caret, so {END} is sent to put it back at the end for the next digit.
                sender.text = CDec(sender.text).ToString("#,##0")

                SendKeys.Send("{END}")
            End If
        End If
        ' Runs whether or not the box has focus, so amounts written from the percent box also
        ' update the payable price.
        Me.Calculate_PayablePrice()
    End Sub

#End Region

#Region "txtTaxPercent"

    'Last chk 13940616
    Private Sub txtTaxPercent_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.LostFocus
        ' Caps the tax percent at 100 on leaving the box. Unlike the discount percent, no amount
        ' box is recomputed here; Calculate_TaxPercent already ran on each change.
        Dim taxpercent As Decimal
        taxpercent = GetNumericValue(sender.text, 0)
        If taxpercent > 100 Then
            taxpercent = 100
        End If
        sender.text = taxpercent
    End Sub

    'Last chk 13940616
    Private Sub txtTaxPercent_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.TextChanged
        ' Not guarded by focus, so both typed and code-written percents trigger the tax
        ' calculation.
        Calculate_TaxPercent()
    End Sub

#End Region

#Region "txtTaxPrice"

    'Last chk 13940616
    Private Sub txtTaxPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPrice.TextChanged
        Calculate_PayablePrice()
    End Sub

#End Region

#Region "txtTotalIncrease"

    'Last chk 13940616
    Private Sub txtTotalIncrease_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalIncrease.TextChanged
        Calculate_PayablePrice()
    End Sub

#End Region

#Region "txtTotalDecrease"

    'Last chk 13940616
    Private Sub txtTotalDecrease_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalDecrease.TextChanged
        Calculate_PayablePrice()
    End Sub

#End Region

#Region "Buttons Click"

    Private Sub btnNewInvoice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewInvoice.Click
        Show_New_Invoice()
    End Sub

    ''' <summary>
    ''' Chooses the selection form by the current document type. Pre-invoice, invoice, sale price
    ''' and edit types use FrmSelectWhDoc. Consignment uses FrmSelectWhDoc_2 with type Amani. Any
    ''' other type opens nothing.
    ''' </summary>
    Private Sub btnEditInvoices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditInvoices.Click

        Dim frm2 As FrmSelectWhDoc
        Dim frm As FrmSelectWhDoc_2
        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case Enums.Fix_WhDocType2.Pre_Invoice, Enums.Fix_WhDocType2.Invoices, _
                Enums.Fix_WhDocType2.Gheymat_Foroosh, Enums.Fix_WhDocType2.EDIT_Factor

                frm2 = New FrmSelectWhDoc
                With frm2
                    .cboFix_WhDocType2_ID_SelectedValue_ = cboFix_WhDocType2_ID.SelectedValue
                    .IsShowMaximized = False
                    ' Same display rule as in the other buttons. In Dialog mode the main form
                    ' becomes the Owner only when IsFormOwnerActive is set; in Forms mode the form
                    ' becomes an MDI child of FrmMain; any other mode shows a free window. Show is
                    ' non-modal in every case, so this handler returns at once.
                    Select Case My.Settings.AppFormsViewMode
                        Case Enums.FormsViewMode.Dialog
                            If My.Settings.IsFormOwnerActive Then
                                .Owner = FrmMain
                            End If
                        Case Enums.FormsViewMode.Forms
                            .MdiParent = FrmMain
                    End Select
                    .Show()
                    .Focus()
                End With

            Case Enums.Fix_WhDocType2.Consignment

                frm = New FrmSelectWhDoc_2
                With frm
                    .Fix_WhDocType1_ = Enums.Fix_WhDocType1.Amani
                    .cboFix_WhDocType2_ID_SelectedValue_ = cboFix_WhDocType2_ID.SelectedValue
                    .IsShowMaximized = False
                    Select Case My.Settings.AppFormsViewMode
                        Case Enums.FormsViewMode.Dialog
                            If My.Settings.IsFormOwnerActive Then
                                .Owner = FrmMain
                            End If
                        Case Enums.FormsViewMode.Forms
                            .MdiParent = FrmMain
                    End Select
                    .Show()
                    .Focus()
                End With
        End Select

    End Sub

    Private Sub btnNewGood_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewGood.Click
        ' The form opens only when IsAccess returns True for the given code. The True argument is
        ' passed through to IsAccess unchanged.
        If IsAccess(5003, True) = False Then Exit Sub
        Dim frm As New FrmNewGood
        With frm
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnEditGood_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditGood.Click
        If IsAccess(6003, True) = False Then Exit Sub
        ' The three guards make sure a real data row is current before its Good_ID is read. A
        ' missing or non-numeric Good_ID is passed on as -1.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim frm As New FrmNewGood
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.edit
            .RowID_ = CType(GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1), Int64)
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnStock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStock.Click
        ' Opens the stock report for the good in the current grid row, under the same access check
        ' and row guards used by btnEditGood.
        If IsAccess(8009, True) = False Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        Dim frm As New FrmReportStockOneGood
        With frm
            .Good_ID_ = CType(GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1), Int64)
            .IsShowMaximized = False

            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnNewPerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewPerson.Click
        If IsAccess(5001, True) = False Then Exit Sub
        Dim frm As New FrmNewPerson
        With frm
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnEditPerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditPerson.Click
        If IsAccess(6001, True) = False Then Exit Sub
        ' A ReturnId of -1 from the person finder means no person is chosen, so there is nothing
        ' to edit.
        If Me.ucfPerson_ID.ReturnId = -1 Then Exit Sub
        Dim frm As New FrmNewPerson
        With frm
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.edit
            .RowID_ = Me.ucfPerson_ID.ReturnId
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim frm As New FrmHelp
        With frm
            ' The help text comes from a resource string holding this form's shortcut list.
            .HelpText = My.Resources.FrmNewWhDoc_ShortcutHelp
            Select Case My.Settings.AppFormsViewMode
                Case Enums.FormsViewMode.Dialog
                    If My.Settings.IsFormOwnerActive Then
                        .Owner = FrmMain
                    End If
                Case Enums.FormsViewMode.Forms
                    .MdiParent = FrmMain
            End Select

            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnNewDocNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewDocNo.Click
        Show_NewDocNo()
    End Sub

#End Region

#Region "GridEX"

    ''' <summary>
    ''' Clears the box each time it gains focus, so a new scan never appends to leftover text.
    ''' </summary>
    Private Sub txtSearchBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBarcode.GotFocus
        txtSearchBarcode.Text = ""
    End Sub

    Private Sub txtSearchBarcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBarcode.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is consumed here so it is not processed as a normal key press. The blocks
                ' below then run in order on the same text. Any command that succeeds clears the
                ' text, so later blocks see an empty string and the method ends at the
                ' empty-barcode check.
                e.Handled = True
                e.SuppressKeyPress = True

                ' A 27-character input equal to one of three fixed codes acts as a button: print,
                ' save and start a new document, or a new invoice.
                If txtSearchBarcode.Text.Length = 27 Then
                    Select Case txtSearchBarcode.Text
                        Case "100000000000000000000000001" 'F1
                            txtSearchBarcode.Text = String.Empty
                            btnPrint.PerformClick()
                        Case "100000000000000000000000002" 'F2
                            txtSearchBarcode.Text = String.Empty
                            btnSaveAndNew.PerformClick()
                        Case "100000000000000000000000003" 'F3
                            txtSearchBarcode.Text = String.Empty
                            Show_New_Invoice()
                    End Select
                End If

                ' A single "." opens the short-key panel for picking goods, but only when the good
                ' type is Kala.
                If txtSearchBarcode.Text = "." And cboFix_GoodType.SelectedValue = Enums.Fix_GoodType.Kala Then
                    txtSearchBarcode.Text = String.Empty
                    With Uc_KalaShortKey1
                        .FormLoadEvents()
                        .BringToFront()
                        .Visible = True
                        .Focus()
                    End With
                End If

                ' A number followed by "++" sets the unit price of the current row; for example
                ' "12000++" sets 12000. This test comes before the single "+" test so that, once
                ' it succeeds and clears the text, the same input is not read again as a quantity.
                ' The minimum length of 3 requires at least one character before the suffix.
                If txtSearchBarcode.Text.Trim.Length >= 3 AndAlso GridEX1.RowCount > 0 AndAlso Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso Strings.Right(txtSearchBarcode.Text.Trim, 2) = "++" Then
                    Dim UnitPrice As Decimal = GetNumericValue(txtSearchBarcode.Text.Trim.Substring(0, txtSearchBarcode.Text.Trim.Length - 2), -1)

                    ' GetNumericValue returns the default -1 when the prefix does not parse, so
                    ' the row is left unchanged. The grid is reloaded and the box cleared only
                    ' when the update reports success.
                    If UnitPrice > -1 Then
                        GridEX1.CurrentRow.Cells("UnitPrice").Value = UnitPrice
                        If Update_TempWhDocD_UnitPrice(GridEX1.CurrentRow) Then
                            Me.Fill_Grid()
                            txtSearchBarcode.Text = String.Empty
                        End If
                    End If
                End If

                ' A number followed by "+" sets the quantity; for example "3+" gives the current
                ' row a quantity of 3.
                If txtSearchBarcode.Text.Trim.Length >= 2 AndAlso GridEX1.RowCount > 0 AndAlso Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso Strings.Right(txtSearchBarcode.Text.Trim, 1) = "+" Then
                    Dim Quantity As Decimal = GetNumericValue(txtSearchBarcode.Text.Trim.Substring(0, txtSearchBarcode.Text.Trim.Length - 1), -1)

                    If Quantity > -1 Then
                        GridEX1.CurrentRow.Cells("Quantity").Value = Quantity
                        If Update_TempWhDocD_Quantity(GridEX1.CurrentRow) Then
                            Me.Fill_Grid()
                            txtSearchBarcode.Text = String.Empty
                        End If

                    End If
                End If


                ' A number followed by "//" sets the row's discount amount; for example "500//"
                ' sets 500. It is tested before "/" for the same reason "++" is tested before "+".
                If txtSearchBarcode.Text.Trim.Length >= 3 AndAlso GridEX1.RowCount > 0 AndAlso Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso Strings.Right(txtSearchBarcode.Text.Trim, 2) = "//" Then
                    Dim DiscountPrice As Decimal = GetNumericValue(txtSearchBarcode.Text.Trim.Substring(0, txtSearchBarcode.Text.Trim.Length - 2), -1)

                    If DiscountPrice > -1 Then
                        GridEX1.CurrentRow.Cells("DiscountPrice").Value = DiscountPrice
                        If Update_TempWhDocD_DiscountPrice(GridEX1.CurrentRow) Then
                            Me.Fill_Grid()
                            txtSearchBarcode.Text = String.Empty
                        End If
                    End If
                End If


                ' A number followed by "/" sets the row's discount percent; for example "10/" sets
                ' 10 percent.
                If txtSearchBarcode.Text.Trim.Length >= 2 AndAlso GridEX1.RowCount > 0 AndAlso Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso Strings.Right(txtSearchBarcode.Text.Trim, 1) = "/" Then
                    Dim DiscountPercent As Decimal = GetNumericValue(txtSearchBarcode.Text.Trim.Substring(0, txtSearchBarcode.Text.Trim.Length - 1), -1)


                    If DiscountPercent > -1 Then
                        GridEX1.CurrentRow.Cells("DiscountPercent").Value = DiscountPercent
                        If Update_TempWhDocD_DiscountPercent(GridEX1.CurrentRow) Then
                            Me.Fill_Grid()
                            txtSearchBarcode.Text = String.Empty
                        End If

                    End If
                End If

                'Run on barcode
                Dim Barcode As String = txtSearchBarcode.Text

                ' Text that no command above cleared is treated as a barcode. The default quantity
                ' is one unit.
                Dim Quantity_Balance As Decimal = 1
                If Barcode.Trim() = "" Then
                    Exit Sub
                End If
                ' When the scale setting is on and the code is recognised as a scale barcode, the
                ' product barcode and the weighed quantity are both taken from it before the
                ' insert.
                If PublicVariables.AppSettings_.IsDibaTarazoUsed AndAlso General.BalanceDibal.IsBalanceBarcode(Barcode) Then
                    Dim NewBarcode As String = General.BalanceDibal.Get_Barcode(Barcode)
                    Quantity_Balance = General.BalanceDibal.Get_Quantity(Barcode)
                    Barcode = NewBarcode
                End If

                FastInsertKala_via_Barcode(Barcode, Quantity_Balance)

            ' The numeric-pad plus key adds 1 to the current row's quantity, but only while the
            ' box is empty. With text in the box the key is typed as normal, which makes commands
            ' such as "3+" possible. A missing quantity is read as 0, so it becomes 1.
            Case Keys.Add
                If GridEX1.RowCount <= 0 Then
                    Exit Select
                End If

                If Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso txtSearchBarcode.Text.Length = 0 Then
                    e.Handled = True
                    e.SuppressKeyPress = True

                    Dim Quantity As Decimal = GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                    Quantity += 1

                    GridEX1.CurrentRow.Cells("Quantity").Value = Quantity
                    If Update_TempWhDocD_Quantity(GridEX1.CurrentRow) Then
                        Me.Fill_Grid()
                    End If

                End If


            ' The mirror of the plus key: subtracts 1 from the current row's quantity, only while
            ' the box is empty, and reloads the grid after a successful update.
            Case Keys.Subtract
                If GridEX1.RowCount <= 0 Then
                    Exit Select
                End If

                If Not (IsNothing(GridEX1.CurrentRow)) AndAlso GridEX1.CurrentRow.RowIndex >= 0 AndAlso txtSearchBarcode.Text.Length = 0 Then
                    e.Handled = True
                    e.SuppressKeyPress = True

                    Dim Quantity As Decimal = GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                    Quantity -= 1

                    GridEX1.CurrentRow.Cells("Quantity").Value = Quantity
                    If Update_TempWhDocD_Quantity(GridEX1.CurrentRow) Then
                        Fill_Grid()
                    End If

                End If

        End Select
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button stays disabled while the loop runs and is always re-enabled in Finally.
            ' Any error during selection is dropped, and focus returns to the barcode box so
            ' scanning can go on.
            btnSelectAll.Enabled = False
            Dim i As Integer

            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next i
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True

            txtSearchBarcode.Focus()
        End Try

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Focus goes back to the barcode box after the delete so the next scan lands there.
        DeleteRecord()
        txtSearchBarcode.Focus()
    End Sub

#End Region

#Region "Settings"
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        btnSettings.Expanded = True
    End Sub

    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ClsGeneral.Change_Font(GridEX1)
    End Sub

    Private Sub btnChangeFont_txtPayablePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont_txtPayablePrice.Click
        ClsGeneral.Change_Font(txtPayablePrice)
    End Sub

    ''' <summary>
    ''' The inner Try lets the dialog open even when the stored font cannot be assigned. The new
    ''' font is saved and applied to the panel labels only on OK with a non-blank font name.
    ''' </summary>
    Private Sub btnChangeFont_ucKalaShortKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont_ucKalaShortKey.Click
        Try
            Dim fd As New FontDialog
            With fd
                Try
                    .Font = My.Settings.uc_KalaShortKeyFont
                Catch ex As Exception
                End Try
                If .ShowDialog = Windows.Forms.DialogResult.OK AndAlso .Font.Name.Trim <> "" Then
                    My.Settings.uc_KalaShortKeyFont = .Font
                    My.Settings.Save()
                    Uc_KalaShortKey1.Set_LabelsFontFromSettings()
                End If
            End With
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            ' Saves the size, payable-price font and colour options, then applies the alternating
            ' row colours to the grid at once instead of waiting for the next load.
            Settings_FrmNewWhDoc.Default.FormSize = Me.Size
            Settings_FrmNewWhDoc.Default.txtPayablePriceFont = txtPayablePrice.Font
            Settings_FrmNewWhDoc.Default.chkDefaultColorInPurchaseInvoice = Me.chkDefaultColorInPurchaseInvoice.Checked
            Settings_FrmNewWhDoc.Default.GridEX_AlternatingColorsEnabled = Me.chkGridEX_AlternatingColorsEnabled.Checked
            Settings_FrmNewWhDoc.Default.GridEX_AlternatingBackColor = ColorPicker_GridEX_AlternatingBackColor.SelectedColor


            Settings_FrmNewWhDoc.Default.Save()

            GridEX1.AlternatingColors = Settings_FrmNewWhDoc.Default.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = Settings_FrmNewWhDoc.Default.GridEX_AlternatingBackColor


            Dim grid_Name As String = ""
            ' The layout key joins the form name, the current user's RowID and the selected
            ' document type, so each user keeps a separate grid layout for each document type. For
            ' example, form "FrmNewWhDoc", user 7 and type 3 give "FrmNewWhDoc73".
            grid_Name = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString + cboFix_WhDocType2_ID.SelectedValue.ToString

            ' Both the column structure and the grid properties are saved to the database under
            ' that key.
            JanusGridEX.Save_GridStructure(PublicVariables.CnString, grid_Name, GridEX1)
            JanusGridEX.Save_Properties(PublicVariables.CnString, grid_Name, GridEX1)

            Msg.Info("تغییرات با موفقیت ذخیره شد", "توجه")
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try

    End Sub

    Private Sub btnResetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSettings.Click
        Try
            ' Nothing is reset unless the user confirms; a vbNo answer leaves every setting as it
            ' is.
            If (Msg.Delete("آیا تنظیمات به حالت پیش فرض برگردانده شوند", "تائید حذف") = vbNo) Then
                Exit Sub
            End If
            ' Restores the default size as the form's minimum size and the payable-price font as
            ' the total-price box's font.
            Settings_FrmNewWhDoc.Default.FormSize = Me.MinimumSize
            Settings_FrmNewWhDoc.Default.txtPayablePriceFont = txtTotalPrice.Font
            Settings_FrmNewWhDoc.Default.Save()

            Dim grid_Name As String = ""
            grid_Name = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString + cboFix_WhDocType2_ID.SelectedValue.ToString

            ' Deletes both the stored properties and the stored schema for this user and document
            ' type, then reloads the grid from the database under the same key. As the message
            ' says, the new layout is fully seen only after the form is closed and opened again.
            JanusGridEX.Delete_OneSchemaProperties(PublicVariables.CnString, grid_Name)
            JanusGridEX.Delete_OneSchema(PublicVariables.CnString, grid_Name)

            JanusGridEX.GridStructure_From_DataBase(PublicVariables.CnString, grid_Name, GridEX1)
            JanusGridEX.GridProperties_From_DataBase(PublicVariables.CnString, grid_Name, GridEX1)

            Msg.Info("تنظیمات پیش فرض با موفقیت بازیابی شد" & vbCrLf & "جهت مشاهده وضعیت جدید فرم را یکبار ببندید", "توجه")
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try

    End Sub

    Private Sub btnShowFieldChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFieldChooser.Click
        ' Opens the grid's column chooser so hidden columns can be shown again.
        GridEX1.ShowFieldChooser(Me, "نمایش ستونهای مخفی")
    End Sub

#End Region

#End Region


End Class
