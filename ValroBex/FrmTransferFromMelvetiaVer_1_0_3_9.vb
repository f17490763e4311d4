' Copies data from a source SQL Server database, named by the connection string typed into
' txtConnStringSource, into the destination database at PublicVariables.CnString. The data moves
' in stages: persons, goods, expense types, receipt, payment and expense documents, then invoices
' with their detail rows, stock and price updates and accounting vouchers. The Get_ helpers read
' the source, each on its own short-lived connection under READ UNCOMMITTED. The Transfer
' functions write through SR_DatabaseLayer objects that share one destination connection and
' transaction. Later stages find rows inserted by earlier ones through Get_RowID_By_ConvertRowID
' and the raw source AccID, so the order of the stages matters. Errors reach the user through
' PublicVariables.LastErrorDesc_, which each stage clears at its start and shows in a message box
' at its end.
Imports System.Data.SqlClient
Imports SR_Common
Imports SR_Common.Enums
Imports AmirLibrary.AmirValidation
Imports AmirLibrary
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting

''' <summary>
''' State is shared through the form's controls (txtConnStringSource, txtInfo, txtOperation,
''' ProgressBarX1, ProgressBarX2) and through PublicVariables.CnString and
''' PublicVariables.LastErrorDesc_, not through fields declared here.
''' </summary>
Public Class FrmTransferFromMelvetiaVer_1_0_3_9

    ''' <summary>
    ''' Loading the form only writes the notice text into txtInfo. Neither database is touched until
    ''' btnDo1 is clicked.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormLoadEvents()
    End Sub

    ''' <summary>
    ''' Runs Transfer_1 to Transfer_5 in a fixed order and adds one success or failure line per
    ''' stage to txtInfo. A failed stage does not stop the stages after it. Each stage opens its own
    ''' connection, so the next stage runs against whatever the earlier stages committed. The order
    ''' matters because the document and invoice stages look up persons, goods and expense types
    ''' that the earlier stages inserted.
    ''' </summary>
    Private Sub btnDo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDo1.Click

        Try
            ' The button is disabled for the run, and the source string is made read-only so every
            ' Get_ helper in the run reads the same source. The string is unlocked again at the
            ' end, but this handler does not re-enable the button.
            btnDo1.Enabled = False
            txtConnStringSource.ReadOnly = True

            ' Clearing txtInfo removes the notice written at load, so after the run the box holds
            ' only this run's results.
            txtOperation.Visible = True
            txtOperation.Text = ""
            txtInfo.Text = ""

            ' Stage 1, persons. Transfer_1 shows its own error box, if there is one, before it
            ' returns, so that box appears before this result line is added.
            If Transfer_1() Then
                txtInfo.AppendText("عملیات انتقال اطلاعات اشخاص با موفقیت انجام شد" & vbCrLf)
            Else
                txtInfo.AppendText("عملیات انتقال اطلاعات اشخاص شکست خورد" & vbCrLf)
            End If
            ' Stage 2, goods. It runs even if stage 1 failed, because it opens a separate
            ' connection and transaction.
            If Transfer_2() Then
                txtInfo.AppendText("عملیات انتقال اطلاعات کالاها با موفقیت انجام شد" & vbCrLf)
            Else
                txtInfo.AppendText("عملیات انتقال اطلاعات کالاها شکست خورد" & vbCrLf)
            End If
            ' Stage 3, expense types. Stage 4 resolves the debit side of its expense documents
            ' against these rows.
            If Transfer_3() Then
                txtInfo.AppendText("عملیات انتقال اطلاعات انواع هزینه ها با موفقیت انجام شد" & vbCrLf)
            Else
                txtInfo.AppendText("عملیات انتقال اطلاعات انواع هزینه ها شکست خورد" & vbCrLf)
            End If
            ' Stage 4, the receipt, payment and expense documents. Their person and expense type
            ' sides are looked up among the rows committed by stages 1 and 3.
            If Transfer_4() Then
                txtInfo.AppendText("عملیات انتقال اطلاعات اسناد امورمالی با موفقیت انجام شد" & vbCrLf)
            Else
                txtInfo.AppendText("عملیات انتقال اطلاعات اسناد امورمالی شکست خورد" & vbCrLf)
            End If
            ' Stage 5, invoices. This stage commits one invoice at a time, so a failure message
            ' here can still leave earlier invoices in the destination.
            If Transfer_5() Then
                txtInfo.AppendText("عملیات انتقال اطلاعات فاکتورها با موفقیت انجام شد" & vbCrLf)
            Else
                txtInfo.AppendText("عملیات انتقال اطلاعات فاکتورها شکست خورد" & vbCrLf)
            End If

        Catch ex As Exception

        Finally

        End Try

        ' Reached after the Try in every case. An exception inside the Try skips the stages that
        ' follow it, but the operation label is still hidden and the connection string is still
        ' unlocked.
        txtOperation.Visible = False
        txtConnStringSource.ReadOnly = False

    End Sub

    Private Sub btnDo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDo2.Click

    End Sub


    ''' <summary>
    ''' Writes the notice shown before a run. It says to read it first, that the run may take up to
    ''' several hours, that the program must not be closed during it, and that the run must not be
    ''' repeated once the success message has appeared. Repeating a run would call every Insert_
    ''' again over the same source rows.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            With txtInfo
                .AppendText("قبل از شروع عملیات مطالب زیر را بخوانید" + vbCrLf)
                .AppendText(vbCrLf)
                .AppendText("این عملیات ممکن است حتی تا چند ساعت زمان بر باشد لطفآ صبور باشید" + vbCrLf)
                .AppendText("به هیچ عنوان در حین عملیات از نرم افزار خارج نشوید" + vbCrLf)
                .AppendText("اگر پیغام عملیات با موفقیت انجام شد را دیدید به هیچ عنوان عملیات را تکرار نکنید" + vbCrLf)
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does the work of all stages in one method and one destination transaction. The order is
    ''' persons, goods, expense types, invoices, and then the receipt, payment and expense
    ''' documents. Commit is the last statement in the Try. Any failed insert (GoTo Line2) or
    ''' exception therefore leaves everything done in this call uncommitted, and closing the
    ''' connection at Line2 rolls it back. The invoices come before the simple documents here, which
    ''' is not the order btnDo1 uses.
    ''' </summary>
    Private Function Transfer() As Boolean

        ' Cleared first, so the message box at the end shows only an error recorded during this
        ' call, for example by a Get_ helper just before it rethrows.
        PublicVariables.LastErrorDesc_ = ""

        ' Writes go to PublicVariables.CnString. The source is read through connections that the
        ' Get_ helpers open themselves, so source reads are not part of this transaction.
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            ' Every SR_DatabaseLayer object below is built with this transaction and connection.
            ' Their inserts, document-number requests and lookups therefore commit or roll back
            ' together.
            Dim Tran As SqlTransaction = Cn.BeginTransaction

            Dim WhDocH As New SR_DatabaseLayer.Salesroom.WhDocH(Tran, Cn)
            Dim WhDocD As New SR_DatabaseLayer.Salesroom.WhDocD(Tran, Cn)
            Dim Person As New SR_DatabaseLayer.Salesroom.Person(Tran, Cn)
            Dim Good As New SR_DatabaseLayer.Salesroom.Good(Tran, Cn)
            ' A second WhDocD object on the same transaction. In this method it is used for the
            ' stock and purchase-price updates that follow an invoice's detail rows.
            Dim WhDocD_After As New SR_DatabaseLayer.Salesroom.WhDocD(Tran, Cn)
            Dim SimpleDoc As New SR_DatabaseLayer.Salesroom.SimpleDoc(Tran, Cn)
            Dim AutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(Tran, Cn)
            Dim ExpenseType As New SR_DatabaseLayer.Salesroom.ExpenseType(Tran, Cn)

            ' Persons stage. Maximum is set to the row count and each finished row adds one, so a
            ' complete pass ends with Value equal to Maximum.
            Dim ACC3_Persons As DataTable = Get_Acc3_Persons()
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات اشخاص ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                ' Num1 picks the remainder type: 0 gives BeforeProjectActivity, 1 gives
                ' HisAccounted, and any other value gives AfterProjectActivity. That includes the
                ' -1 fallback for a missing Num1.
                Dim Remtype As SR_Common.Enums.Fix_PersonRemainderType
                Dim RemtypeValue As Integer
                RemtypeValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Num1"), -1)

                Remtype = SR_Common.Enums.Fix_PersonRemainderType.AfterProjectActivity
                If RemtypeValue = 0 Then
                    Remtype = SR_Common.Enums.Fix_PersonRemainderType.BeforeProjectActivity
                ElseIf RemtypeValue = 1 Then
                    Remtype = SR_Common.Enums.Fix_PersonRemainderType.HisAccounted


                End If

                With Person
                    Dim AccID As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")
                    Dim AccName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccName"), "")

                    ' A code or name that already exists in the destination gets the row index
                    ' appended. For example, AccID "1001" at row 7 becomes "10017".
                    If .IsUnique_RowCode(AccID) = False Then
                        AccID = AccID + i.ToString
                    End If
                    If .IsUnique_RowName(AccName) = False Then
                        AccName = AccName + i.ToString
                    End If

                    ' Arguments: a leading 1, the optional second argument left out, the remainder
                    ' type, the possibly suffixed code and name, and INFO1, INFO4, INFO3, INFO5,
                    ' INFO6, INFO7, INFO9, INFO8, INFO2 in that order. Then come today's Persian
                    ' date, Mon1 (fallback 0) and Des. The raw AccID goes last, and later stages
                    ' find this person by that raw value.
                    If .Insert_(1, , Remtype, AccID, AccName, _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO1"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO4"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO3"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO5"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO6"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO7"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO9"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO8"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO2"), ""), _
                                    AmirLibrary.FarsiDate.strFarsiDate, _
                                    AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Mon1"), 0), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), , _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        ' Leaving the Try with GoTo still runs the Finally. The transaction is
                        ' neither committed nor rolled back here; it is dropped when Line2 closes
                        ' the connection.
                        GoTo Line2

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                ' Lets the form repaint the progress bar and labels between rows. The disabled
                ' btnDo1 prevents a second run from starting while this one is pumping messages.
                My.Application.DoEvents()
            Next

            ' Goods stage. It reuses ACC3_Persons for the Acc3 rows joined with KALA.
            ACC3_Persons = Get_Acc3_Kalas()
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات کالاها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1
                ' GoodTy is passed to Insert_ twice, as its second and third arguments, and the
                ' good kind is fixed to non_material.
                Dim GoodTy As Long = 6 'اشتباه نشود این کالا است اما موجود و خدمات گرفته شود و در آنها هرنوع کاری بکنید فرق مهمی نمی کند
                Dim UID As Guid = Functions.Get_UniqueIdentifier


                With Good
                    Dim RowCode As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("BarCode"), "")
                    Dim RowName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("KName"), "")

                    ' BarCode and KName are checked for uniqueness only within the non_material
                    ' kind. A clash appends the row index, so BarCode "12345" at row 3 becomes
                    ' "123453".
                    If .IsUnique_RowCode(RowCode, Enums.Fix_GoodType.non_material) = False Then
                        RowCode = RowCode + i.ToString
                    End If
                    If .IsUnique_RowName(RowName, Enums.Fix_GoodType.non_material) = False Then
                        RowName = RowName + i.ToString
                    End If

                    ' After code and name come two empty strings, 0, FeeForosh (fallback 0), Des,
                    ' the new identifier, two omitted optionals and two zeros. The raw Acc3 AccID
                    ' goes last so invoice details can find this good through
                    ' Good.Get_RowID_By_ConvertRowID.
                    If .Insert_(, GoodTy, GoodTy, Enums.Fix_GoodType.non_material, RowCode, RowName, _
                                       "", "", 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("FeeForosh"), 0), AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), UID, , , 0, 0, AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        GoTo Line2

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()
            Next

            ' Expense types are taken from the Acc2 rows whose Acc1ID is 145. The Integer is
            ' converted to "145" for the String parameter.
            ACC3_Persons = Get_Acc2(145)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات انواع هزینه ها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                With ExpenseType
                    ' Only the name and the raw AccID are passed, and this stage adds no
                    ' uniqueness suffix. An insert that returns False abandons the whole
                    ' transaction.
                    If .Insert_(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccName"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        GoTo Line2

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()
            Next

            ' Invoices stage. Each header is read from the source and its detail rows are fetched
            ' separately, keyed by the source RowId.
            Dim Invoices As DataTable = Get_Invoices()
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = Invoices.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات فاکتورها ..."

            ' Declared once outside the loop and reset at the top of every iteration, so no value
            ' from the previous invoice carries into the next header.
            Dim InvoiceTyValue As Integer
            Dim InvoiceTy As Fix_WhDocType1
            Dim InvoiceTy2 As Fix_WhDocType2
            Dim Purchasing As Long
            Dim PurchasingType As Fix_DiscountType
            Dim StoreID As Long
            Dim NewInvoiceNo As Long
            Dim PersonID As Long
            Dim InvoiceDate As String
            Dim TakhPerValue As Decimal
            Dim MainPersonTakhPerDic As Decimal
            Dim MainPersonTakhTotDic As Decimal
            Dim MainPersonPaidDic As Decimal
            Dim MainPersonChequeDic As Decimal
            Dim MainPersonTaxPerDic As Decimal
            Dim MainPersonTaxValueDic As Decimal
            Dim MainPersonAddCostDic As Decimal
            Dim Stotal As Decimal
            Dim Remaind As Decimal
            Dim FaktorNumber As String
            Dim RialPaidValue As Decimal
            Dim RialTotalValue As Decimal
            Dim Tafzil As String
            Dim MainPersonTotDic As Decimal

            For i As Integer = 0 To Invoices.Rows.Count - 1

                ' Assigning Nothing to an enum or Decimal gives its zero value. Each iteration
                ' therefore starts with the type enums, the discount type and the totals at 0,
                ' Purchasing and StoreID at 1, and PersonID and NewInvoiceNo at -1.
                InvoiceTy = Nothing
                InvoiceTy2 = Nothing
                Purchasing = 1
                PurchasingType = Nothing
                StoreID = 1
                PersonID = -1
                NewInvoiceNo = -1
                InvoiceDate = ""
                MainPersonTakhPerDic = Nothing
                Stotal = Nothing
                Remaind = Nothing
                FaktorNumber = ""
                MainPersonTaxPerDic = Nothing
                MainPersonTaxValueDic = Nothing
                MainPersonTotDic = Nothing
                MainPersonPaidDic = Nothing
                MainPersonChequeDic = Nothing
                MainPersonTakhTotDic = Nothing
                Tafzil = ""
                MainPersonAddCostDic = Nothing
                RialPaidValue = Nothing
                RialTotalValue = Nothing

                ' A missing InvoiceTyID falls back to -1, which lands in Case Else.
                InvoiceTyValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("InvoiceTyID"), -1)

                ' Source type 1 becomes Purchase/Input_Warehouse, 2 becomes
                ' FactorEmptingFee/Output_Warehouse, 3 becomes FactorFeeEntrance/Output_Warehouse
                ' and 4 becomes sold/Input_Warehouse. Any other value skips the row without
                ' creating a document or advancing the progress bar.
                Select Case InvoiceTyValue

                    Case 1
                        InvoiceTy2 = Fix_WhDocType2.Purchase
                        InvoiceTy = Fix_WhDocType1.Input_Warehouse

                    Case 2 'جایزه
                        InvoiceTy2 = Fix_WhDocType2.FactorEmptingFee
                        InvoiceTy = Fix_WhDocType1.Output_Warehouse

                    Case 3
                        InvoiceTy2 = Fix_WhDocType2.FactorFeeEntrance
                        InvoiceTy = Fix_WhDocType1.Output_Warehouse

                    Case 4
                        InvoiceTy2 = Fix_WhDocType2.sold
                        InvoiceTy = Fix_WhDocType1.Input_Warehouse

                    Case Else

                        Continue For

                End Select

                ' A positive TakhPer selects DiscountPercent. Zero, a negative value or a missing
                ' column (fallback 0) selects Free. The same TakhPer is stored below as the
                ' header's percent value.
                TakhPerValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhPer"), 0)

                If TakhPerValue > 0 Then
                    PurchasingType = Fix_DiscountType.DiscountPercent

                Else
                    PurchasingType = Fix_DiscountType.Free

                End If
                ' The new document number is requested per document type from the destination,
                ' inside this transaction, before the header is inserted.
                NewInvoiceNo = WhDocH.Get_New_DocNo(InvoiceTy2)

                InvoiceDate = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("FDate"), "")
                MainPersonTakhPerDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhPer"), 0)

                ' Stotal is filled from TakhTot, Remaind from CashTot, and FaktorNumber from the
                ' source Des column.
                Stotal = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhTot"), 0)
                Remaind = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("CashTot"), 0)

                FaktorNumber = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("Des"), "")

                MainPersonTaxPerDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("Tax_Per"), 0)
                MainPersonTaxValueDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("Tax_Tot"), 0)

                ' The invoice total is the SUM of Tot over the invoice's source detail rows. An
                ' invoice without detail rows gives 0, and so does a failed read, because
                ' Get_InvoiceDet_SUM_Tot_ returns 0 in that case.
                MainPersonTotDic = Get_InvoiceDet_SUM_Tot_(AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("RowId"), -1))
                ' Example: detail total 1,000,000, Tax_Tot 90,000 and TakhTot 50,000 give
                ' (1,000,000 + 90,000) - 50,000 = 1,040,000.
                MainPersonTakhTotDic = (MainPersonTotDic + MainPersonTaxValueDic) - Stotal

                ' Example: Reference "R12" and InvoiceNo 345 give "R12-ش فاکتور : 345". A missing
                ' InvoiceNo shows -1.
                Tafzil = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("Reference"), "") + "-ش فاکتور : " & AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("InvoiceNo"), -1)
                RialTotalValue = MainPersonTotDic

                ' The person is looked up by the raw PersonAccID that the persons stage passed
                ' last to Insert_. A result of -1 means not found, and the single account is then
                ' copied from source Acc3 in this transaction.
                PersonID = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))
                If PersonID = -1 Then

                    Dim Acc3R As DataTable = Get_Acc3(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))

                    ' If the account is missing from the source too, or Get_Acc3 failed and
                    ' returned an empty table, PersonID stays -1 and the header is still inserted
                    ' with it.
                    If Acc3R.Rows.Count > 0 Then

                        Dim Remtype As SR_Common.Enums.Fix_PersonRemainderType
                        Dim RemtypeValue As Integer

                        RemtypeValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("Num1"), -1)

                        Remtype = SR_Common.Enums.Fix_PersonRemainderType.AfterProjectActivity
                        If RemtypeValue = 0 Then
                            Remtype = SR_Common.Enums.Fix_PersonRemainderType.BeforeProjectActivity
                        ElseIf RemtypeValue = 1 Then
                            Remtype = SR_Common.Enums.Fix_PersonRemainderType.HisAccounted

                        End If

                        Dim AccID As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccID"), "")
                        Dim AccName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccName"), "")
                        ' The suffix here is the invoice's row index i, not the account's position
                        ' in Acc3.
                        If Person.IsUnique_RowCode(AccID) = False Then
                            AccID += i.ToString
                        End If
                        If Person.IsUnique_RowName(AccName) = False Then
                            AccName += i.ToString
                        End If

                        With Person
                            If .Insert_(1, , Remtype, AccID, AccName, _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO1"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO4"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO3"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO5"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO6"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO7"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO9"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO8"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO2"), ""), _
                                       AmirLibrary.FarsiDate.strFarsiDate, _
                                       AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("Mon1"), 0), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("Des"), ""), , _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccID"), "")) = False Then

                                GoTo line2

                            End If

                            ' Reads the new person's RowID through the same Person object, which
                            ' works on this transaction.
                            PersonID = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))

                        End With
                    End If
                End If

                ' A fresh identifier is stored with the header so its RowID can be found right
                ' after the insert.
                Dim St_ID As String = Functions.Get_UniqueIdentifier.ToString

                With WhDocH
                    Dim NewWhDocHId As Long
                    ' Purchasing and StoreID are fixed at 1. MainPersonPaidDic,
                    ' MainPersonChequeDic, MainPersonAddCostDic and RialPaidValue keep the 0 from
                    ' the reset, and RialTotalValue equals the detail total.
                    If .Insert_(InvoiceTy, InvoiceTy2, Purchasing, PurchasingType, StoreID, PersonID, NewInvoiceNo, InvoiceDate, MainPersonTakhPerDic, Stotal, Remaind, FaktorNumber, _
                                MainPersonTaxPerDic, MainPersonTaxValueDic, MainPersonTotDic, MainPersonPaidDic, MainPersonChequeDic, MainPersonTakhTotDic, Tafzil, MainPersonAddCostDic, RialPaidValue, RialTotalValue, St_ID) = False Then

                        GoTo Line2

                    End If
                    ' NewWhDocHId ties every detail row and the later stock, price and voucher
                    ' calls to this header.
                    NewWhDocHId = Functions.Get_RowID_By_UniqueIdentifierValue("WhDocH", St_ID)

                    ' Detail rows are fetched from the source by the source invoice RowId, not by
                    ' the new destination header ID.
                    Dim InvoiceDet As DataTable = Get_InvoiceDet(AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("RowId"), -1))

                    For j As Integer = 0 To InvoiceDet.Rows.Count - 1
                        Dim GoodHamrahID As Long = -1
                        Dim GoodHamrahCode_Amir As Long = 6
                        ' The good is found by the raw KalaAccID that the goods stage passed last
                        ' to Insert_. A result of -1 triggers copying that one good from source
                        ' Acc3 joined with KALA.
                        GoodHamrahID = Good.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                        If GoodHamrahID = -1 Then

                            Dim Acc3R As DataTable = Get_Acc3_Kala(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                            If Acc3R.Rows.Count > 0 Then

                                Dim GoodTy As Long = 6 'اشتباه نشود این کالا است اما موجود و خدمات گرفته شود و در آنها هرنوع کاری بکنید فرق مهمی نمی کند

                                Dim UID As Guid = Functions.Get_UniqueIdentifier
                                With Good
                                    Dim RowCode As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("BarCode"), "")
                                    Dim RowName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("KName"), "")

                                    If .IsUnique_RowCode(RowCode, Enums.Fix_GoodType.non_material) = False Then
                                        ' As with persons, the suffix uses the invoice index i.
                                        ' Two goods added for the same invoice therefore get the
                                        ' same suffix.
                                        RowCode = RowCode + i.ToString
                                    End If
                                    If .IsUnique_RowName(RowName, Enums.Fix_GoodType.non_material) = False Then
                                        RowName = RowName + i.ToString
                                    End If

                                    If .Insert_(, GoodTy, GoodTy, Enums.Fix_GoodType.non_material, RowCode, RowName, _
                                                   "", "", 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("FeeForosh"), 0), AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("Des"), ""), UID, , , 0, 0, AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), "")) = False Then

                                        GoTo Line2

                                    End If
                                    ' Reads the new good's RowID again by the raw KalaAccID,
                                    ' through the Good object on this transaction.
                                    GoodHamrahID = Good.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                                End With


                            End If
                        End If
                        With WhDocD
                            ' Each line gets the header ID and the good ID, which is still -1 if
                            ' the good was found in neither database. It also gets the fixed
                            ' GoodHamrahCode_Amir value and Free discount. TInput, TOutput and Fee
                            ' fall back to -1, then come four zeros, and Des is read as a number
                            ' with fallback -1.
                            If .Insert_Melvetia_Convert( _
                             NewWhDocHId, GoodHamrahID, GoodHamrahCode_Amir, Fix_DiscountType.Free, AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("TInput"), -1), AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("TOutput"), -1), _
                             AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("Fee"), -1), 0, 0, 0, 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("Des"), -1)) = False Then

                                GoTo Line2

                            End If
                        End With

                    Next
                    ' These calls take the whole header by ID, so they run only after every detail
                    ' row is inserted. The stock update uses InvoiceTy for direction, and the
                    ' purchase-price update runs only for Purchase documents.
                    With WhDocD_After
                        If .Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(NewWhDocHId, InvoiceTy) = False Then

                            GoTo Line2

                        End If
                        If InvoiceTy2 = Fix_WhDocType2.Purchase Then
                            If .Update_PurchasePrice_From_PurchaseInvoice(NewWhDocHId) = False Then

                                GoTo Line2

                            End If
                        End If
                    End With

                    With AutoDoc
                        ' Every type that gets past the Select Case is one of these four, so the
                        ' voucher call is made for every invoice that reaches this point.
                        If InvoiceTy2 = Fix_WhDocType2.Purchase Or InvoiceTy2 = Fix_WhDocType2.FactorEmptingFee Or InvoiceTy2 = Fix_WhDocType2.FactorFeeEntrance Or InvoiceTy2 = Fix_WhDocType2.sold Then
                            If .Invoice(NewWhDocHId) = False Then

                                GoTo Line2

                            End If
                        End If
                    End With

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With
                My.Application.DoEvents()
            Next

            ' Simple documents come after invoices in this method. Source type 10 becomes
            ' ReceiveFromPerson, 11 becomes CurrencyPayment and 1 becomes ExpenseDeclaration.
            ACC3_Persons = Get_Store_Simple_Docs(10)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات دریافت از طرف حسابها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                ' For receipts the debit side is fixed at 1, and the credit side is the person
                ' found by the raw AccID_Bes.
                Dim BedCodeArc As Long = -1
                Dim PersonBesCode As Long = -1
                BedCodeArc = 1

                PersonBesCode = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bes"), ""))

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    ' Get_New_DocNo is evaluated as an argument, so each row takes its number just
                    ' before its own insert. The uuid is stored with the document so its RowID can
                    ' be found afterwards.
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.ReceiveFromPerson, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.ReceiveFromPerson), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 BedCodeArc, PersonBesCode, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                ' The RowID found by uuid is passed to AutoDoc.SimpleDoc, which is only called
                ' after the insert succeeded. False from either call abandons the whole
                ' transaction.
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()

            Next
            ' Payments: the debit side is the person found by AccID_Bed and the credit side is
            ' fixed at 1.
            ACC3_Persons = Get_Store_Simple_Docs(11)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات پرداخت به طرف حسابها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim PersonBedCode As Long = -1
                Dim BesCodeArc As Long = -1

                PersonBedCode = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bed"), ""))
                BesCodeArc = 1

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.CurrencyPayment, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.CurrencyPayment), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 PersonBedCode, BesCodeArc, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()

            Next
            ' Expense documents: the debit side is an expense type instead of a person, and the
            ' credit side is again fixed at 1.
            ACC3_Persons = Get_Store_Simple_Docs(1)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات اسناد هزینه های پرداختی ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim ExpenseBedCode As Long = -1
                Dim BesCodeArc As Long = -1

                ' Expense types are found by the raw Acc2 AccID that the expense type stage passed
                ' to Insert_.
                ExpenseBedCode = ExpenseType.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bed"), ""))
                BesCodeArc = 1

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.ExpenseDeclaration, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.ExpenseDeclaration), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 ExpenseBedCode, BesCodeArc, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()

            Next


            ' The single commit for all stages of this method. Nothing done in this call is kept
            ' unless execution gets here.
            Tran.Commit()

            IsSuccess = True

        Catch ex As Exception

        Finally
            ' The Finally runs on a normal exit, after an exception and when a GoTo leaves the
            ' Try, so both progress bars are hidden on every path.
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
' Shared exit for success, a failed insert and an exception. Closing a connection that still has
' an uncommitted transaction rolls that transaction back.
Line2:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        ' Any error text recorded during this call is shown before the result is returned, for
        ' example by a Get_ helper before it rethrew.
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' Copies the source Acc3 rows with Acc3TypeID 1 into destination persons, in one transaction
    ''' that is committed only after every row has been inserted. The first failed insert or
    ''' exception leaves none of them in the destination.
    ''' </summary>
    Private Function Transfer_1() As Boolean

        PublicVariables.LastErrorDesc_ = ""

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            Dim Tran As SqlTransaction = Cn.BeginTransaction

            Dim Person As New SR_DatabaseLayer.Salesroom.Person(Tran, Cn)

            ' If the source read fails, Get_Acc3_Persons keeps the error text and rethrows, so the
            ' step ends in the Catch below with nothing committed, shows the error and reports
            ' failure.
            Dim ACC3_Persons As DataTable = Get_Acc3_Persons()
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات اشخاص ..."

            ' Row index i is used for the progress step and for any uniqueness suffix, so the
            ' suffix depends on the order in which Get_Acc3_Persons returns the rows.
            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim Remtype As SR_Common.Enums.Fix_PersonRemainderType
                Dim RemtypeValue As Integer
                RemtypeValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Num1"), -1)

                ' Default first, then the overrides: Num1 = 0 gives BeforeProjectActivity, Num1 =
                ' 1 gives HisAccounted, and anything else, including the -1 for a missing value,
                ' keeps AfterProjectActivity.
                Remtype = SR_Common.Enums.Fix_PersonRemainderType.AfterProjectActivity
                If RemtypeValue = 0 Then
                    Remtype = SR_Common.Enums.Fix_PersonRemainderType.BeforeProjectActivity
                ElseIf RemtypeValue = 1 Then
                    Remtype = SR_Common.Enums.Fix_PersonRemainderType.HisAccounted


                End If

                With Person
                    Dim AccID As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")
                    Dim AccName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccName"), "")

                    ' A clashing code or name gets i appended. For example, name "Store" at i = 12
                    ' becomes "Store12". The suffixed value is not checked a second time.
                    If .IsUnique_RowCode(AccID) = False Then
                        AccID = AccID + i.ToString
                    End If
                    If .IsUnique_RowName(AccName) = False Then
                        AccName = AccName + i.ToString
                    End If

                    ' The raw AccID is passed last, apart from the possibly suffixed code. Stages
                    ' 4 and 5 find persons by that raw value through Get_RowID_By_ConvertRowID.
                    If .Insert_(1, , Remtype, AccID, AccName, _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO1"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO4"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO3"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO5"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO6"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO7"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO9"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO8"), ""), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("INFO2"), ""), _
                                    AmirLibrary.FarsiDate.strFarsiDate, _
                                    AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Mon1"), 0), _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), , _
                                    AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        ' Jumps past Commit. The Finally still runs, and Line1 closes the
                        ' connection, which drops the uncommitted inserts.
                        GoTo Line1

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                ' Keeps the window responsive during a long run; the progress bar repaints here.
                My.Application.DoEvents()
            Next

            ' Reached only after every source row was inserted, so the persons stage is all or
            ' nothing.
            Tran.Commit()

            IsSuccess = True

        Catch ex As Exception

        Finally
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
' Common exit for success, a failed insert and an exception; only the commit above decides whether
' any row is kept.
Line1:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' Copies the source Acc3 rows with Acc3TypeID 3, joined with KALA, into destination goods of
    ''' kind non_material. It uses one transaction that is committed only after every row is
    ''' inserted.
    ''' </summary>
    Private Function Transfer_2() As Boolean

        PublicVariables.LastErrorDesc_ = ""

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            Dim Tran As SqlTransaction = Cn.BeginTransaction

            Dim Good As New SR_DatabaseLayer.Salesroom.Good(Tran, Cn)

            Dim ACC3_Persons As DataTable = Get_Acc3_Kalas()
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات کالاها ..."

            ' Each row gets a new identifier and the same GoodTy value passed twice to Insert_.
            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1
                Dim GoodTy As Long = 6 'اشتباه نشود این کالا است اما موجود و خدمات گرفته شود و در آنها هرنوع کاری بکنید فرق مهمی نمی کند
                Dim UID As Guid = Functions.Get_UniqueIdentifier


                With Good
                    Dim RowCode As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("BarCode"), "")
                    Dim RowName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("KName"), "")

                    ' Codes and names are checked only within non_material. A clash appends the
                    ' row index, so name "Pen" at row 40 becomes "Pen40".
                    If .IsUnique_RowCode(RowCode, Enums.Fix_GoodType.non_material) = False Then
                        RowCode = RowCode + i.ToString
                    End If
                    If .IsUnique_RowName(RowName, Enums.Fix_GoodType.non_material) = False Then
                        RowName = RowName + i.ToString
                    End If

                    ' BarCode, FeeForosh and KName come from the LEFT JOIN. An account without a
                    ' KALA row passes an empty code and name and a price of 0. The raw AccID goes
                    ' last for the lookups made by the invoice stage.
                    If .Insert_(, GoodTy, GoodTy, Enums.Fix_GoodType.non_material, RowCode, RowName, _
                                       "", "", 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("FeeForosh"), 0), AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), UID, , , 0, 0, AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        ' A failed insert skips the commit, and closing the connection at Line2
                        ' rolls back every good inserted so far in this stage.
                        GoTo Line2

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()
            Next


            ' The goods stage is all or nothing, the same way as the persons stage.
            Tran.Commit()

            IsSuccess = True

        Catch ex As Exception

        Finally
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
Line2:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' Copies the source Acc2 rows under Acc1ID 145 into destination expense types, using only each
    ''' row's name and raw AccID. It uses one transaction committed at the end.
    ''' </summary>
    Private Function Transfer_3() As Boolean

        PublicVariables.LastErrorDesc_ = ""

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            Dim Tran As SqlTransaction = Cn.BeginTransaction

            Dim ExpenseType As New SR_DatabaseLayer.Salesroom.ExpenseType(Tran, Cn)

            ' The number is converted to the String parameter of Get_Acc2. A failed read ends in
            ' the Catch with nothing committed and the error text ready for the message box.
            Dim ACC3_Persons As DataTable = Get_Acc2(145)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات انواع هزینه ها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                With ExpenseType
                    ' This stage checks no uniqueness and adds no suffix. A row that Insert_
                    ' rejects stops the stage and rolls back all expense types from this call.
                    If .Insert_(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccName"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID"), "")) = False Then

                        GoTo Line1

                    End If

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()
            Next


            ' Committed only after all rows succeeded. Transfer_4 then resolves expense documents
            ' against these rows.
            Tran.Commit()

            IsSuccess = True

        Catch ex As Exception

        Finally
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
Line1:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' Copies the source simple documents into the destination in one transaction: receipts (type
    ''' 10), then payments (type 11), then expense declarations (type 1). Each document is inserted
    ''' and then posted through AutoDoc.SimpleDoc. Persons must already be committed by Transfer_1
    ''' and expense types by Transfer_3, because the counter-sides are looked up by raw source
    ''' AccID.
    ''' </summary>
    Private Function Transfer_4() As Boolean

        PublicVariables.LastErrorDesc_ = ""

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            Dim Tran As SqlTransaction = Cn.BeginTransaction

            Dim Person As New SR_DatabaseLayer.Salesroom.Person(Tran, Cn)
            Dim SimpleDoc As New SR_DatabaseLayer.Salesroom.SimpleDoc(Tran, Cn)
            Dim AutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(Tran, Cn)
            Dim ExpenseType As New SR_DatabaseLayer.Salesroom.ExpenseType(Tran, Cn)

            Dim ACC3_Persons As DataTable = Get_Store_Simple_Docs(10)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات دریافت از طرف حسابها ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim BedCodeArc As Long = -1
                Dim PersonBesCode As Long = -1
                BedCodeArc = 1

                ' Uses the raw AccID_Bes to find a person committed earlier by Transfer_1.
                ' Whatever the lookup returns is passed to Insert_ unchecked.
                PersonBesCode = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bes"), ""))

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    ' SimpleDocTypeID 10 is stored as ReceiveFromPerson. The document number is
                    ' requested per row inside this transaction. Tot falls back to 0 when missing.
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.ReceiveFromPerson, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.ReceiveFromPerson), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 BedCodeArc, PersonBesCode, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                ' Finds the new document by the uuid given to Insert_. The posting call below
                ' needs the destination RowID, not the uuid.
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    ' Posting follows each insert immediately, and a False result from it abandons
                    ' every document in this call.
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                ' One progress step per source document, after both its insert and its posting
                ' have succeeded.
                My.Application.DoEvents()

            Next
            ' Payments. ACC3_Persons is reused and the progress bar restarts at 0 with the new row
            ' count.
            ACC3_Persons = Get_Store_Simple_Docs(11)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات پرداخت به طرف حسابها ..."

            ' SimpleDocTypeID 11 mirrors the loop above. The debit side is the person from
            ' AccID_Bed, the credit side is fixed at 1, and the document is stored as
            ' CurrencyPayment.
            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim PersonBedCode As Long = -1
                Dim BesCodeArc As Long = -1

                ' The payment's person is found by the raw AccID_Bed.
                PersonBedCode = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bed"), ""))
                BesCodeArc = 1

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.CurrencyPayment, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.CurrencyPayment), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 PersonBedCode, BesCodeArc, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                ' Same uuid-to-RowID step as the receipts, now for a payment document.
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()

            Next
            ' Expense declarations are the rows with SimpleDocTypeID 1.
            ACC3_Persons = Get_Store_Simple_Docs(1)
            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = ACC3_Persons.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات اسناد هزینه های پرداختی ..."

            For i As Integer = 0 To ACC3_Persons.Rows.Count - 1

                Dim ExpenseBedCode As Long = -1
                Dim BesCodeArc As Long = -1

                ' The debit side is an expense type committed by Transfer_3, found by the raw
                ' AccID_Bed, and the credit side is fixed at 1.
                ExpenseBedCode = ExpenseType.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("AccID_Bed"), ""))
                BesCodeArc = 1

                Dim uuid As Guid = Functions.Get_UniqueIdentifier

                With SimpleDoc
                    If .Insert_(SR_Common.Enums.Fix_SimpleDocType.ExpenseDeclaration, .Get_New_DocNo(SR_Common.Enums.Fix_SimpleDocType.ExpenseDeclaration), _
                 AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("FDate"), ""), _
                 AmirLibrary.AmirValidation.Validating.GetNumericValue(ACC3_Persons.Rows(i)("Tot"), 0), _
                 ExpenseBedCode, BesCodeArc, , AmirLibrary.AmirValidation.Validating.GetStringValue(ACC3_Persons.Rows(i)("Des"), ""), uuid) = False Then
                        GoTo line2
                    End If
                End With

                Dim RowId As Long = -1
                ' Same uuid-to-RowID step, feeding AutoDoc.SimpleDoc for the expense document.
                RowId = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", uuid.ToString)

                With AutoDoc
                    If .SimpleDoc(RowId) = False Then
                        GoTo line2
                    End If
                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With

                My.Application.DoEvents()

            Next


            ' The only commit, so receipts, payments and expense declarations are kept together or
            ' not at all.
            Tran.Commit()

            IsSuccess = True

        Catch ex As Exception

        Finally
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
' A connection closed with an uncommitted transaction rolls that transaction back, so a failure
' anywhere in the three loops leaves no simple documents from this call.
Line2:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' Copies invoices the way the invoice part of Transfer does, but opens a new transaction for
    ''' each invoice on one connection and commits it at the end of that invoice's iteration. A
    ''' failed invoice stops the stage: earlier invoices stay committed and the failed one is rolled
    ''' back when the connection closes. IsSuccess is True only when every invoice was either copied
    ''' or skipped for its type.
    ''' </summary>
    Private Function Transfer_5() As Boolean

        PublicVariables.LastErrorDesc_ = ""

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim IsSuccess As Boolean = False

        Try

            Cn.Open()

            ' The invoice list is read before any transaction is opened. If the read fails, the
            ' Catch is reached with nothing written.
            Dim Invoices As DataTable = Get_Invoices()

            With ProgressBarX1
                .Visible = True
                .Value = 0
                .Maximum = Invoices.Rows.Count
            End With

            txtOperation.Text = "در حال انتقال اطلاعات فاکتورها ..."

            Dim InvoiceTyValue As Integer
            Dim InvoiceTy As Fix_WhDocType1
            Dim InvoiceTy2 As Fix_WhDocType2
            Dim Purchasing As Long
            Dim PurchasingType As Fix_DiscountType
            Dim StoreID As Long
            Dim NewInvoiceNo As Long
            Dim PersonID As Long
            Dim InvoiceDate As String
            Dim TakhPerValue As Decimal
            Dim MainPersonTakhPerDic As Decimal
            Dim MainPersonTakhTotDic As Decimal
            Dim MainPersonPaidDic As Decimal
            Dim MainPersonChequeDic As Decimal
            Dim MainPersonTaxPerDic As Decimal
            Dim MainPersonTaxValueDic As Decimal
            Dim MainPersonAddCostDic As Decimal
            Dim Stotal As Decimal
            Dim Remaind As Decimal
            Dim FaktorNumber As String
            Dim RialPaidValue As Decimal
            Dim RialTotalValue As Decimal
            Dim Tafzil As String
            Dim MainPersonTotDic As Decimal

            For i As Integer = 0 To Invoices.Rows.Count - 1

                ' A new transaction and new SR_DatabaseLayer objects are made for each invoice. A
                ' committed SqlTransaction cannot be used again, and each object is bound to the
                ' transaction it was built with.
                Dim Tran As SqlTransaction = Cn.BeginTransaction

                Dim WhDocH As New SR_DatabaseLayer.Salesroom.WhDocH(Tran, Cn)
                Dim WhDocD As New SR_DatabaseLayer.Salesroom.WhDocD(Tran, Cn)
                Dim Person As New SR_DatabaseLayer.Salesroom.Person(Tran, Cn)
                Dim Good As New SR_DatabaseLayer.Salesroom.Good(Tran, Cn)
                Dim WhDocD_After As New SR_DatabaseLayer.Salesroom.WhDocD(Tran, Cn)
                Dim SimpleDoc As New SR_DatabaseLayer.Salesroom.SimpleDoc(Tran, Cn)
                Dim AutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(Tran, Cn)
                Dim ExpenseType As New SR_DatabaseLayer.Salesroom.ExpenseType(Tran, Cn)
                ' Assigning Nothing resets the enums and Decimals to 0, while Purchasing and
                ' StoreID go back to 1 and PersonID and NewInvoiceNo go back to -1, before each
                ' invoice.
                InvoiceTy = Nothing
                InvoiceTy2 = Nothing
                Purchasing = 1
                PurchasingType = Nothing
                StoreID = 1
                PersonID = -1
                NewInvoiceNo = -1
                InvoiceDate = ""
                MainPersonTakhPerDic = Nothing
                Stotal = Nothing
                Remaind = Nothing
                FaktorNumber = ""
                MainPersonTaxPerDic = Nothing
                MainPersonTaxValueDic = Nothing
                MainPersonTotDic = Nothing
                MainPersonPaidDic = Nothing
                MainPersonChequeDic = Nothing
                MainPersonTakhTotDic = Nothing
                Tafzil = ""
                MainPersonAddCostDic = Nothing
                RialPaidValue = Nothing
                RialTotalValue = Nothing

                InvoiceTyValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("InvoiceTyID"), -1)

                ' Same mapping as in Transfer: types 1 to 4 choose the two destination document
                ' types, and other values skip the row.
                Select Case InvoiceTyValue

                    Case 1
                        InvoiceTy2 = Fix_WhDocType2.Purchase
                        InvoiceTy = Fix_WhDocType1.Input_Warehouse

                    Case 2 'جایزه
                        InvoiceTy2 = Fix_WhDocType2.FactorEmptingFee
                        InvoiceTy = Fix_WhDocType1.Output_Warehouse

                    Case 3
                        InvoiceTy2 = Fix_WhDocType2.FactorFeeEntrance
                        InvoiceTy = Fix_WhDocType1.Output_Warehouse

                    Case 4
                        InvoiceTy2 = Fix_WhDocType2.sold
                        InvoiceTy = Fix_WhDocType1.Input_Warehouse

                    Case Else

                        ' The skipped row's transaction is rolled back explicitly. SqlConnection
                        ' allows only one pending transaction, so leaving it open would make the
                        ' next BeginTransaction throw.
                        Tran.Rollback()
                        Continue For

                End Select

                TakhPerValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhPer"), 0)

                ' TakhPer above 0 selects DiscountPercent, and anything else selects Free.
                If TakhPerValue > 0 Then
                    PurchasingType = Fix_DiscountType.DiscountPercent

                Else
                    PurchasingType = Fix_DiscountType.Free

                End If
                ' Numbers are handed out per document type within this invoice's transaction. If
                ' the invoice later fails, that number is rolled back with it.
                NewInvoiceNo = WhDocH.Get_New_DocNo(InvoiceTy2)

                InvoiceDate = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("FDate"), "")
                MainPersonTakhPerDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhPer"), 0)

                Stotal = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("TakhTot"), 0)
                Remaind = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("CashTot"), 0)

                FaktorNumber = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("Des"), "")

                MainPersonTaxPerDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("Tax_Per"), 0)
                MainPersonTaxValueDic = AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("Tax_Tot"), 0)

                ' Source detail total, or 0 when there are no detail rows or the read failed.
                MainPersonTotDic = Get_InvoiceDet_SUM_Tot_(AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("RowId"), -1))
                ' Example: total 500,000, tax 45,000 and TakhTot 0 give 545,000.
                MainPersonTakhTotDic = (MainPersonTotDic + MainPersonTaxValueDic) - Stotal

                ' Builds the description from Reference, a fixed Persian label and the source
                ' InvoiceNo. For example, "" and 17 give "-ش فاکتور : 17".
                Tafzil = AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("Reference"), "") + "-ش فاکتور : " & AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("InvoiceNo"), -1)
                RialTotalValue = MainPersonTotDic

                ' A person missing from the destination is copied from source Acc3 inside this
                ' invoice's transaction. If the invoice later fails, that person is rolled back
                ' with it.
                PersonID = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))
                If PersonID = -1 Then

                    Dim Acc3R As DataTable = Get_Acc3(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))

                    If Acc3R.Rows.Count > 0 Then

                        Dim Remtype As SR_Common.Enums.Fix_PersonRemainderType
                        Dim RemtypeValue As Integer

                        RemtypeValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("Num1"), -1)

                        Remtype = SR_Common.Enums.Fix_PersonRemainderType.AfterProjectActivity
                        If RemtypeValue = 0 Then
                            Remtype = SR_Common.Enums.Fix_PersonRemainderType.BeforeProjectActivity
                        ElseIf RemtypeValue = 1 Then
                            Remtype = SR_Common.Enums.Fix_PersonRemainderType.HisAccounted

                        End If

                        Dim AccID As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccID"), "")
                        Dim AccName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccName"), "")
                        ' The uniqueness suffix is the invoice index i.
                        If Person.IsUnique_RowCode(AccID) = False Then
                            AccID += i.ToString
                        End If
                        If Person.IsUnique_RowName(AccName) = False Then
                            AccName += i.ToString
                        End If

                        With Person
                            If .Insert_(1, , Remtype, AccID, AccName, _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO1"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO4"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO3"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO5"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO6"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO7"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO9"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO8"), ""), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("INFO2"), ""), _
                                       AmirLibrary.FarsiDate.strFarsiDate, _
                                       AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("Mon1"), 0), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("Des"), ""), , _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("AccID"), "")) = False Then

                                GoTo line2

                            End If

                            ' Reads the RowID of the person just inserted, through the Person
                            ' object on this invoice's transaction.
                            PersonID = Person.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(Invoices.Rows(i)("PersonAccID"), ""))

                        End With
                    End If
                End If

                ' A fresh identifier is stored with the header so its new RowID can be found by
                ' Get_RowID_By_UniqueIdentifierValue.
                Dim St_ID As String = Functions.Get_UniqueIdentifier.ToString

                With WhDocH
                    Dim NewWhDocHId As Long
                    If .Insert_(InvoiceTy, InvoiceTy2, Purchasing, PurchasingType, StoreID, PersonID, NewInvoiceNo, InvoiceDate, MainPersonTakhPerDic, Stotal, Remaind, FaktorNumber, _
                                MainPersonTaxPerDic, MainPersonTaxValueDic, MainPersonTotDic, MainPersonPaidDic, MainPersonChequeDic, MainPersonTakhTotDic, Tafzil, MainPersonAddCostDic, RialPaidValue, RialTotalValue, St_ID) = False Then

                        GoTo Line2

                    End If
                    ' The new header's RowID. Every detail row and every follow-up call below uses
                    ' it.
                    NewWhDocHId = Functions.Get_RowID_By_UniqueIdentifierValue("WhDocH", St_ID)

                    Dim InvoiceDet As DataTable = Get_InvoiceDet(AmirLibrary.AmirValidation.Validating.GetNumericValue(Invoices.Rows(i)("RowId"), -1))

                    For j As Integer = 0 To InvoiceDet.Rows.Count - 1
                        Dim GoodHamrahID As Long = -1
                        Dim GoodHamrahCode_Amir As Long = 6
                        ' Goods are resolved by raw KalaAccID. A good missing from the destination
                        ' is copied from source Acc3/KALA in this invoice's transaction.
                        GoodHamrahID = Good.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                        If GoodHamrahID = -1 Then

                            Dim Acc3R As DataTable = Get_Acc3_Kala(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                            If Acc3R.Rows.Count > 0 Then

                                Dim GoodTy As Long = 6 'اشتباه نشود این کالا است اما موجود و خدمات گرفته شود و در آنها هرنوع کاری بکنید فرق مهمی نمی کند

                                Dim UID As Guid = Functions.Get_UniqueIdentifier
                                With Good
                                    Dim RowCode As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("BarCode"), "")
                                    Dim RowName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("KName"), "")

                                    If .IsUnique_RowCode(RowCode, Enums.Fix_GoodType.non_material) = False Then
                                        ' The suffix is the invoice index i, shared by every good
                                        ' added for this invoice.
                                        RowCode = RowCode + i.ToString
                                    End If
                                    If .IsUnique_RowName(RowName, Enums.Fix_GoodType.non_material) = False Then
                                        RowName = RowName + i.ToString
                                    End If

                                    If .Insert_(, GoodTy, GoodTy, Enums.Fix_GoodType.non_material, RowCode, RowName, _
                                                   "", "", 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(Acc3R.Rows(0)("FeeForosh"), 0), AmirLibrary.AmirValidation.Validating.GetStringValue(Acc3R.Rows(0)("Des"), ""), UID, , , 0, 0, AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), "")) = False Then

                                        GoTo Line2

                                    End If
                                    GoodHamrahID = Good.Get_RowID_By_ConvertRowID(AmirLibrary.AmirValidation.Validating.GetStringValue(InvoiceDet.Rows(j)("KalaAccID"), ""))

                                End With


                            End If
                        End If
                        With WhDocD
                            ' Writes one destination line per source detail row. Quantities and
                            ' fee fall back to -1 when missing, and the discount is fixed to Free.
                            If .Insert_Melvetia_Convert( _
                             NewWhDocHId, GoodHamrahID, GoodHamrahCode_Amir, Fix_DiscountType.Free, AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("TInput"), -1), AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("TOutput"), -1), _
                             AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("Fee"), -1), 0, 0, 0, 0, AmirLibrary.AmirValidation.Validating.GetNumericValue(InvoiceDet.Rows(j)("Des"), -1)) = False Then

                                GoTo Line2

                            End If
                        End With

                    Next
                    With WhDocD_After
                        ' Runs after all lines exist. InvoiceTy gives the direction of the stock
                        ' change, and purchase prices are updated only for Purchase.
                        If .Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(NewWhDocHId, InvoiceTy) = False Then

                            GoTo Line2

                        End If
                        If InvoiceTy2 = Fix_WhDocType2.Purchase Then
                            If .Update_PurchasePrice_From_PurchaseInvoice(NewWhDocHId) = False Then

                                GoTo Line2

                            End If
                        End If
                    End With

                    With AutoDoc
                        ' All four types that reach this point satisfy the condition, so every
                        ' copied invoice gets its accounting voucher.
                        If InvoiceTy2 = Fix_WhDocType2.Purchase Or InvoiceTy2 = Fix_WhDocType2.FactorEmptingFee Or InvoiceTy2 = Fix_WhDocType2.FactorFeeEntrance Or InvoiceTy2 = Fix_WhDocType2.sold Then
                            If .Invoice(NewWhDocHId) = False Then

                                GoTo Line2

                            End If
                        End If
                    End With

                End With
                With ProgressBarX1
                    .Value = .Value + 1
                End With
                My.Application.DoEvents()
                ' The commit comes after the progress step and DoEvents. The GoTo paths above
                ' leave before this line, so a failed invoice is not committed.
                Tran.Commit()
            Next

            ' Set only when the loop finishes. An empty invoice list also counts as success.
            IsSuccess = True

        Catch ex As Exception

        Finally
            ProgressBarX1.Visible = False
            ProgressBarX2.Visible = False

        End Try
