' Validates a warehouse document entered on the form and then saves it in one SQL transaction.
' Validating_ checks the header fields, the person and default coffer for invoice types, the date,
' the discount, tax and payable amounts, and the item rows in the grid. It stops at the first
' failure, shows a message and puts focus on the control at fault. INSERT_ relies on Validating_
' having returned True first, because it converts the text boxes with CDbl, CLng and implicit
' conversions without checking them again. INSERT_ writes the header and reads back its row id. It
' then copies the temporary detail, increase and decrease rows under that id, updates stock and
' prices, posts the accounting document and removes the draft, committing only if every step
' succeeds.
Imports AmirLibrary
Imports SR_Common
Imports System.Data.SqlClient
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting
Imports SR_DatabaseLayer.Temporary
Imports FastReport
Imports MelriRia
Imports System.Drawing.Printing

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#Region " Validating "

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check returns False at once, so
    ''' later checks never run on an earlier bad value. As side effects it writes cleaned text back
    ''' into the boxes, may replace the document number, and refreshes the discount group at the
    ''' end.
    ''' </summary>
    Private Function Validating_() As Boolean

        ' This instance is built without a transaction and is used only for the uniqueness query
        ' on the document number, unlike the transactional one in INSERT_.
        Dim WhDocH As New WhDocH

        ' Both text boxes are written back cleaned, so INSERT_ later reads the same values the
        ' checks saw.
        txtDocNo.Text = txtDocNo.Text.Trim
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        ' Only new documents in the demo build are limited. Once 20 headers of the selected
        ' second-level type exist, a 21st of that type is refused, while editing is not counted.
        If FormMode_ = Enums.FrmNewEditModes.NewMode AndAlso PublicVariables.EXE_ = Enums.EXE.DemoVersion Then
            ' The clause is built from the integer value of the combo, so only a number reaches
            ' the SQL text.
            Dim WhereClause As String = " AND (Fix_WhDocType2_ID = " & CInt(cboFix_WhDocType2_ID.SelectedValue) & ") "
            If Functions.Get_RowCount("WhDocH", WhereClause) >= 20 Then
                Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" & vbNewLine & _
                         "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" & vbNewLine & vbNewLine, "توجه")
                Return False
            End If
        End If

        If cboWarehouse_ID.SelectedIndex < 0 Then
            Msg.Err("انباری انتخاب نشده است", "خطا")
            cboWarehouse_ID.Focus()
            Return False
        End If

        If cboFix_WhDocType2_ID.SelectedIndex < 0 Then
            Msg.Err("نوع سند مشخص نیست", "خطا")
            cboFix_WhDocType2_ID.Focus()
            Return False
        End If

        ' IsNumeric must pass before CDbl, otherwise CDbl throws on text like "12a". The same
        ' check-then-convert pattern guards every amount below.
        If Not IsNumeric(txtDocNo.Text) Then
            Msg.Err("شماره صحیح نمی باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If
        If CDbl(txtDocNo.Text) <= 0 Then
            Msg.Err("شماره صحیح نمی باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If
        ' Show_NewDocNo runs after the number checks and before the uniqueness test, so the test
        ' applies to whatever number is in txtDocNo after that call.
        If PublicVariables.AppSettings_.PreferDocNoBySystem Then
            Show_NewDocNo()
        End If
        ' Uniqueness is scoped to the second-level type and the current financial year's RowID,
        ' with the form's RowID_ passed along. CLng rounds a fractional entry, so 12.5 is tested
        ' as 12.
        If Not WhDocH.IsUnique_DocNo(CLng(txtDocNo.Text), CType(cboFix_WhDocType2_ID.SelectedValue, Enums.Fix_WhDocType2), PublicVariables.CurrentFinancialYear_.RowID, RowID_) Then
            Msg.Err("شماره تکراری می باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If


        ' These four types are the same ones for which INSERT_ posts an accounting document, and
        ' the header receives the coffer id.
        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case Enums.Fix_WhDocType2.BuyInvoice, Enums.Fix_WhDocType2.SaleInvoice, Enums.Fix_WhDocType2.ReturnBuy_DeductFromPerson, Enums.Fix_WhDocType2.ReturnBuy_CofferPayment
                ' A ReturnId of -1 is treated as no person picked in the finder control.
                If ucfPerson_ID.ReturnId = -1 Then
                    Msg.Err("طرف حسابی انتخاب نشده است", "خطا")
                    ucfPerson_ID.Focus()
                    Return False
                End If
                ' A missing or non-numeric coffer setting becomes -1 and is refused. INSERT_ reads
                ' the same setting with the same default.
                If AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1) < 0 Then
                    Msg.Err("صندوق پیش فرض کاربر جاری مشخص نشده است" & vbNewLine & "از منوی تنظیمات مخصوص کاربر صندوق پیش فرض را انتخاب نمایید", "خطا")
                    Return False
                End If

        End Select

        ' A valid date gives an empty string, while any other result is itself the error text
        ' shown to the user.
        If AmirLibrary.FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If

        ' An empty grid is refused because the header totals and the detail copy in INSERT_ come
        ' from these rows.
        If GridEX1.RowCount = 0 Then
            Msg.Err("هیچ اقلامی ثبت نشده است ، ادامه عملیات ممکن نیست", "خطا")
            txtSearchBarcode.Focus()
            Return False
        End If

        ' The percent must be numeric and between 0 and 100 inclusive, so 100 passes and 100.5
        ' fails.
        If Not IsNumeric(txtDiscountPercent.Text) Then
            Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If
        If CDec(txtDiscountPercent.Text) < 0 Then
            Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If
        If CDec(txtDiscountPercent.Text) > 100 Then
            Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If

        If Not IsNumeric(txtDiscountPrice.Text) Then
            Msg.Err("مبلغ تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPrice.Focus()
            Return False
        End If
        If CDec(txtDiscountPrice.Text) < 0 Then
            Msg.Err("مبلغ تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPrice.Focus()
            Return False
        End If
        ' The discount may equal but not exceed the item total. For a total of 50000, a discount
        ' of 50000 passes and 50001 fails.
        If CDec(txtDiscountPrice.Text) > CDec(txtTotalPrice.Text) Then
            Msg.Err("مبلغ تخفیف نمیتواند از جمع مبلغ کالاها بیشتر باشد", "خطا")
            txtDiscountPrice.Focus()
            Return False
        End If

        ' The tax percent uses the same 0 to 100 inclusive range as the discount percent.
        If Not IsNumeric(txtTaxPercent.Text) Then
            Msg.Err("درصد مالیات بر ارزش افزوده صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        End If
        If CDec(txtTaxPercent.Text) < 0 Then
            Msg.Err("درصد مالیات بر ارزش افزوده صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        End If
        If CDec(txtTaxPercent.Text) > 100 Then
            Msg.Err("درصد مالیات بر ارزش افزوده صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        End If


        ' The payable amount only needs to be numeric and not negative, so zero is accepted.
        If Not IsNumeric(txtPayablePrice.Text) Then
            Msg.Err("مبلغ قابل پرداخت صحیح نمی باشد", "خطا")
            txtPayablePrice.Focus()
            Return False
        End If
        If CDec(txtPayablePrice.Text) < 0 Then
            Msg.Err("مبلغ قابل پرداخت صحیح نمی باشد", "خطا")
            txtPayablePrice.Focus()
            Return False
        End If

        Dim GoodID As Long
        Dim Stock As Decimal
        Dim NewStock As Decimal
        Dim i As Integer
        Dim UnitPrice, PurchaseUnitPrice As Decimal
        If Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.Sale AndAlso PublicVariables.AppSettings_.CanSaleMoreThanStock Then
            For i = 0 To GridEX1.RowCount - 1
                ' A non-numeric Good_ID cell turns into -1 before the stock lookup.
                GoodID = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("Good_ID").Value, -1)
                ' Stock in the chosen warehouse minus the quantity computed from the temporary
                ' detail rows for this good. Stock 10 against 12 in the document gives -2, so that
                ' row is selected and the save stops.
                Stock = Functions.Get_Stock(GoodID, cboWarehouse_ID.SelectedValue)
                NewStock = Get_CalculatedQuantity_TempWhDocD(GoodID)
                Stock = Stock - NewStock
                If Stock < 0 Then
                    GridEX1.MoveTo(i)
                    Msg.Err("موجودی کالای انتخاب شده کافی نمی باشد", "خطا")
                    Return False
                End If
            Next i
        End If

        If cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.SaleInvoice AndAlso _
         PublicVariables.AppSettings_.CanSalePriceLessThanPurchasePrice Then
            For i = 0 To GridEX1.RowCount - 1
                UnitPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("UnitPrice").Value)
                PurchaseUnitPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("PurchaseUnitPrice").Value)

                ' Selling below cost stops the save, for example a unit price of 900 against a
                ' purchase price of 1000. Equal prices pass.
                If UnitPrice < PurchaseUnitPrice Then
                    GridEX1.MoveTo(i)
                    Msg.Err("بهای فروش کالای انتخاب شده از بهای خرید آن کمتر می باشد", "خطا")
                    Return False
                End If
            Next i
        End If
        Dim Quantity, DiscountPrice, TaxPrice, TotalPrice As Decimal
        ' On sale invoices every row needs a positive quantity, unit price and total.
        If cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.SaleInvoice Then
            For i = 0 To GridEX1.RowCount - 1
                Quantity = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("Quantity").Value)
                UnitPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("UnitPrice").Value)
                DiscountPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("DiscountPrice").Value)
                TaxPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("TaxPrice").Value)
                TotalPrice = AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells.Item("TotalPrice").Value)
                If Quantity <= 0 Then
                    GridEX1.MoveTo(i)
                    Msg.Err("مقدار این ردیف از فاکتور قابل قبول نمی باشد", "خطا")
                    Return False
                End If
                If UnitPrice <= 0 Then
                    GridEX1.MoveTo(i)
                    Msg.Err("بهای واحد این ردیف از فاکتور قابل قبول نمی باشد", "خطا")
                    Return False
                End If
                If TotalPrice <= 0 Then
                    GridEX1.MoveTo(i)
                    Msg.Err("جمع مبلغ این ردیف از فاکتور قابل قبول نمی باشد", "خطا")
                    Return False
                End If
                ' This is an exact equality. With quantity 3, unit price 1000, discount 200 and
                ' tax 252, the total must be 3000 − 200 + 252 = 3052. Any other stored total, even
                ' one off by rounding, fails and asks the user to edit the row.
                If TotalPrice <> ((UnitPrice * Quantity) - DiscountPrice) + TaxPrice Then
                    GridEX1.MoveTo(i)
                    Msg.Err("جمع مبلغ این ردیف از فاکتور صحیح نمی باشد، جهت رفع اشکال این ردیف را ویرایش نمایید", "خطا")
                    Return False
                End If
            Next i
        End If

        ' Runs only after every check has passed, right before reporting success.
        Show_DiscountGroupPerson()

        Return True

    End Function

