' Saves edits to a stored warehouse document and loads a stored document back into this form.
' FormLoadEvents opens the shared connection cn_Temp and builds the temp tables. In Edit or View
' mode it then calls SHOW_INFO_, which fills the header controls from the saved row and copies its
' detail, increase and decrease rows into those temp tables for the grid to work on. UPDATE_ later
' writes everything back in one transaction on cn_Temp: it undoes the old stock effect, rewrites
' the header, replaces the child rows from the temp tables, then reapplies stock and posts prices,
' settlement and accounting. Any failed step rolls the whole transaction back.
Imports AmirLibrary
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer
Imports System.Data.SqlClient

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every step succeeded and the transaction was committed. Each step
    ''' reports failure by returning False, which sets IsSuccess and leaves through Exit Try. That
    ''' still runs the Finally block, so the rollback decision is made in one place.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        ' A discount percent of, say, "5" gives Percent. An empty or "0" field keeps NotDefined,
        ' since the numeric helper is given 0 as its fallback.
        Dim DiscountType As Fix_DiscountType = Fix_DiscountType.NotDefined
        If AmirValidation.Validating.GetNumericValue(txtDiscountPercent.Text, 0D) > 0 Then
            DiscountType = Fix_DiscountType.Percent
        End If
        ' -1 is the fallback when the user setting holds no usable coffer id. The same id is
        ' passed to the header update, the settlement and the coffer balance check.
        Dim Coffer_ID As Long = AmirValidation.Validating.GetNumericValue(AppUserSettings_.Coffer_ID, -1)

        ' Only sale and sale-return invoices with automatic settlement enabled get a settle
        ' amount, equal to the whole payable price. Other types keep 0, but the settlement step
        ' below never runs for them.
        Dim SettlePrice As Decimal = 0D
        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case Fix_WhDocType2.SaleInvoice
                If AppUserSettings_.AutomaticSettelAfterSale Then
                    SettlePrice = txtPayablePrice.Text
                End If
            Case Fix_WhDocType2.SaleReturnInvoice
                If AppUserSettings_.AutomaticSettelAfterSaleReturn Then
                    SettlePrice = txtPayablePrice.Text
                End If
        End Select

        ' IsSuccess starts True, so reaching the end of the Try without any step failing means
        ' commit.
        Dim IsSuccess As Boolean = True
        ' Every data object below is built on this transaction and cn_Temp. Their writes therefore
        ' commit or roll back together.
        Dim trn As SqlTransaction = cn_Temp.BeginTransaction()
        Try

            ' The grid's total row supplies the summed discount, tax and quantity-in-unit-price of
            ' all lines. Each falls back to 0 when its cell is empty.
            Dim TotalDiscountPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow().Cells("DiscountPrice").Value, 0D)
            Dim TotalTaxPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow().Cells("TaxPrice").Value, 0D)
            Dim TotalQuantityInUnitPrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow().Cells("QuantityInUnitPrice").Value, 0D)


            'ابتدا بایستی تغییرات انبار برای فاکتورهای ویرایش شده لغو شود
            Dim WhDocD As New Salesroom.WhDocD(trn, cn_Temp)
            ' This runs before the header and detail rows are replaced, while the old detail rows
            ' still exist. Fix_WhDocType1_ID_ is passed along with the document id.
            If Not WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_, Fix_WhDocType1_ID_) Then
                IsSuccess = False
                Exit Try
            End If

            ' TotalIncreasePrice and TotalDecreasePrice are read from the summary text boxes with
            ' 0 as fallback. They are stored with the header alongside the grid totals.
            Dim WhDocH As New Salesroom.WhDocH(trn, cn_Temp)
            Dim TotalIncreasePrice As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalIncrease.Text, 0D)
            Dim TotalDecreasePrice As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalDecrease.Text, 0D)

            ' Most amounts are passed as raw text box strings. Only the grid totals and the
            ' increase/decrease totals are converted to Decimal first.
            If Not WhDocH.Update_(RowID_, cboFix_WhDocType2_ID.SelectedValue, cboWarehouse_ID.SelectedValue, _
                                  DiscountType, Coffer_ID, _
                                  ucfPerson_ID.ReturnId, txtDocNo.Text, ucFDate.Value, txtDiscountPercent.Text, _
                                  txtDiscountPrice.Text, txtRowDesc.Text, txtTaxPercent.Text, txtTaxPrice.Text, _
                                  txtTotalPrice.Text, TotalDiscountPrice, TotalTaxPrice, _
                                  txtPayablePrice.Text, _
                                  txtReferenceValue.Text, TotalIncreasePrice, TotalDecreasePrice, TotalQuantityInUnitPrice) Then
                IsSuccess = False
                Exit Try
            End If

            ' The internal sort update runs before the detail rows are copied from the temp table.
            If Not Update_InternalSort(trn) Then
                IsSuccess = False
                Exit Try
            End If

            ' The detail, increase and decrease rows are rebuilt from the temp tables that
            ' SHOW_INFO_ filled and the grid edited.
            If Not Insert_INTO_WhDocD_From_TempWhDocD(trn, RowID_) Then
                IsSuccess = False
                Exit Try
            End If
            If Not Insert_INTO_WhDocHInvoiceIncrease_From_TempWhDocHInvoiceIncrease(trn, RowID_) Then
                IsSuccess = False
                Exit Try
            End If
            If Not Insert_INTO_WhDocHInvoiceDecrease_From_TempWhDocHInvoiceDecrease(trn, RowID_) Then
                IsSuccess = False
                Exit Try
            End If

            ' The cases match the SettlePrice calculation above, so the settle amount is only
            ' written when it was actually computed.
            Select Case cboFix_WhDocType2_ID.SelectedValue
                Case Fix_WhDocType2.SaleInvoice
                    If AppUserSettings_.AutomaticSettelAfterSale Then
                        If Not WhDocH.Update_SettlePrice(RowID_, SettlePrice, Coffer_ID) Then
                            IsSuccess = False
                            Exit Try
                        End If
                    End If
                Case Fix_WhDocType2.SaleReturnInvoice
                    If AppUserSettings_.AutomaticSettelAfterSaleReturn Then
                        If Not WhDocH.Update_SettlePrice(RowID_, SettlePrice, Coffer_ID) Then
                            IsSuccess = False
                            Exit Try
                        End If
                    End If
            End Select

            ' This is the counterpart of the reversal at the start. It is placed after the new
            ' detail rows are written, so stock follows the edited lines.
            If Not WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(RowID_, Fix_WhDocType1_ID_) Then
                IsSuccess = False
                Exit Try
            End If

            ' Purchase invoices can push their prices back into goods. Purchase and sale prices
            ' are updated separately, each behind its own application setting.
            If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.PurchaseInvoice Then
                If AppSettings_.IsChangePurchasePriceWithInvoice Then
                    If Not WhDocD.Update_PurchasePrice_From_PurchaseInvoice(RowID_) Then
                        IsSuccess = False
                        Exit Try
                    End If
                End If
            End If
            If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.PurchaseInvoice Then
                If AppSettings_.IsChangeSalePriceWithInvoice Then
                    If Not WhDocD.Update_SalePrice_From_PurchaseInvoice(RowID_) Then
                        IsSuccess = False
                        Exit Try
                    End If
                End If
            End If

            ' Only purchase, sale, other and sale-return invoices produce an accounting document.
            ' Conversion, consumption and the other types skip this step.
            If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.PurchaseInvoice _
            Or cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.SaleInvoice _
            Or cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.OtherInvoice _
            Or cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.SaleReturnInvoice _
            Then
                Dim AutoDoc As New Accounting.AutoDoc(trn, cn_Temp)
                If Not AutoDoc.Invoice(RowID_) Then
                    IsSuccess = False
                    Exit Try
                End If
            End If

            ' This check runs after the settlement was written inside the same transaction. When
            ' PreventNegateCoffer is on and the balance is negative, setting LastErrorDesc_ and
            ' failing undoes the settlement and every earlier step.
            If AppUserSettings_.AutomaticSettelAfterSaleReturn Then
                If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.SaleReturnInvoice Then
                    If AppSettings_.PreventNegateCoffer Then '-----  در این حالت آیا خرید با منفی شدن صندوق  مجاز می باشد
                        ' The balance is read through a static function that is given no
                        ' transaction.
                        Dim CofferPrice As Decimal = Salesroom.Functions.Get_LastRemainderAcc2(Fix_Acc2Type.Coffer, Coffer_ID, RemainderType.WithFactor)
                        If CofferPrice < 0 Then
                            LastErrorDesc_ = "موجودی صندوق جهت تسویه نقدی اتوماتیک فاکتور کافی نمی باشد"
                            IsSuccess = False
                            Exit Try
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' An unexpected exception is shown to the user here. The Finally block then also rolls
            ' back and calls MsgLastError.
            Msg.Err(ex.Message, "خطا")
            IsSuccess = False
        Finally
            ' Commit or rollback happens exactly once, whether the Try ended normally, by Exit Try
            ' or by an exception.
            If IsSuccess Then
                trn.Commit()
            Else
                trn.Rollback()
                ClsGeneral.MsgLastError()
            End If
            trn = Nothing
        End Try

        Return IsSuccess
    End Function

    ''' <summary>
    ''' Fills the header controls from the saved document with RowID_ and copies its child rows into
    ''' the temp tables for editing. Errors are not shown to the user; they are stored in
    ''' LastErrorDesc_ and written to the error log.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            ' This header object is created without a transaction, so the read is separate from
            ' the connection and transaction UPDATE_ uses.
            Dim WhDocH As New Salesroom.WhDocH
            Dim dt As New DataTable
            dt = WhDocH.Select_By_RowID(RowID_)

            ' When no row matches RowID_, the controls keep their current values. The temp table
            ' copies below still run.
            If dt.Rows.Count > 0 Then

                txtDocNo.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("DocNo"), "")
                txtReferenceValue.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("ReferenceValue"), "")
                ucFDate.Value = AmirValidation.Validating.GetStringValue(dt.Rows(0)("FDate"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowDesc"), "")
                ' The person control's ID is a Double, so the numeric value, or -1 when it is
                ' missing, is converted.
                ucfPerson_ID.ID = Convert.ToDouble(AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Person_ID"), -1))

                ' Money fields are shown with thousands grouping and no decimals. For example,
                ' 1234567.8 shows as "1,234,568" under comma grouping. Percent fields are shown as
                ' stored text.
                txtTotalPrice.Text = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("TotalPrice"), 0D).ToString("#,##0")
                txtDiscountPercent.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("DiscountPercent"), "")
                txtDiscountPrice.Text = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("DiscountPrice"), 0D).ToString("#,##0")
                txtTaxPercent.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("TaxPercent"), "")
                txtTaxPrice.Text = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("TaxPrice"), 0D).ToString("#,##0")
                txtPayablePrice.Text = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("PayablePrice"), 0D).ToString("#,##0")

                ' Setting SelectedValue here also determines the type name that FormLoadEvents
                ' puts into the window title right after this call.
                cboFix_WhDocType2_ID.SelectedValue = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Fix_WhDocType2_ID"), -1)
                cboWarehouse_ID.SelectedValue = AmirValidation.Validating.GetNumericValue(dt.Rows(0)("Warehouse_ID"), -1)

            End If

            dt.Dispose()
            WhDocH = Nothing
            ' The three copies fill the temp tables that the grid works on. UPDATE_ later copies
            ' those rows back into the real tables.
            Insert_INTO_TempWhDocD_From_WhDocD(RowID_)
            Insert_INTO_TempWhDocHInvoiceIncrease_From_WhDocHInvoiceIncrease(RowID_)
            Insert_INTO_TempWhDocHInvoiceDecrease_From_WhDocHInvoiceDecrease(RowID_)

        Catch ex As Exception
            ' Err.Description and Err.Number reflect the same exception that ex holds.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for its FormMode_: new, edit or view. It runs its steps in a set order:
    ''' connection and temp tables first, then combos, then mode-specific setup, then grid columns,
    ''' data and settings. IsFormLoad_Complete_ is set only if every step finishes without an
    ''' exception.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' cn_Temp is opened once here and stays open. The temp tables and the UPDATE_
            ' transaction both use it, so it must exist before the temp tables are created or any
            ' document is loaded.
            cn_Temp = New SqlConnection(CnString)
            cn_Temp.Open()

            Create_TempTable_WhDocD()
            Create_TempTable_WhDocHInvoiceIncrease()
            Create_TempTable_WhDocHInvoiceDecrease()

            txtSearchBarcode.MaxLength = 50
            txtDocNo.MaxLength = 20
            txtRowDesc.MaxLength = 500
            txtTaxPercent.MaxLength = 5
            txtDiscountPercent.MaxLength = 5
            txtDiscountPrice.MaxLength = 20
            ' Fill_Combo runs before the mode switch because the mode code reads
            ' cboFix_WhDocType2_ID.SelectedValue and Text.
            Set_InstanceNumber()

            Fill_Combo()
            Set_ucf_Properties()

            Select Case FormMode_
                Case FrmNewEditModes.NewInsert
                    ' A new document starts with today's Farsi date and a freshly generated
                    ' document number.
                    ucFDate.Value = AmirLibrary.FarsiDate.strFarsiDate
                    Show_NewDocNo()
                    btnNewDocNo.Enabled = True
                    Me.Text = "افزودن " & cboFix_WhDocType2_ID.Text
                    ' The document type drives the defaults. For example, sale invoices start with
                    ' the configured discount and tax percents, while sale-return invoices get no
                    ' special setup.
                    Select Case cboFix_WhDocType2_ID.SelectedValue
                        Case Fix_WhDocType2.PurchaseInvoice '----- فاکتور خرید
                            chkDefaultColorInPurchaseInvoice.Visible = True

                        Case Fix_WhDocType2.SaleInvoice '----- فاکتور فروش
                            txtDiscountPercent.Text = AppSettings_.DefaultDiscountPercent.ToString()
                            txtTaxPercent.Text = AppSettings_.DefaultTaxPercent.ToString

                            If AppSettings_.CanSaleMoreThanStock = True Then '----- اگر غیر در دسترس نباشد
                                Uc_GoodSelector1.OnlyShowGoodsHaveStock = True
                            End If

                        Case Fix_WhDocType2.OtherInvoice '----- حواله
                            If AppSettings_.CanSaleMoreThanStock = True Then '----- اگر غیر در دسترس نباشد
                                Uc_GoodSelector1.OnlyShowGoodsHaveStock = True
                            End If

                        Case Fix_WhDocType2.SaleReturnInvoice '----- فاکتور مرجوعی

                        Case Fix_WhDocType2.ConversionInvoice '----- فاکتور تبدیل
                            If AppSettings_.CanSaleMoreThanStock = True Then '----- اگر غیر در دسترس نباشد
                                Uc_GoodSelector1.OnlyShowGoodsHaveStock = True
                            End If
                    End Select

                    '----- if open form with "create a new invoice from current temp invoice", then it is set
                    If WhDocHTemp_ID_ > 0 Then SHOW_INFO_WhDocHTemp()

                    ' Edit mode hides the type combo so the type loaded by SHOW_INFO_ cannot be
                    ' changed.
                    Set_AutoComplete_Sourse()

                Case FrmNewEditModes.Edit
                    btnSaveAndNew.Enabled = False
                    btnNewInvoice.Visible = False
                    btnEditInvoices.Visible = False
                    cboFix_WhDocType2_ID.Visible = False

                    SHOW_INFO_()
                    Me.Text = "ویرایش " & cboFix_WhDocType2_ID.Text

                    Set_AutoComplete_Sourse()

                ' View mode disables or hides every control that could change the document. It
                ' still loads the data through SHOW_INFO_ so it can be shown and printed.
                Case FrmNewEditModes.View
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    btnPrint.Text = "چاپ"
                    ucfPerson_ID.ButtonEnabled = False
                    txtDiscountPercent.ReadOnly = True
                    txtDiscountPrice.ReadOnly = True
                    txtDiscountPercent.BackColor = SystemColors.Info
                    txtDiscountPrice.BackColor = SystemColors.Info
                    txtDiscountPercent.TabStop = False
                    txtDiscountPrice.TabStop = False
                    cboFix_WhDocType2_ID.Visible = False
                    cboWarehouse_ID.Enabled = False
                    btnNewInvoice.Visible = False
                    btnEditInvoices.Visible = False
                    btnSelectAll.Enabled = False
                    btnDelete.Enabled = False
                    txtSearchBarcode.Enabled = False
                    Uc_GoodSelector1.Visible = False
                    cboFix_GoodType.Visible = False
                    btnNewGood.Enabled = False
                    btnEditGood.Visible = False
                    ' Removing the button from the unit column stops the user from opening the
                    ' unit picker in view mode.
                    GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton

                    SHOW_INFO_()
                    Me.Text = "مشاهده " & cboFix_WhDocType2_ID.Text

            End Select

            ' MinimumSize is taken from the form's size at this point, after the mode-specific
            ' setup, so the form cannot shrink below it.
            SetFormModeProperties()

            MinimumSize = Size

            ' This is evaluated after SHOW_INFO_, so in Edit and View it uses the loaded
            ' document's type. Only purchase invoices show the sale unit price column.
            Select Case cboFix_WhDocType2_ID.SelectedValue
                Case Fix_WhDocType2.PurchaseInvoice '----- فاکتور خرید
                    GridEX1.CurrentTable.Columns("SaleUnitPrice").Visible = True

                Case Fix_WhDocType2.ConversionInvoice, _
                     Fix_WhDocType2.ScrapingInvoice, _
                     Fix_WhDocType2.CustomerPurchaseInvoice
                    '----- فاکتور تبدیل    '----- فاکتور کاسر    '----- فاکتور خرید مشتری
                    btnNewPerson.Visible = False
                    ' These types hide the discount, tax and quantity-in-unit-price columns and
                    ' the summary panel. Setting ShowInFieldChooser to False keeps the user from
                    ' bringing the columns back through the grid's field chooser.
                    btnEditPerson.Visible = False

                    With GridEX1.CurrentTable.Columns
                        .Item("DiscountPercent").Visible = False
                        .Item("DiscountPercent").ShowInFieldChooser = False
                        .Item("DiscountPrice").Visible = False
                        .Item("DiscountPrice").ShowInFieldChooser = False

                        .Item("TaxPercent").Visible = False
                        .Item("TaxPercent").ShowInFieldChooser = False
                        .Item("TaxPrice").Visible = False
                        .Item("TaxPrice").ShowInFieldChooser = False

                        .Item("QuantityInUnitPrice").Visible = False
                        .Item("QuantityInUnitPrice").ShowInFieldChooser = False
                    End With

                    Panel_Summorize.Visible = False

                Case Fix_WhDocType2.ConsumptionInvoice, _
                     Fix_WhDocType2.MassAveerageInvoice, _
                     Fix_WhDocType2.FIFOInvoice, _
                     Fix_WhDocType2.EndFirstInvoice
                    '----- فاکتور مصرفی     '- سند میانگین جرم کالاهای آخر دوره  '----- سند اول دوره
                    btnNewPerson.Visible = False
                    ' These types also hide the unit price and total price columns, so their grid
                    ' shows no money columns at all.
                    btnEditPerson.Visible = False

                    With GridEX1.CurrentTable.Columns
                        .Item("DiscountPercent").Visible = False
                        .Item("DiscountPercent").ShowInFieldChooser = False
                        .Item("DiscountPrice").Visible = False
                        .Item("DiscountPrice").ShowInFieldChooser = False

                        .Item("TaxPercent").Visible = False
                        .Item("TaxPercent").ShowInFieldChooser = False
                        .Item("TaxPrice").Visible = False
                        .Item("TaxPrice").ShowInFieldChooser = False

                        .Item("UnitPrice").Visible = False
                        .Item("UnitPrice").ShowInFieldChooser = False
                        .Item("TotalPrice").Visible = False
                        .Item("TotalPrice").ShowInFieldChooser = False

                        .Item("QuantityInUnitPrice").Visible = False
                        .Item("QuantityInUnitPrice").ShowInFieldChooser = False
                    End With

                    Panel_Summorize.Visible = False

            End Select

            ' Fill_Grid runs after the column visibility is set and after the temp tables were
            ' filled by SHOW_INFO_ in Edit and View modes.
            Fill_Grid()
            SetUserAccess()
            LoadSettings()

            ' Only reached when nothing above threw an exception. On failure the flag keeps its
            ' previous value and the error goes to LastErrorDesc_ and the log.
            IsFormLoad_Complete_ = True
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

End Class
