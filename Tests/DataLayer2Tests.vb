Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting

''' <summary>
''' Invoices, stock, cheques, accounting and reports of the data layer, through the SQL Server
''' stand-in on a new database made from Schema.sql. Each test buys two goods (10 of A at 100 and
''' 5 of B at 200) and sells 3 of A at 150 and 2 of B at 300, settled in cash, as FrmNewWhDoc saves:
''' its #WhDocD line table and its INSERT of the lines, as the form writes them.
''' </summary>
<Collection("DataLayer1")>
Public Class DataLayer2Tests
    Implements IDisposable

    ''' <summary>
    ''' The connection string is swapped through reflection, as in DataLayer1Tests, so each test
    ''' works on its own database.
    ''' </summary>
    Private Shared ReadOnly CnField As FieldInfo = GetType(PublicVariables).GetField("CnString_", BindingFlags.NonPublic Or BindingFlags.Static)
    Private ReadOnly SavedCn As Object = CnField.GetValue(Nothing)
    ''' <summary>
    ''' The purchase is dated Day1 and the sale Day2, and the report ranges span both.
    ''' </summary>
    Private Const Day1 As String = "1403/01/10", Day2 As String = "1403/01/20"
    ''' <summary>
    ''' The constructor fills these ids before each test, and every test reads them.
    ''' </summary>
    Private Person, Warehouse, Coffer, GoodA, GoodB, Purchase, Sale As Long

    Public Sub New()
        CnField.SetValue(Nothing, TestServer.NewDatabase())
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .IsAdmin = True}
        ' The current user and financial year are set because the invoice save and its document
        ' lines read them.
        PublicVariables.CurrentFinancialYear_ = New PublicVariables.FinancialYearRow With {.RowID = 1}
        Dim Unit As Long = NewRow("INSERT INTO MeasureUnit (RowName) VALUES (N'عدد')")
        Person = NewRow("INSERT INTO Person (RowCode, RowName) VALUES ('P1', N'احمد')")
        Warehouse = NewRow("INSERT INTO Warehouse (RowName) VALUES (N'انبار مرکزی')")
        Coffer = NewRow("INSERT INTO Coffer (RowName) VALUES (N'صندوق')")
        ' Order points of 8 and 1 decide which good the order-point report lists.
        GoodA = NewRow("INSERT INTO Good (RowCode, RowName, Main_MeasureUnit_ID, OrderPoint) VALUES ('A', N'قند', " & Unit & ", 8)")
        GoodB = NewRow("INSERT INTO Good (RowCode, RowName, Main_MeasureUnit_ID, OrderPoint) VALUES ('B', N'چای', " & Unit & ", 1)")
        Purchase = SaveInvoice(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase, Day1, 0, {GoodA, 10, 100, 0}, {GoodB, 5, 200, 0})
        ' A settlement of 1050 equals the sale's total, 3 × 150 + 2 × 300 = 450 + 600, so the
        ' whole sale is paid in cash.
        Sale = SaveInvoice(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale, Day2, 1050, {GoodA, 3, 150, 100}, {GoodB, 2, 300, 200})
    End Sub

    ''' <summary>
    ''' Only the connection string is restored here; the current user and year stay as this class
    ''' set them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CnField.SetValue(Nothing, SavedCn)
    End Sub

    ''' <summary>
    ''' SCOPE_IDENTITY returns the identity created by the insert in the same batch. It comes back
    ''' as a decimal, hence CLng.
    ''' </summary>
    Private Shared Function NewRow(ByVal Sql As String) As Long
        Return CLng(ExecuteScalar(Nothing, Nothing, Sql & "; SELECT SCOPE_IDENTITY()"))
    End Function

    ''' <summary>Saves an invoice the way FrmNewWhDoc does; each line is (good, quantity, unit price, purchase unit price).</summary>
    Private Function SaveInvoice(ByVal Type1 As Integer, ByVal Type2 As Integer, ByVal FDate As String, ByVal SettlePrice As Decimal, ByVal ParamArray Lines()() As Decimal) As Long
        ' #WhDocD is a temporary table that lives only in this connection's session, so the
        ' staging inserts and the later copy must share Cn.
        Using Cn = OpenConnection()
            ExecuteCommand(Nothing, Cn, "CREATE TABLE #WhDocD ([RowID] int primary key IDENTITY(1,1) NOT NULL, [Good_ID] [int] NOT NULL, [MeasureUnit_ID] [int] NULL," &
                "[Main_MeasureUnit_ID] [int] NULL, [Fix_DiscountType_ID] [tinyint] NULL, [Quantity] float not NULL, [CalculatedQuantity] float not NULL, [UnitPrice] money NULL," &
                "[TotalPrice] [money] NULL, [DiscountPercent] [float] NULL, [DiscountPrice] [money] NULL, [PurchaseUnitPrice] [money] NULL, [PurchaseTotalPrice] [money] NULL," &
                "[TaxPercent] float NULL, [TaxPrice] [money] NULL, [RowDesc] [nvarchar](500) NULL, [SaleUnitPrice] [money] NULL, [InternalSort] [int] NULL," &
                "[QuantityInUnitPrice] [money] NULL, [UniqueIdentifierValue] [uniqueidentifier] NULL)")
            Dim Total As Decimal = 0
            ' Each line is (good, quantity, unit price, purchase unit price). The line totals are
            ' computed in SQL from the same parameters.
            For Each L In Lines
                ExecuteCommand(Nothing, Cn, "INSERT INTO #WhDocD (Good_ID, Fix_DiscountType_ID, Quantity, CalculatedQuantity, UnitPrice, TotalPrice, DiscountPercent, DiscountPrice," &
                               " PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc, SaleUnitPrice, QuantityInUnitPrice) VALUES (@G, 0, @Q, @Q, @P, @Q * @P, 0, 0, @B, @Q * @B, 0, 0, '', 0, @Q * @P)",
                               "@G", L(0), "@Q", L(1), "@P", L(2), "@B", L(3))
                ' The header total: 10 × 100 + 5 × 200 = 2000 for the purchase, and 1050 for the
                ' sale.
                Total += L(1) * L(2)
            Next
            ' The transaction starts only after staging, so the temporary table's rows are not
            ' part of it.
            Dim Tr = Cn.BeginTransaction()
            Dim H As New WhDocH(Tr, Cn)
            ' The document number is the next one for this type, and the header is found again by
            ' that number and type because Insert_ returns only a Boolean.
            Dim DocNo As Long = H.Get_New_DocNo(Type2)
            ' The total is passed in three amount positions; with no discount or tax they are all
            ' the same.
            Assert.True(H.Insert_(Type1, Type2, Warehouse, 0, Coffer, Person, DocNo, FDate, 0, 0, SettlePrice, "", 0, 0, Total, 0, 0, Total, "", 0, 0, Total, Guid.NewGuid().ToString()))
            Dim ID As Long = H.Get_RowID(DocNo, Type2)
            ' Copies the staged lines into WhDocD in RowID order. Input types put the quantity in
            ' the input columns and output types in the output columns.
            ExecuteCommand(Tr, Cn, "INSERT INTO [WhDocD] (FinancialYear_ID, WhDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID, InputValue, CalculatedInputValue," &
                           " OutputValue, CalculatedOutputValue, UnitPrice, TotalPrice,QuantityInUnitPrice, DiscountPercent, DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent," &
                           " TaxPrice, RowDesc ,SaleUnitPrice) SELECT @FinancialYear_ID,@WhDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID," &
                           If(Type1 = Enums.Fix_WhDocType1.Input, "Quantity,CalculatedQuantity,0,0,", "0,0,Quantity,CalculatedQuantity,") &
                           " UnitPrice, TotalPrice,QuantityInUnitPrice, DiscountPercent, DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc ,SaleUnitPrice" &
                           " FROM [#WhDocD] ORDER BY RowID ASC", "@WhDocH_ID", ID, "@FinancialYear_ID", 1)
            ' Stock is updated first, then purchase prices for purchases only, and the accounting
            ' document last. A failed assertion throws before Commit, and disposing the connection
            ' discards the work.
            Assert.True(New WhDocD(Tr, Cn).Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(ID, Type1))
            If Type2 = Enums.Fix_WhDocType2.Purchase Then Assert.True(New WhDocD(Tr, Cn).Update_PurchasePrice_From_PurchaseInvoice(ID))
            Assert.True(New AutoDoc(Tr, Cn).Invoice(ID))
            Tr.Commit()
            Return ID
        End Using
    End Function

    ''' <summary>
    ''' Joins the column's values with commas in the "0.##" format, so an amount of 2000.0000
    ''' appears as "2000".
    ''' </summary>
    Private Shared Function Rows(ByVal Dt As DataTable, ByVal Column As String) As String
        Return String.Join(",", Dt.Rows.Cast(Of DataRow).Select(Function(R) CDec(R(Column)).ToString("0.##")))
    End Function

    ''' <summary>The two invoices leave 7 of A and 3 of B; the purchase posts purchases against the person, the sale the person against sales and the cash against the person.</summary>
    <Fact>
    Public Sub InvoicesMoveStockAndPostTheirDocuments()
        ' 10 − 3 = 7 of A and 5 − 2 = 3 of B remain in the warehouse.
        Assert.Equal(7D, Functions.Get_Stock(GoodA, Warehouse))
        Assert.Equal(3D, Functions.Get_Stock(GoodB, Warehouse))
        ' The purchase document (type 1) has two lines of 2000 each, one on the debit side and one
        ' on the credit side.
        Assert.Equal("2000,2000", Rows(GetDataTable(Nothing, Nothing, "SELECT D.BedPrice + D.BesPrice AS P FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID WHERE H.Fix_DocHType_ID = 1 AND H.RelateRowID = @ID ORDER BY D.RowID", "@ID", Purchase), "P"))
        Dim Lines = GetDataTable(Nothing, Nothing, "SELECT D.* FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID WHERE H.Fix_DocHType_ID = 2 AND H.RelateRowID = @ID ORDER BY D.RowID", "@ID", Sale)
        ' The sale document has four lines: 1050 debited in two of them and the matching credits
        ' in the other two, with the accounts listed in RowID order.
        Assert.Equal("1050,0,1050,0", Rows(Lines, "BedPrice"))
        Assert.Equal("5,7,1,5", String.Join(",", Lines.Rows.Cast(Of DataRow).Select(Function(R) R("Fix_Acc1_ID").ToString())))
        ' The coffer took the cash of the sale; deleting the sale and its document gives the stock back.
        Assert.Equal(1050D, Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer, Enums.RemainderType.Debtor))
        ' The sale is undone in its own transaction: stock first, then the accounting document,
        ' then the header.
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Assert.True(New WhDocD(Tr, Cn).Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(Sale, Enums.Fix_WhDocType1.Output))
            Assert.True(New DocH(Tr, Cn).Delete_2(Enums.Fix_DocHType.DocH_AccDoc_Faktor_Froush, Sale))
            Assert.True(New WhDocH(Tr, Cn).Delete_(Sale))
            Tr.Commit()
        End Using
        ' A goes back to 10 and the coffer's debit falls to 0.
        Assert.Equal(10D, Functions.Get_Stock(GoodA, Warehouse))
        Assert.Equal(0D, Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer, Enums.RemainderType.Debtor))
    End Sub

    ''' <summary>A sale return paid in cash is checked against the coffer inside its own save (FrmNewWhDoc): 2000 paid from the 1050 the sale left shows -950, and the rolled-back save leaves 1050.</summary>
    <Fact>
    Public Sub SaleReturnPaidBeyondTheCofferShowsNegativeInsideTheSave()
        ' Everything here happens inside one transaction that is rolled back at the end.
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Dim H As New WhDocH(Tr, Cn)
            Assert.True(H.Insert_(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.SaleReturn, Warehouse, 0, Coffer, Person, 1, Day2, 0, 0, 2000, "", 0, 0, 2000, 0, 0, 2000, "", 0, 0, 2000, ""))
            Assert.True(New AutoDoc(Tr, Cn).Invoice(H.Get_RowID(1, Enums.Fix_WhDocType2.SaleReturn)))
            ' 1050 − 2000 = −950, read while the save is still open.
            Assert.Equal(-950D, Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer, Enums.RemainderType.Creditor))
            Tr.Rollback()
        End Using
        ' After the rollback, the coffer is back at the 1050 left by the sale.
        Assert.Equal(1050D, Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer, Enums.RemainderType.Creditor))
    End Sub

    ''' <summary>A cheque of 500 received from the person, then cashed into the coffer (FrmNewChequeRecD_1's steps); undoing the change puts it back in hand.</summary>
    <Fact>
    Public Sub ChequeReceivedIsCashedThroughItsStatusChange()
        ' H is kept outside the transactions because the three steps below all work on the same
        ' cheque.
        Dim H As Long
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Dim Rec As New ChequeRecH(Tr, Cn)
            Assert.True(Rec.Insert_("ملی", "مرکزی", "123", 777, Person, Day1, Day2, 500, "", "", Guid.NewGuid().ToString()))
            ' Insert_ returns only a Boolean, so the new header is found as the largest RowID,
            ' read inside the same transaction.
            H = CLng(ExecuteScalar(Tr, Cn, "SELECT MAX(RowID) FROM ChequeRecH"))
            Assert.True(New ChequeRecD(Tr, Cn).Insert_(H, Enums.Fix_ChequeRecStatus.Pending, -1, -1, -1, Day1, "", ""))
            Assert.True(New AutoDoc(Tr, Cn).ChequeRec_1(H))
            Tr.Commit()
        End Using
        ' Before cashing, the cheque counts as mature within 10000 days.
        Assert.Equal(1, New ChequeRecH().Select_Mature(10000, "").Rows.Count)
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Dim D As New ChequeRecD(Tr, Cn)
            Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.Wait_Recieve), D.Get_Fix_ChequeRecStatus_ID(H))
            ' Cashing adds a new status line, updates the header's status, and posts a document
            ' for the newest line, which Get_MaxRowID returns.
            Assert.True(D.Insert_(H, Enums.Fix_ChequeRecStatus.Cashed, -1, -1, Coffer, Day2, "", ""))
            Assert.True(New ChequeRecH(Tr, Cn).Update_Fix_ChequeRecStatus_ID(H, Enums.Fix_ChequeRecStatus.Cashed))
            Assert.True(New AutoDoc(Tr, Cn).ChequeRec_2(D.Get_MaxRowID(H)))
            Tr.Commit()
        End Using
        ' The coffer holds 1050 + 500 = 1550, and the account for cheques received drops back to
        ' 0.
        Assert.Equal(1550D, Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, Coffer, Enums.RemainderType.Debtor))
        Assert.Equal(0D, Functions.Get_LastRemainderAcc1(Enums.Fix_Acc1.CHECK_RECIVE, Enums.RemainderType.Debtor))
        Assert.Equal(0, New ChequeRecH().Select_Mature(10000, "").Rows.Count)
        Assert.Equal(1, New ChequeRecH().Select_All(Day1, Day2, Enums.Fix_ChequeRecStatus.Paid, "").Rows.Count)
        ' FrmSelectChequeRecH_2 undoes the cashing: the last line and its document go.
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Dim D As New ChequeRecD(Tr, Cn)
            ' The last line's RowID is read before Delete_3 removes it, because the document to
            ' delete is keyed by that line.
            Dim Last As Long = D.Get_MaxRowID(H)
            Assert.True(D.Delete_3(H))
            Assert.True(New ChequeRecH(Tr, Cn).Update_Fix_ChequeRecStatus_ID(H, Enums.Fix_ChequeRecStatus.OpenedChequePayable))
            Assert.True(New DocH(Tr, Cn).Delete_2(Enums.Fix_DocHType.Get_ChequeRec_PaidStatuseReocord, Last))
            Tr.Commit()
        End Using
        ' The status read is Pending again, and 500 is back in the cheques-received account.
        Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.Pending), New ChequeRecD().Get_Fix_ChequeRecStatus_ID(H))
        Assert.Equal(500D, Functions.Get_LastRemainderAcc1(Enums.Fix_Acc1.CHECK_RECIVE, Enums.RemainderType.Debtor))
    End Sub

    ''' <summary>The report queries on the two invoices, against sums worked out by hand.</summary>
    <Fact>
    Public Sub ReportsAddUpTheInvoices()
        Dim R As New Reports
        ' Stock and its worth at the last purchase prices (A 100, B 200): 7 × 100 + 3 × 200.
        Assert.Equal("7,3", Rows(R.Stock(-1, " ORDER BY RowID"), "Stock"))
        ' 7 × 100 = 700 and 3 × 200 = 600.
        Assert.Equal("700,600", Rows(R.StockPrice(Warehouse, " ORDER BY RowID"), "StockPurchasePrice"))
        ' A (7) is at its order point 8, B (3) above its 1.
        Assert.Equal("A", R.OrderPoint(-1, "").Rows.Cast(Of DataRow).Single()("RowCode"))
        ' A's card for the period shows 10 in from the purchase and 3 out from the sale.
        Assert.Equal("10,0|0,3", String.Join("|", R.GoodCardex(Day1, Day2, GoodA, -1, "").Rows.Cast(Of DataRow).Select(Function(X) CDec(X("CalculatedInputValue")).ToString("0") & "," & CDec(X("CalculatedOutputValue")).ToString("0"))))
        ' Sales 1050; their purchase price 3 × 100 + 2 × 200 = 700; profit 350.
        Assert.Equal("1050,0,700,0,350", Rows(R.Profit(Day1, Day2), "Price"))
        Assert.Equal("350", Rows(R.WhDocH_SaleInvoiceProfit(Day1, Day2, ""), "Profit"))
        ' The two invoices' payable amounts are 2000 for the purchase and 1050 for the sale.
        Assert.Equal("2000,1050", Rows(R.WhDocH_Summorize(Day1, Day2, " AND CountRecords > 0 ORDER BY RowID"), "PayablePrice"))
        Assert.Equal("1050", Rows(R.WhDocH_MonthlySum(Day1, Day2, Enums.Fix_WhDocType2.Sale, ""), "PayablePrice"))
        Assert.Equal(1050D, CDec(R.WhDocH_PayablePrice_Yearly_Graph(Enums.Fix_WhDocType2.Sale, "1403").Rows(0)("PayablePrice")))
        ' By person, 5 items were sold (3 + 2), and the line for B alone shows 2.
        Assert.Equal("5,2", Rows(R.GoodInvoiceItemsGroupByPerson(Day1, Day2, -1, Enums.Fix_WhDocType2.Sale, ""), "Quantity") & "," & Rows(R.WhDocD_Items(Day1, Day2, Enums.Fix_WhDocType2.Sale, False, " AND Good_ID_C = 'B'"), "Quantity"))
        ' The person: 2000 credited by the purchase, 1050 debited and 1050 credited by the sale.
        Assert.Equal("2000", Rows(R.Creditors(""), "Remainder"))
        Assert.Equal(0, R.Debtors("").Rows.Count)
        Dim Book = R.AccountBook(Day1, Day2, Enums.Fix_Acc2Type.Person, Person, "")
        ' The running remainder is 2000 after the purchase, 2000 − 1050 = 950 after the sale's
        ' debit, and 2000 again after the cash credit.
        Assert.Equal("2000,950,2000", Rows(Book, "Remainder"))
        Assert.Equal("بستانکار", Book.Rows(2)("RemainderType"))
        ' The balances balance: the purchases' 2000 and the coffer's 1050 against the person's 2000 and the sales' 1050.
        Dim Sheet = R.BalanceSheet_2("")
        ' Both sides total 2000 + 1050 = 3050.
        Assert.Equal(3050D, CDec(Sheet.Compute("SUM(BedPrice)", "")))
        Assert.Equal(3050D, CDec(Sheet.Compute("SUM(BesPrice)", "")))
        ' The coffer's debit is the 1050 taken in cash for the sale.
        Assert.Equal("1050", Rows(R.BalanceSheet_1_Acc2(Day1, Day2, Enums.Fix_Acc2Type.Coffer, ""), "BedPrice"))
    End Sub

End Class