#End Region

#Region " INSERT, UPDATE, DELETE "

    ''' <summary>
    ''' Every step reports failure by returning False, which sets IsDone and leaves the Try. The
    ''' Finally block then either commits all writes on cn_Temp or rolls all of them back. The
    ''' return value tells the caller which happened.
    ''' </summary>
    Private Function INSERT_() As Boolean

        ' A percent above zero marks the discount as Percent. A percent of "0" keeps Price even
        ' when a discount amount is entered.
        Dim Fix_DiscountType_ID As Enums.Fix_DiscountType = Enums.Fix_DiscountType.Price
        If CDbl(txtDiscountPercent.Text) > 0 Then
            Fix_DiscountType_ID = Enums.Fix_DiscountType.Percent
        End If

        ' Becomes -1 when the user has no numeric default coffer. Validating_ refuses that only
        ' for the four invoice types.
        Dim Coffer_ID As Long = AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)

        ' PayablePrice stays 0 unless a sale invoice or a coffer-payment buy return has its
        ' matching automatic-settlement user setting on. The full payable text is still passed
        ' separately in the header call.
        Dim PayablePrice As Decimal = 0
        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case Enums.Fix_WhDocType2.SaleInvoice
                If PublicVariables.AppUserSettings_.AutomaticSettelAfterSale Then
                    PayablePrice = txtPayablePrice.Text
                End If
            Case Enums.Fix_WhDocType2.ReturnBuy_CofferPayment
                If PublicVariables.AppUserSettings_.AutomaticSettelAfterSaleReturn Then
                    PayablePrice = txtPayablePrice.Text
                End If
        End Select

        Dim IsDone As Boolean = True
        Dim cmdTransaction As SqlTransaction
        cmdTransaction = cn_Temp.BeginTransaction

        Try

            ' Sums from the grid's total row fill the header's total discount, tax and
            ' quantity-in-unit-price fields.
            Dim totalDiscountPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow.Cells.Item("DiscountPrice").Value)
            Dim totalTaxPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow.Cells.Item("TaxPrice").Value)
            Dim totalQuantityInUnitPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow.Cells.Item("QuantityInUnitPrice").Value)

            Dim WhDocH As New WhDocH(cmdTransaction, cn_Temp)
            Dim TotalIncrease_ As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalIncrease.Text, 0)
            Dim TotalDecrease_ As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalDecrease.Text, 0)
            ' A new unique identifier is given to the header row.
            Dim RowQID As String = Functions.Get_UniqueIdentifier.ToString

            '-------------------------- صدور سند انبار --------------------------
            If WhDocH.Insert_(Fix_WhDocType1_ID_, _
                               cboFix_WhDocType2_ID.SelectedValue, _
                               cboWarehouse_ID.SelectedValue, _
                               Fix_DiscountType_ID, _
                               Coffer_ID, _
                               ucfPerson_ID.ReturnId, _
                               txtDocNo.Text, _
                               ucFDate.Value, _
                               txtDiscountPercent.Text, _
                               txtDiscountPrice.Text, _
                               PayablePrice, _
                               txtRowDesc.Text, _
                               txtTaxPercent.Text, _
                               txtTaxPrice.Text, _
                               txtTotalPrice.Text, _
                               totalDiscountPrice, _
                               totalTaxPrice, _
                               txtPayablePrice.Text, _
                               txtReferenceValue.Text, _
                               TotalIncrease_, _
                               TotalDecrease_, _
                               totalQuantityInUnitPrice, _
                               RowQID) = False Then
                ' Every failing step follows this pattern: mark failure and leave the Try,
                ' skipping the remaining steps so nothing partial is committed.
                IsDone = False
                Exit Try
            End If

            ' The new header is found again by number and type, which depends on the uniqueness
            ' check in Validating_. LastInserted_RowID_In_NewMode_ is assigned before the -1 test,
            ' so on this failure it holds -1.
            Dim WhDocH_RowID As Long = WhDocH.Get_RowID(CLng(txtDocNo.Text), cboFix_WhDocType2_ID.SelectedValue)
            LastInserted_RowID_In_NewMode_ = WhDocH_RowID
            If WhDocH_RowID = -1 Then
                IsDone = False
                Exit Try
            End If

            '-------------------------- اصلاح ترتیب ------------------------

            If Update_InternalSort(cmdTransaction) = False Then
                IsDone = False
                Exit Try
            End If

            '-------------------------- ثبت ریز سند انبار --------------------------

            If Insert_INTO_WhDocD_From_TempWhDocD(cmdTransaction, WhDocH_RowID) = False Then
                IsDone = False
                Exit Try
            End If

            '------------------- ثبت اطلاعات هزینه های جانبی فاکتور --------------------


            If Insert_INTO_WhDocHInvoiceIncrease_From_TempWhDocHInvoiceIncrease(cmdTransaction, WhDocH_RowID) = False Then
                IsDone = False
                Exit Try
            End If
            ' Decrease rows are copied after increase rows, both under the new header's row id.
            If Insert_INTO_WhDocHInvoiceDecrease_From_TempWhDocHInvoiceDecrease(cmdTransaction, WhDocH_RowID) = False Then
                IsDone = False
                Exit Try
            End If

            '------------- اصلاح مقدار موجودی جدول کالای انبار -------------------

            Dim WhDocD As New WhDocD(cmdTransaction, cn_Temp)
            ' Stock is updated only after the detail rows exist, working from the new header's row
            ' id and the form's first-level type.
            If WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_RowID, Fix_WhDocType1_ID_) = False Then
                IsDone = False
                Exit Try
            End If

            '------------- اصلاح آخرین بهای خرید جدول کالا -------------------
            If cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.BuyInvoice AndAlso PublicVariables.AppSettings_.IsChangePurchasePriceWithInvoice Then
                ' Purchase and sale prices of goods change only for buy invoices, each one under
                ' its own setting.
                If WhDocD.Update_PurchasePrice_From_PurchaseInvoice(WhDocH_RowID) = False Then
                    IsDone = False
                    Exit Try
                End If
            End If

            '------------- اصلاح قیمت فروش جدول کالا -------------------
            If cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.BuyInvoice AndAlso PublicVariables.AppSettings_.IsChangeSalePriceWithInvoice Then
                If WhDocD.Update_SalePrice_From_PurchaseInvoice(WhDocH_RowID) = False Then
                    IsDone = False
                    Exit Try
                End If
            End If

            '------------- صدور سند مالی -------------------

            If cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.BuyInvoice Or _
               cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.SaleInvoice Or _
               cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.ReturnBuy_DeductFromPerson Or _
               cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.ReturnBuy_CofferPayment Then
                ' The accounting document is posted in the same transaction, so a failed posting
                ' also rolls back the warehouse document.
                Dim AutoDoc As New AutoDoc(cmdTransaction, cn_Temp)
                If AutoDoc.Invoice(LastInserted_RowID_In_NewMode_) = False Then
                    IsDone = False
                    Exit Try
                End If
            End If

            'حذف سند انبار موقت-------------
            If FormMode_ = Enums.FrmNewEditModes.NewMode AndAlso WhDocHTemp_ID_ > 0 Then
                ' The draft is deleted within the transaction only in new mode with a positive
                ' draft id. Delete_'s result does not feed IsDone.
                Dim WhDocHTemp As New WhDocHTemp(cmdTransaction, cn_Temp)
                WhDocHTemp.Delete_(WhDocHTemp_ID_)
            End If

            If PublicVariables.AppUserSettings_.AutomaticSettelAfterSaleReturn AndAlso _
               cboFix_WhDocType2_ID.SelectedValue = Enums.Fix_WhDocType2.ReturnBuy_CofferPayment AndAlso _
               PublicVariables.AppSettings_.PreventNegateCoffer Then
                ' The coffer balance is read after all postings inside the transaction, so it
                ' includes this document's cash settlement. A negative remainder sets the error
                ' description and rolls everything back.
                Dim Remainder As Decimal = Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer_ID, Enums.RemainderType.Creditor)
                If Remainder < 0 Then
                    PublicVariables.LastErrorDesc_ = "موجودی صندوق جهت تسویه نقدی اتوماتیک فاکتور کافی نمی باشد"
                    IsDone = False
                    Exit Try
                End If
            End If

        Catch ex As Exception
            IsDone = False
            ' After the message, Finally still rolls back and calls ClsGeneral.MsgLastError.
            Msg.Err(ex.Message, "خطا")
        Finally
            If IsDone = True Then
                cmdTransaction.Commit()
            Else
                cmdTransaction.Rollback()
                ClsGeneral.MsgLastError()
            End If
            ' The transaction reference is cleared once it has been either committed or rolled
            ' back.
            cmdTransaction = Nothing
        End Try

        Return IsDone

    End Function

#End Region

End Class
