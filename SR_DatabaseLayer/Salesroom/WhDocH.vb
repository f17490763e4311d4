Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' Warehouse documents and invoices (WhDocH). Numbers run per type (Fix_WhDocType2) and financial
    ''' year. Documents made by a manufacture, shift or stock-count document keep its RowID.
    ''' </summary>
    Public Class WhDocH
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' Extra select columns, starting with a comma so they follow the table's own column list:
        ''' for each looked-up row, _C is its RowCode and _N its RowName, and the two totals are
        ''' repeated under the ...Items names. Every alias here must match one in Joins, and T is
        ''' the WhDocH row itself.
        ''' </summary>
        Private Const Names As String = ", P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, W.RowName AS Warehouse_ID_N, F1.RowName AS Fix_WhDocType1_ID_N, F2.RowName AS Fix_WhDocType2_ID_N," &
            " C.RowName AS Coffer_ID_N, FD.RowName AS Fix_DiscountType_ID_N, FR.RowName AS Fix_RecordStatusType_ID_N, T.TotalDiscountPrice AS TotalDiscountPriceItems, T.TotalTaxPrice AS TotalTaxPriceItems"
        ''' <summary>
        ''' Every lookup is a LEFT JOIN, so a document whose person, coffer, discount type or status
        ''' has no matching row is still returned, with NULL in that _C or _N column instead of
        ''' being dropped.
        ''' </summary>
        Private Const Joins As String = " LEFT JOIN Person P ON P.RowID = T.Person_ID LEFT JOIN Warehouse W ON W.RowID = T.Warehouse_ID" &
            " LEFT JOIN Fix_WhDocType1 F1 ON F1.RowID = T.Fix_WhDocType1_ID LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = T.Fix_WhDocType2_ID LEFT JOIN Coffer C ON C.RowID = T.Coffer_ID" &
            " LEFT JOIN Fix_DiscountType FD ON FD.RowID = T.Fix_DiscountType_ID LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"

        Public Function Insert_(ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal Fix_DiscountType_ID As Integer,
                                ByVal Coffer_ID As Long, ByVal Person_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal DiscountPercent As Decimal,
                                ByVal DiscountPrice As Decimal, ByVal SettlePrice As Decimal, ByVal RowDesc As String, ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal,
                                ByVal TotalPrice As Decimal, ByVal TotalDiscountPrice As Decimal, ByVal TotalTaxPrice As Decimal, ByVal PayablePrice As Decimal,
                                ByVal ReferenceValue As String, ByVal TotalIncreasePrice As Decimal, ByVal TotalDecreasePrice As Decimal,
                                ByVal TotalQuantityInUnitPrice As Decimal, ByVal UniqueIdentifier As Object) As Boolean
            Try
                ' The row is stamped with the current FinancialYear_ID(), the year that
                ' Get_New_DocNo and Get_RowID filter on, and MDate is derived from FDate here so
                ' both dates are written together; Update_ recomputes it the same way. DocNo is
                ' stored as given: uniqueness by type and year is only checked by IsUnique_DocNo,
                ' which this method does not call.
                InsertDoc("WhDocH", UniqueIdentifier, "FinancialYear_ID", FinancialYear_ID(), "Fix_WhDocType1_ID", Fix_WhDocType1_ID, "Fix_WhDocType2_ID", Fix_WhDocType2_ID,
                          "Warehouse_ID", Warehouse_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID, "Coffer_ID", Coffer_ID, "Person_ID", Person_ID, "DocNo", DocNo,
                          "FDate", FDate, "MDate", MDate(FDate), "DiscountPercent", DiscountPercent, "DiscountPrice", DiscountPrice, "SettlePrice", SettlePrice,
                          "RowDesc", RowDesc, "TaxPercent", TaxPercent, "TaxPrice", TaxPrice, "TotalPrice", TotalPrice, "TotalDiscountPrice", TotalDiscountPrice,
                          "TotalTaxPrice", TotalTaxPrice, "PayablePrice", PayablePrice, "ReferenceValue", ReferenceValue, "TotalIncreasePrice", TotalIncreasePrice,
                          "TotalDecreasePrice", TotalDecreasePrice, "TotalQuantityInUnitPrice", TotalQuantityInUnitPrice)
                Return True
            Catch
                ' Any exception stops at this catch; the method's label goes to Fail and Fail's
                ' result is returned instead of True.
                Return Fail("WhDocH.Insert_")
            End Try
        End Function

        ''' <summary>A document made by another one (Link: ManufactureDocH_ID, ShiftDocH_ID or WarehouseComputationDocH_ID); its lines come from that document.</summary>
        Private Function InsertLinked(ByVal Link As String, ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long,
                                      ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String, ByVal PayablePrice As Decimal, ByVal Doc_ID As Long, ByVal IsActive As Boolean) As Boolean
            Try
                ' Unlike Insert_, the unique identifier is an empty string and the person, coffer,
                ' discount and tax columns are not written; the column named by Link receives the
                ' source document's RowID, and IsActive is written explicitly.
                InsertDoc("WhDocH", "", "FinancialYear_ID", FinancialYear_ID(), "Fix_WhDocType1_ID", Fix_WhDocType1_ID, "Fix_WhDocType2_ID", Fix_WhDocType2_ID,
                          "Warehouse_ID", Warehouse_ID, "DocNo", DocNo, "FDate", FDate, "MDate", MDate(FDate), "RowDesc", RowDesc, "PayablePrice", PayablePrice,
                          Link, Doc_ID, "IsActive", IsActive)
                Return True
            Catch
                ' The link column is added to the label so a failure shows which of Insert_2,
                ' Insert_3 or Insert_4 it came from.
                Return Fail("WhDocH.Insert_ " & Link)
            End Try
        End Function

        ''' <summary>
        ''' Insert_2, Insert_3 and Insert_4 differ only in which link column gets the source RowID;
        ''' the same suffixes are used by Delete_2..4 and Get_RowID_2..4.
        ''' </summary>
        Public Function Insert_2(ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String,
                                 ByVal RowDesc As String, ByVal PayablePrice As Decimal, ByVal ManufactureDocH_ID As Long, ByVal IsActive As Boolean) As Boolean
            Return InsertLinked("ManufactureDocH_ID", Fix_WhDocType1_ID, Fix_WhDocType2_ID, Warehouse_ID, DocNo, FDate, RowDesc, PayablePrice, ManufactureDocH_ID, IsActive)
        End Function

        Public Function Insert_3(ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String,
                                 ByVal RowDesc As String, ByVal PayablePrice As Decimal, ByVal ShiftDocH_ID As Long, ByVal IsActive As Boolean) As Boolean
            Return InsertLinked("ShiftDocH_ID", Fix_WhDocType1_ID, Fix_WhDocType2_ID, Warehouse_ID, DocNo, FDate, RowDesc, PayablePrice, ShiftDocH_ID, IsActive)
        End Function

        Public Function Insert_4(ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String,
                                 ByVal RowDesc As String, ByVal PayablePrice As Decimal, ByVal WarehouseComputationDocH_ID As Long, ByVal IsActive As Boolean) As Boolean
            Return InsertLinked("WarehouseComputationDocH_ID", Fix_WhDocType1_ID, Fix_WhDocType2_ID, Warehouse_ID, DocNo, FDate, RowDesc, PayablePrice, WarehouseComputationDocH_ID, IsActive)
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal Fix_DiscountType_ID As Integer,
                                ByVal Coffer_ID As Long, ByVal Person_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal DiscountPercent As Decimal,
                                ByVal DiscountPrice As Decimal, ByVal RowDesc As String, ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal,
                                ByVal TotalPrice As Decimal, ByVal TotalDiscountPrice As Decimal, ByVal TotalTaxPrice As Decimal, ByVal PayablePrice As Decimal,
                                ByVal ReferenceValue As String, ByVal TotalIncreasePrice As Decimal, ByVal TotalDecreasePrice As Decimal,
                                ByVal TotalQuantityInUnitPrice As Decimal) As Boolean
            Try
                ' FinancialYear_ID, Fix_WhDocType1_ID and SettlePrice are not written here;
                ' SettlePrice changes only through Update_SettlePrice. Changing Fix_WhDocType2_ID
                ' or DocNo can collide with another document, so IsUnique_DocNo with this RowID is
                ' the check to run first.
                Return UpdateRow("WhDocH", RowID, "Fix_WhDocType2_ID", Fix_WhDocType2_ID, "Warehouse_ID", Warehouse_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID,
                                 "Coffer_ID", Coffer_ID, "Person_ID", Person_ID, "DocNo", DocNo, "FDate", FDate, "MDate", MDate(FDate), "DiscountPercent", DiscountPercent,
                                 "DiscountPrice", DiscountPrice, "RowDesc", RowDesc, "TaxPercent", TaxPercent, "TaxPrice", TaxPrice, "TotalPrice", TotalPrice,
                                 "TotalDiscountPrice", TotalDiscountPrice, "TotalTaxPrice", TotalTaxPrice, "PayablePrice", PayablePrice, "ReferenceValue", ReferenceValue,
                                 "TotalIncreasePrice", TotalIncreasePrice, "TotalDecreasePrice", TotalDecreasePrice, "TotalQuantityInUnitPrice", TotalQuantityInUnitPrice)
            Catch
                Return Fail("WhDocH.Update_")
            End Try
        End Function

        ''' <summary>The amount settled in cash from the coffer.</summary>
        Public Function Update_SettlePrice(ByVal RowID As Long, ByVal SettlePrice As Decimal, ByVal Coffer_ID As Long) As Boolean
            Try
                ' Only SettlePrice and Coffer_ID are written; TotalPrice, PayablePrice and the
                ' other totals stay as they are.
                Return UpdateRow("WhDocH", RowID, "SettlePrice", SettlePrice, "Coffer_ID", Coffer_ID)
            Catch
                Return Fail("WhDocH.Update_SettlePrice")
            End Try
        End Function

        ''' <summary>Deletes the document with its lines, increases, decreases and links.</summary>
        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Child rows go first and the header last, so no line, increase, decrease or
                ' payment link is left pointing at a deleted WhDocH row. This method undoes
                ' nothing when a later step throws, so earlier deletions are only reverted by a
                ' surrounding transaction.
                DeleteLogged("WhDocD", 33, "WhDocH_ID", RowID)
                DeleteLogged("WhDocHInvoiceIncrease", 41, "WhDocH_ID", RowID)
                DeleteLogged("WhDocHInvoiceDecrease", 42, "WhDocH_ID", RowID)
                DeleteLogged("WhDocHBankAccount", 34, "WhDocH_ID", RowID)
                DeleteLogged("WhDocHChequePayH", 35, "WhDocH_ID", RowID)
                DeleteLogged("WhDocHChequeRecH", 36, "WhDocH_ID", RowID)
                DeleteLogged("WhDocH", 32, "RowID", RowID)
                Return True
            Catch
                Return Fail("WhDocH.Delete_")
            End Try
        End Function

        ''' <summary>Deletes the documents made by a manufacture (2), shift (3) or stock-count (4) document.</summary>
        Private Function DeleteLinked(ByVal Link As String, ByVal Doc_ID As Long) As Boolean
            ' Link is spliced into the SQL text rather than passed as a parameter, so it must be a
            ' column name; Delete_2, Delete_3 and Delete_4 are the only callers and pass fixed
            ' names. Each document goes through Delete_ so its child rows go too; no matching
            ' document means True.
            For Each R As DataRow In Table("SELECT RowID FROM WhDocH WHERE " & Link & " = @ID", "@ID", Doc_ID).Rows
                ' The loop stops at the first Delete_ that does not return True and reports False;
                ' documents after it are left in place.
                If Not Delete_(CLng(R(0))) Then Return False
            Next
            Return True
        End Function

        Public Function Delete_2(ByVal ManufactureDocH_ID As Long) As Boolean
            Return DeleteLinked("ManufactureDocH_ID", ManufactureDocH_ID)
        End Function

        Public Function Delete_3(ByVal ShiftDocH_ID As Long) As Boolean
            Return DeleteLinked("ShiftDocH_ID", ShiftDocH_ID)
        End Function

        Public Function Delete_4(ByVal WarehouseComputationDocH_ID As Long) As Boolean
            Return DeleteLinked("WarehouseComputationDocH_ID", WarehouseComputationDocH_ID)
        End Function

        ''' <summary>The RowID of a document of the current financial year by number and type, -1 when there is none.</summary>
        Public Function Get_RowID(ByVal DocNo As Long, ByVal Fix_WhDocType2_ID As Integer) As Long
            ' MAX picks the highest RowID when the same number and type appear more than once in
            ' the year.
            Return CLng(Number("SELECT MAX(RowID) FROM WhDocH WHERE DocNo = @No AND Fix_WhDocType2_ID = @T AND FinancialYear_ID = @FY", -1,
                               "@No", DocNo, "@T", Fix_WhDocType2_ID, "@FY", FinancialYear_ID()))
        End Function

        Private Function Get_RowID_Linked(ByVal Link As String, ByVal Doc_ID As Long, ByVal Fix_WhDocType2_ID As Integer) As Long
            ' Unlike Get_RowID there is no financial year filter: a linked document is found
            ' through its source, and the type picks one among the documents linked to that
            ' source.
            Return CLng(Number("SELECT MAX(RowID) FROM WhDocH WHERE " & Link & " = @ID AND Fix_WhDocType2_ID = @T", -1, "@ID", Doc_ID, "@T", Fix_WhDocType2_ID))
        End Function

        Public Function Get_RowID_2(ByVal ManufactureDocH_ID As Long, ByVal Fix_WhDocType2_ID As Integer) As Long
            Return Get_RowID_Linked("ManufactureDocH_ID", ManufactureDocH_ID, Fix_WhDocType2_ID)
        End Function

        Public Function Get_RowID_3(ByVal ShiftDocH_ID As Long, ByVal Fix_WhDocType2_ID As Integer) As Long
            Return Get_RowID_Linked("ShiftDocH_ID", ShiftDocH_ID, Fix_WhDocType2_ID)
        End Function

        Public Function Get_RowID_4(ByVal WarehouseComputationDocH_ID As Long, ByVal Fix_WhDocType2_ID As Integer) As Long
            Return Get_RowID_Linked("WarehouseComputationDocH_ID", WarehouseComputationDocH_ID, Fix_WhDocType2_ID)
        End Function

        ''' <summary>The next number of a type in the current financial year.</summary>
        Public Function Get_New_DocNo(ByVal Fix_WhDocType2_ID As Integer) As Long
            ' Gaps are not filled: with numbers 1, 2 and 7 of this type in the year the result is
            ' 8, and with none ISNULL turns the NULL MAX into 0, giving 1. The number is not
            ' reserved, so two callers asking before either inserts get the same value.
            Return CLng(Number("SELECT ISNULL(MAX(DocNo), 0) + 1 FROM WhDocH WHERE Fix_WhDocType2_ID = @T AND FinancialYear_ID = @FY", 1,
                               "@T", Fix_WhDocType2_ID, "@FY", FinancialYear_ID()))
        End Function

        Public Function IsUnique_DocNo(ByVal DocNo As Long, ByVal Fix_WhDocType2_ID As Integer, ByVal FinancialYear_ID As Long, ByVal RowID As Long) As Boolean
            ' The parameter FinancialYear_ID hides the FinancialYear_ID() function inside this
            ' method, so any year can be checked. RowID <> @RowID keeps a document being edited
            ' from counting itself; example: DocNo 5 held only by RowID 12 gives True for RowID 12
            ' and False for any other RowID.
            Return Number("SELECT COUNT(*) FROM WhDocH WHERE DocNo = @No AND Fix_WhDocType2_ID = @T AND FinancialYear_ID = @FY AND RowID <> @RowID", 0,
                          "@No", DocNo, "@T", Fix_WhDocType2_ID, "@FY", FinancialYear_ID, "@RowID", RowID) = 0
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            Return SelectRowsJoin("WhDocH", Names, Joins, " AND RowID = @RowID", "@RowID", RowID)
        End Function

        ''' <summary>The documents of a type (all invoice types when it is 0 or less) dated FDate1 to FDate2.</summary>
        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            ' Example: @T = 5 returns only type 5, while @T = 0 returns every type whose
            ' Fix_WhDocType2 row has IsInvoice = 1, so non-invoice types never appear then. FDate
            ' holds strings, so BETWEEN compares text and the bounds must use the stored format.
            ' Where is appended as is and must begin with AND.
            Return SelectRowsJoin("WhDocH", Names, Joins, " AND FDate BETWEEN @F1 AND @F2 AND (Fix_WhDocType2_ID = @T OR (@T <= 0 AND Fix_WhDocType2_ID IN (SELECT RowID FROM Fix_WhDocType2 WHERE IsInvoice = 1))) " & Where,
                                  "@F1", FDate1, "@F2", FDate2, "@T", Fix_WhDocType2_ID)
        End Function

        ''' <summary>The cheques received and paid that settle an invoice: one row a link (TableName, its RowID) with the cheque (ChequeRowID).</summary>
        Public Function Select_Invoice_Checks(ByVal WhDocH_ID As Long, ByVal Where As String) As DataTable
            ' UNION ALL gives the second branch the column names of the first, and ChequeType is a
            ' fixed text label per branch; for a paid cheque PageSerial comes from its cheque book
            ' page and BankName from the account reached through page, book and account. Wrapping
            ' both in Q lets Where, which must begin with AND, filter on those shared names.
            Return Table("SELECT * FROM (SELECT L.RowID, 'WhDocHChequeRecH' AS TableName, C.RowID AS ChequeRowID, N'دریافتی' AS ChequeType, C.PageSerial, C.BankName, C.FDate2, C.ChequePrice, C.Regard, C.RowDesc, F.RowName AS Fix_ChequeStatus_ID_N" &
                         " FROM WhDocHChequeRecH L INNER JOIN ChequeRecH C ON C.RowID = L.ChequeRecH_ID LEFT JOIN Fix_ChequeRecStatus F ON F.RowID = C.Fix_ChequeRecStatus_ID WHERE L.WhDocH_ID = @ID" &
                         " UNION ALL SELECT L.RowID, 'WhDocHChequePayH', C.RowID, N'پرداختی', BP.PageSerial, BA.RowName, C.FDate2, C.ChequePrice, C.Regard, C.RowDesc, F.RowName" &
                         " FROM WhDocHChequePayH L INNER JOIN ChequePayH C ON C.RowID = L.ChequePayH_ID LEFT JOIN ChequeBookPage BP ON BP.RowID = C.ChequeBookPage_ID" &
                         " LEFT JOIN ChequeBook CB ON CB.RowID = BP.ChequeBook_ID LEFT JOIN BankAccount BA ON BA.RowID = CB.BankAccount_ID" &
                         " LEFT JOIN Fix_ChequePayStatus F ON F.RowID = C.Fix_ChequePayStatus_ID WHERE L.WhDocH_ID = @ID) Q WHERE (1 = 1) " & Where, "@ID", WhDocH_ID)
        End Function

        ''' <summary>The sum of the cheques received and paid on an invoice.</summary>
        Public Function Get_SUM_CheckPrice(ByVal WhDocH_ID As Long) As Decimal
            ' Each SUM is wrapped in ISNULL on its own because SUM over no rows gives NULL and
            ' NULL plus a number is NULL: received cheques of 500 and no paid ones give 500 + 0 =
            ' 500 rather than NULL.
            Return Number("SELECT ISNULL((SELECT SUM(C.ChequePrice) FROM WhDocHChequeRecH L INNER JOIN ChequeRecH C ON C.RowID = L.ChequeRecH_ID WHERE L.WhDocH_ID = @ID), 0)" &
                          " + ISNULL((SELECT SUM(C.ChequePrice) FROM WhDocHChequePayH L INNER JOIN ChequePayH C ON C.RowID = L.ChequePayH_ID WHERE L.WhDocH_ID = @ID), 0)", 0, "@ID", WhDocH_ID)
        End Function

        ''' <summary>The sum settled on an invoice through card readers of bank accounts.</summary>
        Public Function Get_SUM_CardReaderSettlePrice(ByVal WhDocH_ID As Long) As Decimal
            ' Only WhDocHBankAccount rows are summed; neither this nor the cheque sum includes the
            ' document's own SettlePrice.
            Return Number("SELECT ISNULL(SUM(SettlePrice), 0) FROM WhDocHBankAccount WHERE WhDocH_ID = @ID", 0, "@ID", WhDocH_ID)
        End Function

    End Class

End Namespace