' Closing the connection here rolls back the transaction of an invoice that failed part-way.
' Invoices committed before it are kept.
Line2:

        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If
        If PublicVariables.LastErrorDesc_.Trim <> "" Then : MsgBox(PublicVariables.LastErrorDesc_) : End If

        Return IsSuccess

    End Function

    ''' <summary>
    ''' This reads every legacy invoice header in RowID order, from the source connection string. On
    ''' any error it keeps the error text in LastErrorDesc_ and rethrows, so Transfer_5 shows it
    ''' and reports failure.
    ''' </summary>
    Private Function Get_Invoices() As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        ' The source connection string is read from the text box on each call, trimmed of
        ' surrounding spaces.
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            ' READ UNCOMMITTED lets the read go ahead without waiting for locks held in the
            ' source, at the cost of possibly seeing changes there that are not yet committed.
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM Invoices A" + vbCrLf
            ' Ordering by RowID fixes the order of the invoices, and so the index i used for
            ' suffixes in the invoice stage.
            strSQL += "ORDER BY RowID ASC" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                ' CommandTimeout is in seconds, so 2000 lets a query run about 33 minutes before
                ' it times out.
                .CommandTimeout = 2000
                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            ' Fill leaves an already open connection open, which is why the Finally closes it.
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Reads the source Acc3 rows for one AccID, for the invoice stage when a person is missing.
    ''' Errors are caught and not rethrown, so a failed read returns the empty table and the caller
    ''' treats the account as absent.
    ''' </summary>
    Private Function Get_Acc3(ByVal AccID_ As String) As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM Acc3 A" + vbCrLf
            strSQL += "WHERE (A.AccID = @AccID)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                ' The AccID is sent as a parameter, so its text never becomes part of the SQL.
                .Parameters.AddWithValue("@AccID", AccID_)

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException

        Catch ex As Exception


        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        ' The caller uses only row 0, so if several rows share the AccID, the first one returned
        ' is copied.
        Return dt

    End Function

    ''' <summary>
    ''' Returns the sum of Tot over one source invoice's detail rows. Errors are caught and not
    ''' rethrown, so a failed read returns the initial 0.
    ''' </summary>
    Private Function Get_InvoiceDet_SUM_Tot_(ByVal InvoiceId_ As Long) As Decimal

        Dim Res As Decimal = 0
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            ' SUM over no rows gives NULL, and the fallback 0 in GetNumericValue is meant for that
            ' case. For example, an invoice with no detail rows totals 0.
            strSQL += "SELECT SUM(A.Tot)" + vbCrLf
            strSQL += "FROM InvoiceDet A" + vbCrLf
            strSQL += "WHERE (A.InvoiceId = @InvoiceId)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .Parameters.AddWithValue("@InvoiceId", InvoiceId_)

                .CommandText = strSQL
            End With
            Res = AmirLibrary.AmirValidation.Validating.GetNumericValue(cmd.ExecuteScalar(), 0)

        Catch ex As System.Data.SqlClient.SqlException

        Catch ex As Exception


        Finally
            cmd.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return Res

    End Function

    ''' <summary>
    ''' This returns an invoice's detail rows in RowID order. On error it keeps the error text in
    ''' LastErrorDesc_ and rethrows, so Transfer_5 leaves this invoice uncommitted, shows the error
    ''' and reports failure.
    ''' </summary>
    Private Function Get_InvoiceDet(ByVal InvoiceId_ As Long) As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM InvoiceDet A" + vbCrLf
            strSQL += "WHERE (A.InvoiceId = @InvoiceId)" + vbCrLf
            ' Detail rows come back in RowID order, which is the order the destination lines are
            ' inserted.
            strSQL += "ORDER BY RowID ASC" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .Parameters.AddWithValue("@InvoiceId", InvoiceId_)

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Reads one source account by AccID together with its KALA data, for the invoice stage when a
    ''' good is missing. Errors are caught and not rethrown, so a failed read returns the empty
    ''' table and GoodHamrahID stays -1.
    ''' </summary>
    Private Function Get_Acc3_Kala(ByVal AccID_ As String) As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            ' BarCode is cast to NVARCHAR(50) so it is read as text and can be used directly as
            ' the good's code.
            strSQL += ",CAST(K.BarCode AS NVARCHAR(50)) AS BarCode" + vbCrLf
            strSQL += ",K.FeeForosh" + vbCrLf
            strSQL += ",K.KName" + vbCrLf
            strSQL += "FROM Acc3 A" + vbCrLf
            ' The LEFT JOIN keeps accounts with no matching KALA row. Their BarCode, FeeForosh and
            ' KName come back NULL and become "" or 0 through the callers' fallbacks.
            strSQL += "LEFT JOIN KALA K ON A.Num1 = K.RowID" + vbCrLf
            strSQL += "WHERE (A.AccID = @AccID)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .Parameters.AddWithValue("@AccID", AccID_)

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException

        Catch ex As Exception


        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Source rows for the persons stage: Acc3 rows with Acc3TypeID 1. Errors are recorded in
    ''' LastErrorDesc_ and rethrown.
    ''' </summary>
    Private Function Get_Acc3_Persons() As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM Acc3 A" + vbCrLf
            ' There is no ORDER BY, so the row order, and with it the index i used for suffixes,
            ' is whatever the server returns.
            strSQL += "WHERE (A.Acc3TypeID = 1)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Source rows for the goods stage: Acc3 rows with Acc3TypeID 3, each with its KALA barcode,
    ''' price and name. Errors are recorded and rethrown.
    ''' </summary>
    Private Function Get_Acc3_Kalas() As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += ",CAST(K.BarCode AS NVARCHAR(50)) AS BarCode" + vbCrLf
            strSQL += ",K.FeeForosh" + vbCrLf
            strSQL += ",K.KName" + vbCrLf
            strSQL += "FROM Acc3 A" + vbCrLf
            strSQL += "LEFT JOIN KALA K ON A.Num1 = K.RowID" + vbCrLf
            ' Rows are not ordered here either, so the goods stage's suffix indices follow the
            ' server's order.
            strSQL += "WHERE (A.Acc3TypeID = 3)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns every source simple document of one type. It is called with 10, 11 and 1, and errors
    ''' are recorded and rethrown.
    ''' </summary>
    Private Function Get_Store_Simple_Docs(ByVal SimpleDocTypeID_ As Integer) As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM Store_Simple_Docs A" + vbCrLf
            strSQL += "WHERE (A.SimpleDocTypeID = @SimpleDocTypeID)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                ' The type is sent as an integer parameter, and rows come back unordered, so
                ' destination document numbers follow the server's row order.
                .Parameters.AddWithValue("@SimpleDocTypeID", SimpleDocTypeID_)

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns the source Acc2 rows under one Acc1ID. The String parameter is sent through
    ''' AddWithValue as text and compared with the Acc1ID column.
    ''' </summary>
    Private Function Get_Acc2(ByVal Acc1ID_ As String) As DataTable

        Dim dt As New DataTable
        Dim da As New SqlClient.SqlDataAdapter
        Dim cn As New SqlConnection(txtConnStringSource.Text.Trim)
        Dim cmd As New SqlClient.SqlCommand

        Try

            Dim strSQL As String = ""
            strSQL += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " + vbCrLf
            strSQL += "SELECT A.*" + vbCrLf
            strSQL += "FROM Acc2 A" + vbCrLf
            strSQL += "WHERE (A.Acc1ID = @Acc1ID)" + vbCrLf
            strSQL += vbCrLf

            cn.Open()
            With cmd
                .Connection = cn
                .CommandType = CommandType.Text
                .CommandTimeout = 2000

                .Parameters.AddWithValue("@Acc1ID", Acc1ID_)

                .CommandText = strSQL
            End With
            da.SelectCommand = cmd
            ' An Acc1ID with no Acc2 rows gives an empty table, so the expense type stage commits
            ' an empty transaction and reports success.
            da.Fill(dt)

        Catch ex As System.Data.SqlClient.SqlException
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = ex.Message
            Throw

        Finally
            cmd.Dispose()
            da.Dispose()

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

        End Try

        Return dt

    End Function

End Class
