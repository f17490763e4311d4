Namespace Salesroom

    ''' <summary>
    ''' The report queries of the FrmReport… windows. Where is a condition that begins with AND (as
    ''' the where builders give it) on the report's own columns; -1 for a person, good or warehouse
    ''' means all of them, and a document type of 0 or less all invoice types.
    ''' </summary>
    Public Class Reports
        Inherits DocObject

        Private Function Report(ByVal Sql As String, ByVal Where As String, ByVal ParamArray Params() As Object) As DataTable
            Return Table("SELECT * FROM (" & Sql & ") Q WHERE (1 = 1) " & Where, Params)
        End Function

        Private Const Invoices As String = "(H.Fix_WhDocType2_ID = @T OR (@T <= 0 AND H.Fix_WhDocType2_ID IN (SELECT RowID FROM Fix_WhDocType2 WHERE IsInvoice = 1)))"

        ''' <summary>Invoice lines with their document (its RowID as theirs, which the report windows view), person, good and units.</summary>
        Private Const Lines As String = "SELECT D.WhDocH_ID AS RowID, D.WhDocH_ID, D.Good_ID, H.FDate, H.DocNo, H.Fix_WhDocType1_ID, H.Fix_WhDocType2_ID, F2.RowName AS Fix_WhDocType2_ID_N," &
            " F2.RowName AS InvoiceType, H.Person_ID, P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, G.RowCode AS Good_ID_C, G.RowName AS Good_ID_N, G.Fix_GoodType_ID," &
            " D.InputValue + D.OutputValue AS Quantity, D.CalculatedInputValue + D.CalculatedOutputValue AS CalculatedQuantity, MU.RowName AS MeasureUnit_ID_N," &
            " MU2.RowName AS Main_MeasureUnit_ID_N, D.UnitPrice, D.DiscountPercent, D.DiscountPrice, D.TaxPercent, D.TaxPrice, D.TotalPrice, D.PurchaseTotalPrice, D.RowDesc" &
            " FROM WhDocD D INNER JOIN WhDocH H ON H.RowID = D.WhDocH_ID LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = H.Fix_WhDocType2_ID LEFT JOIN Person P ON P.RowID = H.Person_ID" &
            " LEFT JOIN Good G ON G.RowID = D.Good_ID LEFT JOIN MeasureUnit MU ON MU.RowID = D.MeasureUnit_ID LEFT JOIN MeasureUnit MU2 ON MU2.RowID = D.Main_MeasureUnit_ID"

        ''' <summary>Goods with their codes, names, unit and category, and their stock in a warehouse (all warehouses when it is -1).</summary>
        Private Const Goods As String = "SELECT G.RowID, G.RowCode, (SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = G.RowID AND CodingSystems_ID = 2) AS IranCode," &
            " (SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = G.RowID AND CodingSystems_ID = 3) AS GS1, G.RowName, G.RowNameEN, G.RowNameAlias," &
            " ISNULL((SELECT SUM(Stock) FROM GoodWarehouse WHERE Good_ID = G.RowID AND (Warehouse_ID = @W OR @W = -1)), 0) AS Stock, MU.RowName AS Main_MeasureUnit_ID_N," &
            " GC.RowName AS GoodCategory_ID_N, G.OrderPoint, G.PurchasePrice, G.SalePrice FROM Good G LEFT JOIN MeasureUnit MU ON MU.RowID = G.Main_MeasureUnit_ID" &
            " LEFT JOIN GoodCategory GC ON GC.RowID = G.GoodCategory_ID WHERE G.Fix_GoodType_ID = 1"

        ''' <summary>The lines of an account (a person, coffer, bank account or expense type) from FDate1 to FDate2, with the remainder after each line.</summary>
        Public Function AccountBook(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_Acc2Type_ID As Integer, ByVal Acc2RowID As Long, ByVal Where As String) As DataTable
            Dim Dt As DataTable = Report("SELECT D.RowID, H.FDate, D.RowDesc, D.BedPrice, D.BesPrice FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID" &
                                         " WHERE D.Fix_Acc2Type_ID = @T AND D.Acc2RowID = @ID AND H.FDate BETWEEN @F1 AND @F2", Where & " ORDER BY FDate, RowID",
                                         "@T", Fix_Acc2Type_ID, "@ID", Acc2RowID, "@F1", FDate1, "@F2", FDate2)
            Dim Remainder As Decimal = Number("SELECT SUM(D.BedPrice - D.BesPrice) FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID WHERE D.Fix_Acc2Type_ID = @T AND D.Acc2RowID = @ID AND H.FDate < @F1",
                                              0, "@T", Fix_Acc2Type_ID, "@ID", Acc2RowID, "@F1", FDate1)
            Dt.Columns.Add("Remainder", GetType(Decimal)) : Dt.Columns.Add("RemainderType", GetType(String))
            For Each R As DataRow In Dt.Rows
                Remainder += CDec(R("BedPrice")) - CDec(R("BesPrice"))
                R("Remainder") = Math.Abs(Remainder)
                R("RemainderType") = If(Remainder > 0, "بدهکار", If(Remainder < 0, "بستانکار", "بی حساب"))
            Next
            Return Dt
        End Function

        ''' <summary>The debit and credit columns of a balance sheet: each side's turnover, or the balance (the larger side less the smaller, on that side).</summary>
        Private Const Turnover As String = "SUM(D.BedPrice) AS BedPrice, SUM(D.BesPrice) AS BesPrice"
        Private Const Balance As String = "CASE WHEN SUM(D.BedPrice) > SUM(D.BesPrice) THEN SUM(D.BedPrice) - SUM(D.BesPrice) ELSE 0 END AS BedPrice," &
            " CASE WHEN SUM(D.BesPrice) > SUM(D.BedPrice) THEN SUM(D.BesPrice) - SUM(D.BedPrice) ELSE 0 END AS BesPrice"

        ''' <summary>The debits and credits (Sides: Turnover or Balance) of each first-level account, of documents dated FDate1 to FDate2 (DateCondition empty: of all documents).</summary>
        Private Function BalanceAcc1(ByVal Sides As String, ByVal DateCondition As String, ByVal Where As String, ByVal ParamArray Params() As Object) As DataTable
            Return Report("SELECT A.RowID, A.RowName AS Fix_Acc1_ID_N, " & Sides & " FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID" &
                          " INNER JOIN Fix_Acc1 A ON A.RowID = D.Fix_Acc1_ID WHERE (1 = 1) " & DateCondition & " GROUP BY A.RowID, A.RowName", Where, Params)
        End Function

        Public Function BalanceSheet_1(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Where As String) As DataTable
            Return BalanceAcc1(Turnover, " AND H.FDate BETWEEN @F1 AND @F2", Where, "@F1", FDate1, "@F2", FDate2)
        End Function

        Public Function BalanceSheet_2(ByVal Where As String) As DataTable
            Return BalanceAcc1(Balance, "", Where)
        End Function

        ''' <summary>The debits and credits (Sides: Turnover or Balance) of each second-level account of a type.</summary>
        Private Function BalanceAcc2(ByVal Sides As String, ByVal Fix_Acc2Type_ID As Integer, ByVal DateCondition As String, ByVal Where As String, ByVal ParamArray Params() As Object) As DataTable
            Dim P As New List(Of Object)(Params) : P.AddRange(New Object() {"@T", Fix_Acc2Type_ID})
            Return Report("SELECT D.Acc2RowID AS RowID, D.Fix_Acc2Type_ID AS Acc2Type, " & Acc2("RowCode", "D.Fix_Acc2Type_ID", "D.Acc2RowID") & " AS Acc2RowID_C, " &
                          Acc2("RowName", "D.Fix_Acc2Type_ID", "D.Acc2RowID") & " AS Acc2RowID_N, " & Sides &
                          " FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID WHERE D.Fix_Acc2Type_ID = @T " & DateCondition & " GROUP BY D.Fix_Acc2Type_ID, D.Acc2RowID", Where, P.ToArray())
        End Function

        Public Function BalanceSheet_1_Acc2(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_Acc2Type_ID As Integer, ByVal Where As String) As DataTable
            Return BalanceAcc2(Turnover, Fix_Acc2Type_ID, " AND H.FDate BETWEEN @F1 AND @F2", Where, "@F1", FDate1, "@F2", FDate2)
        End Function

        Public Function BalanceSheet_2_Acc2(ByVal Fix_Acc2Type_ID As Integer, ByVal Where As String) As DataTable
            Return BalanceAcc2(Balance, Fix_Acc2Type_ID, "", Where)
        End Function

        ''' <summary>The persons whose remainder is debtor (Sign 1) or creditor (Sign -1), with the remainder.</summary>
        Private Function Remainders(ByVal Sign As Integer, ByVal Where As String) As DataTable
            Return Report("SELECT P.RowID, P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, P.PhoneNumber, P.MobileNumber, P.Adress, @S * SUM(D.BedPrice - D.BesPrice) AS Remainder" &
                          " FROM DocD D INNER JOIN Person P ON P.RowID = D.Acc2RowID WHERE D.Fix_Acc2Type_ID = 1 GROUP BY P.RowID, P.RowCode, P.RowName, P.PhoneNumber, P.MobileNumber, P.Adress" &
                          " HAVING @S * SUM(D.BedPrice - D.BesPrice) > 0", Where, "@S", Sign)
        End Function

        Public Function Debtors(ByVal Where As String) As DataTable
            Return Remainders(1, Where)
        End Function

        Public Function Creditors(ByVal Where As String) As DataTable
            Return Remainders(-1, Where)
        End Function

        ''' <summary>The cheques paid from FDate1 to FDate2 of a bank account or to a person.</summary>
        Private Function ChequesPaid(ByVal Column As String, ByVal FDate1 As String, ByVal FDate2 As String, ByVal ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT * FROM (SELECT T.*" & ChequePayH.Names & " FROM ChequePayH T" & ChequePayH.Joins & ") C WHERE FDate1 BETWEEN @F1 AND @F2 AND (" & Column & " = @ID OR @ID = -1)",
                          Where, "@F1", FDate1, "@F2", FDate2, "@ID", ID)
        End Function

        Public Function ChequePay(ByVal FDate1 As String, ByVal FDate2 As String, ByVal BankAccount_ID As Long, ByVal Where As String) As DataTable
            Return ChequesPaid("BankAccount_ID", FDate1, FDate2, BankAccount_ID, Where)
        End Function

        Public Function PersonCheckPays(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Person_ID As Long, ByVal Where As String) As DataTable
            Return ChequesPaid("Person_ID", FDate1, FDate2, Person_ID, Where)
        End Function

        ''' <summary>The cheques received from FDate1 to FDate2 from a person.</summary>
        Public Function ChequeRec(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Person_ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT T.*" & ChequeRecH.Names & " FROM ChequeRecH T" & ChequeRecH.Joins & " WHERE T.FDate1 BETWEEN @F1 AND @F2 AND (T.Person_ID = @ID OR @ID = -1)",
                          Where, "@F1", FDate1, "@F2", FDate2, "@ID", Person_ID)
        End Function

        Public Function PersonCheckRecs(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Person_ID As Long, ByVal Where As String) As DataTable
            Return ChequeRec(FDate1, FDate2, Person_ID, Where)
        End Function

        ''' <summary>The movements of a good in a warehouse from FDate1 to FDate2, each with its document's RowID as its own.</summary>
        Public Function GoodCardex(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Warehouse_ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT D.WhDocH_ID AS RowID, D.WhDocH_ID, H.FDate, H.DocNo, H.Fix_WhDocType1_ID, H.Fix_WhDocType2_ID, F2.RowName AS Fix_WhDocType2_ID_N, D.CalculatedInputValue," &
                          " D.CalculatedOutputValue, MU.RowName AS Main_MeasureUnit_ID_N, W.RowName AS WarehouseName FROM WhDocD D INNER JOIN WhDocH H ON H.RowID = D.WhDocH_ID" &
                          " LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = H.Fix_WhDocType2_ID LEFT JOIN MeasureUnit MU ON MU.RowID = D.Main_MeasureUnit_ID LEFT JOIN Warehouse W ON W.RowID = H.Warehouse_ID" &
                          " WHERE D.Good_ID = @G AND (H.Warehouse_ID = @W OR @W = -1) AND H.FDate BETWEEN @F1 AND @F2", Where & " ORDER BY FDate, WhDocH_ID, RowID",
                          "@G", Good_ID, "@W", Warehouse_ID, "@F1", FDate1, "@F2", FDate2)
        End Function

        ''' <summary>The lines of goods (Fix_GoodType 1) or services (2) on invoices of a type dated FDate1 to FDate2.</summary>
        Private Function Items(ByVal Fix_GoodType_ID As Integer, ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Report(Lines & " WHERE G.Fix_GoodType_ID = @GT AND (D.Good_ID = @G OR @G = -1) AND H.FDate BETWEEN @F1 AND @F2 AND " & Invoices, Where,
                          "@GT", Fix_GoodType_ID, "@G", Good_ID, "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        Public Function GoodInvoiceItems(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Items(1, FDate1, FDate2, Good_ID, Fix_WhDocType2_ID, Where)
        End Function

        Public Function ServiceInvoiceItems(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Items(2, FDate1, FDate2, Good_ID, Fix_WhDocType2_ID, Where)
        End Function

        ''' <summary>The quantities of goods or services on invoices of a type, a row a person.</summary>
        Private Function ItemsByPerson(ByVal Fix_GoodType_ID As Integer, ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Report("SELECT Person_ID AS RowID, Person_ID_C, Person_ID_N, SUM(Quantity) AS Quantity, SUM(CalculatedQuantity) AS CalculatedQuantity, MAX(Main_MeasureUnit_ID_N) AS Main_MeasureUnit_ID_N" &
                          " FROM (" & Lines & " WHERE G.Fix_GoodType_ID = @GT AND (D.Good_ID = @G OR @G = -1) AND H.FDate BETWEEN @F1 AND @F2 AND " & Invoices & ") L GROUP BY Person_ID, Person_ID_C, Person_ID_N",
                          Where, "@GT", Fix_GoodType_ID, "@G", Good_ID, "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        Public Function GoodInvoiceItemsGroupByPerson(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return ItemsByPerson(1, FDate1, FDate2, Good_ID, Fix_WhDocType2_ID, Where)
        End Function

        Public Function ServiceInvoiceItemsGroupByPerson(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Good_ID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return ItemsByPerson(2, FDate1, FDate2, Good_ID, Fix_WhDocType2_ID, Where)
        End Function

        ''' <summary>The lines of invoices of a type; none before the window's first search (IsEmptyResult).</summary>
        Public Function WhDocD_Items(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal IsEmptyResult As Boolean, ByVal Where As String) As DataTable
            Return Report(Lines & " WHERE H.FDate BETWEEN @F1 AND @F2 AND " & Invoices & If(IsEmptyResult, " AND 1 = 0", ""), Where, "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        ''' <summary>The quantity of each good on invoices of a type.</summary>
        Public Function WhDocD_Items_CountCompare(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Report("SELECT Good_ID AS RowID, Good_ID, Good_ID_C, Good_ID_N, SUM(CalculatedQuantity) AS Quantity, MAX(Main_MeasureUnit_ID_N) AS Main_MeasureUnit_ID_N, MAX(InvoiceType) AS InvoiceType" &
                          " FROM (" & Lines & " WHERE H.FDate BETWEEN @F1 AND @F2 AND " & Invoices & ") L GROUP BY Good_ID, Good_ID_C, Good_ID_N", Where, "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        ''' <summary>A person's invoices dated FDate1 to FDate2.</summary>
        Public Function PersonInvoices(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Person_ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT H.RowID, H.FDate, H.DocNo, H.Fix_WhDocType1_ID, H.Fix_WhDocType2_ID, F2.RowName AS Fix_WhDocType2_ID_N, H.PayablePrice, H.RowDesc FROM WhDocH H" &
                          " LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = H.Fix_WhDocType2_ID WHERE (H.Person_ID = @P OR @P = -1) AND H.FDate BETWEEN @F1 AND @F2 AND " & Invoices, Where,
                          "@P", Person_ID, "@F1", FDate1, "@F2", FDate2, "@T", 0)
        End Function

        ''' <summary>The lines of a person's invoices dated FDate1 to FDate2.</summary>
        Public Function PersonInvoicesDetails(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Person_ID As Long, ByVal Where As String) As DataTable
            Return Report(Lines & " WHERE (H.Person_ID = @P OR @P = -1) AND H.FDate BETWEEN @F1 AND @F2 AND " & Invoices, Where, "@P", Person_ID, "@F1", FDate1, "@F2", FDate2, "@T", 0)
        End Function

        ''' <summary>Profit and loss from FDate1 to FDate2: sales, sales returns, the purchase price of the goods sold net of those returned, expenses, and the profit.</summary>
        Public Function Profit(ByVal FDate1 As String, ByVal FDate2 As String) As DataTable
            Const Sum As String = "SELECT ISNULL(SUM({0}), 0) FROM {1} WHERE H.FDate BETWEEN @F1 AND @F2 AND {2}"
            Dim P() As Object = {"@F1", FDate1, "@F2", FDate2}
            Dim Sale As Decimal = Number(String.Format(Sum, "H.PayablePrice", "WhDocH H", "H.Fix_WhDocType2_ID = 21"), 0, P)
            Dim SaleReturn As Decimal = Number(String.Format(Sum, "H.PayablePrice", "WhDocH H", "H.Fix_WhDocType2_ID = 2"), 0, P)
            Dim Cost As Decimal = Number(String.Format(Sum, "CASE H.Fix_WhDocType2_ID WHEN 21 THEN D.PurchaseTotalPrice ELSE -D.PurchaseTotalPrice END",
                                                       "WhDocD D INNER JOIN WhDocH H ON H.RowID = D.WhDocH_ID", "H.Fix_WhDocType2_ID IN (2, 21)"), 0, P)
            Dim Expense As Decimal = Number(String.Format(Sum, "D.BedPrice - D.BesPrice", "DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID", "D.Fix_Acc1_ID = 10"), 0, P)
            Dim Dt As New DataTable
            Dt.Columns.Add("RowDesc", GetType(String)) : Dt.Columns.Add("Price", GetType(Decimal))
            Dt.Rows.Add("فروش", Sale)
            Dt.Rows.Add("برگشت از فروش", SaleReturn)
            Dt.Rows.Add("بهای خرید کالای فروش رفته", Cost)
            Dt.Rows.Add("هزینه ها", Expense)
            Dt.Rows.Add("سود (زیان)", Sale - SaleReturn - Cost - Expense)
            Return Dt
        End Function

        ''' <summary>Each sale invoice with the purchase price of its lines and its profit.</summary>
        Public Function WhDocH_SaleInvoiceProfit(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Where As String) As DataTable
            Return Report("SELECT H.RowID, H.FDate, H.DocNo, H.Fix_WhDocType1_ID, H.Fix_WhDocType2_ID, P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, H.PayablePrice," &
                          " ISNULL((SELECT SUM(PurchaseTotalPrice) FROM WhDocD WHERE WhDocH_ID = H.RowID), 0) AS PurchaseTotalPrice," &
                          " H.PayablePrice - ISNULL((SELECT SUM(PurchaseTotalPrice) FROM WhDocD WHERE WhDocH_ID = H.RowID), 0) AS Profit" &
                          " FROM WhDocH H LEFT JOIN Person P ON P.RowID = H.Person_ID WHERE H.Fix_WhDocType2_ID = 21 AND H.FDate BETWEEN @F1 AND @F2", Where, "@F1", FDate1, "@F2", FDate2)
        End Function

        ''' <summary>The count and sum of the invoices of each type.</summary>
        Public Function WhDocH_Summorize(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Where As String) As DataTable
            Return Report("SELECT F2.RowID, F2.RowID AS SortField, F2.RowName, COUNT(H.RowID) AS CountRecords, ISNULL(SUM(H.PayablePrice), 0) AS PayablePrice FROM Fix_WhDocType2 F2" &
                          " LEFT JOIN WhDocH H ON H.Fix_WhDocType2_ID = F2.RowID AND H.FDate BETWEEN @F1 AND @F2 WHERE F2.IsInvoice = 1 GROUP BY F2.RowID, F2.RowName", Where, "@F1", FDate1, "@F2", FDate2)
        End Function

        ''' <summary>The count and sum of the invoices of a type a day (Length 10 of the date) or a month (Length 7).</summary>
        Private Function InvoiceSums(ByVal Length As Integer, ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return Report("SELECT SUBSTRING(H.FDate, 1, " & Length & ") AS FDate, COUNT(*) AS CountRecords, SUM(H.PayablePrice) AS PayablePrice FROM WhDocH H" &
                          " WHERE H.FDate BETWEEN @F1 AND @F2 AND " & Invoices & " GROUP BY SUBSTRING(H.FDate, 1, " & Length & ")", Where & " ORDER BY FDate",
                          "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        Public Function WhDocH_DailySum(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return InvoiceSums(10, FDate1, FDate2, Fix_WhDocType2_ID, Where)
        End Function

        Public Function WhDocH_MonthlySum(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            Return InvoiceSums(7, FDate1, FDate2, Fix_WhDocType2_ID, Where)
        End Function

        ''' <summary>The sum of the invoices of a type in each month of a Persian year, for the chart.</summary>
        Public Function WhDocH_PayablePrice_Yearly_Graph(ByVal Fix_WhDocType2_ID As Integer, ByVal Year As String) As DataTable
            Dim Dt As New DataTable
            Dt.Columns.Add("Fix_Month_ID", GetType(Integer)) : Dt.Columns.Add("Fix_Month_N", GetType(String)) : Dt.Columns.Add("PayablePrice", GetType(Decimal))
            Dim Months() As String = {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"}
            For M As Integer = 1 To 12
                Dt.Rows.Add(M, Months(M - 1), Number("SELECT ISNULL(SUM(PayablePrice), 0) FROM WhDocH WHERE Fix_WhDocType2_ID = @T AND FDate LIKE @Month", 0,
                                                     "@T", Fix_WhDocType2_ID, "@Month", Year & "/" & M.ToString("00") & "%"))
            Next
            Return Dt
        End Function

        ''' <summary>The count and sum of the simple documents of a kind a day (Length 10) or a month (Length 7).</summary>
        Private Function SimpleDocSums(ByVal Length As Integer, ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_SimpleDocType_ID As Integer, ByVal Where As String) As DataTable
            Return Report("SELECT SUBSTRING(S.FDate, 1, " & Length & ") AS FDate, MAX(F.RowName) AS DocType, COUNT(*) AS CountRecords, SUM(S.DocPrice) AS DocPrice FROM SimpleDoc S" &
                          " LEFT JOIN Fix_SimpleDocType F ON F.RowID = S.Fix_SimpleDocType_ID WHERE S.FDate BETWEEN @F1 AND @F2 AND (S.Fix_SimpleDocType_ID = @T OR @T <= 0)" &
                          " GROUP BY SUBSTRING(S.FDate, 1, " & Length & ")", Where & " ORDER BY FDate", "@F1", FDate1, "@F2", FDate2, "@T", Fix_SimpleDocType_ID)
        End Function

        Public Function SimpleDoc_DailySum(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_SimpleDocType_ID As Integer, ByVal Where As String) As DataTable
            Return SimpleDocSums(10, FDate1, FDate2, Fix_SimpleDocType_ID, Where)
        End Function

        Public Function SimpleDoc_MonthlySum(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_SimpleDocType_ID As Integer, ByVal Where As String) As DataTable
            Return SimpleDocSums(7, FDate1, FDate2, Fix_SimpleDocType_ID, Where)
        End Function

        ''' <summary>The stock of each good in a warehouse (all warehouses when it is -1).</summary>
        Public Function Stock(ByVal Warehouse_ID As Long, ByVal Where As String) As DataTable
            Return Report(Goods, Where, "@W", Warehouse_ID)
        End Function

        ''' <summary>The goods whose stock is at or below their order point.</summary>
        Public Function OrderPoint(ByVal Warehouse_ID As Long, ByVal Where As String) As DataTable
            Return Report(Goods, " AND Stock <= OrderPoint " & Where, "@W", Warehouse_ID)
        End Function

        ''' <summary>The stock of each good with its worth at purchase and at sale price.</summary>
        Public Function StockPrice(ByVal Warehouse_ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT K.*, K.Stock * K.PurchasePrice AS StockPurchasePrice, K.Stock * K.SalePrice AS StockSalePrice FROM (" & Goods & ") K", Where, "@W", Warehouse_ID)
        End Function

        ''' <summary>The stock of a good in each warehouse.</summary>
        Public Function Stock_One_Good(ByVal Good_ID As Long, ByVal Where As String) As DataTable
            Return Report("SELECT W.RowID, W.RowName AS WarehouseName, G.RowCode, G.RowName, ISNULL((SELECT SUM(Stock) FROM GoodWarehouse WHERE Good_ID = G.RowID AND Warehouse_ID = W.RowID), 0) AS Stock" &
                          " FROM Warehouse W, Good G WHERE G.RowID = @G", Where, "@G", Good_ID)
        End Function

    End Class

End Namespace
