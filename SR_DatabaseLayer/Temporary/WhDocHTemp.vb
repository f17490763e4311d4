Imports System.Data.SqlClient

Namespace Temporary

    ''' <summary>
    ''' Draft invoices: the header and lines of an invoice being typed, kept so that an invoice left
    ''' unsaved can be restored (Fix_WhDocHTempType_ID: 1 draft, 2 cancelled, 3 restored).
    ''' </summary>
    Public Class WhDocHTemp
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal Fix_WhDocType1_ID As Integer, ByVal Fix_WhDocType2_ID As Integer, ByVal Warehouse_ID As Long, ByVal Fix_DiscountType_ID As Integer,
                                ByVal Person_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal DiscountPercent As Decimal, ByVal DiscountPrice As Decimal,
                                ByVal SettlePrice As Decimal, ByVal RowDesc As String, ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal, ByVal TotalPrice As Decimal,
                                ByVal TotalDiscountPrice As Decimal, ByVal TotalTaxPrice As Decimal, ByVal PayablePrice As Decimal, ByVal UniqueIdentifier As Guid) As Boolean
            Try
                ' The state is always 1 on insert. Unlike WhDocH.Insert_, no financial year, MDate
                ' or coffer is written, and the DocNo is stored as given with nothing here
                ' checking it.
                InsertDoc("WhDocHTemp", UniqueIdentifier, "Fix_WhDocHTempType_ID", 1, "Fix_WhDocType1_ID", Fix_WhDocType1_ID, "Fix_WhDocType2_ID", Fix_WhDocType2_ID,
                          "Warehouse_ID", Warehouse_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID, "Person_ID", Person_ID, "DocNo", DocNo, "FDate", FDate,
                          "DiscountPercent", DiscountPercent, "DiscountPrice", DiscountPrice, "SettlePrice", SettlePrice, "RowDesc", RowDesc, "TaxPercent", TaxPercent,
                          "TaxPrice", TaxPrice, "TotalPrice", TotalPrice, "TotalDiscountPrice", TotalDiscountPrice, "TotalTaxPrice", TotalTaxPrice, "PayablePrice", PayablePrice)
                Return True
            Catch
                Return Fail("WhDocHTemp.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal Warehouse_ID As Long, ByVal Fix_DiscountType_ID As Integer, ByVal Person_ID As Long, ByVal DocNo As Long,
                                ByVal FDate As String, ByVal DiscountPercent As Decimal, ByVal DiscountPrice As Decimal, ByVal RowDesc As String, ByVal TaxPercent As Decimal,
                                ByVal TaxPrice As Decimal, ByVal TotalPrice As Decimal, ByVal TotalDiscountPrice As Decimal, ByVal TotalTaxPrice As Decimal, ByVal PayablePrice As Decimal) As Boolean
            Try
                ' Neither the invoice types nor the state are written here; the state changes only
                ' through Update_Fix_WhDocHTempType_ID, and unlike WhDocH.Update_ no MDate is
                ' derived.
                Return UpdateRow("WhDocHTemp", RowID, "Warehouse_ID", Warehouse_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID, "Person_ID", Person_ID, "DocNo", DocNo,
                                 "FDate", FDate, "DiscountPercent", DiscountPercent, "DiscountPrice", DiscountPrice, "RowDesc", RowDesc, "TaxPercent", TaxPercent,
                                 "TaxPrice", TaxPrice, "TotalPrice", TotalPrice, "TotalDiscountPrice", TotalDiscountPrice, "TotalTaxPrice", TotalTaxPrice, "PayablePrice", PayablePrice)
            Catch
                Return Fail("WhDocHTemp.Update_")
            End Try
        End Function

        Public Function Update_Fix_WhDocHTempType_ID(ByVal RowID As Long, ByVal Fix_WhDocHTempType_ID As Integer) As Boolean
            Try
                ' Writes only the state column; the header and its lines are left as they are, so
                ' a cancelled or restored draft keeps its data.
                Return UpdateRow("WhDocHTemp", RowID, "Fix_WhDocHTempType_ID", Fix_WhDocHTempType_ID)
            Catch
                Return Fail("WhDocHTemp.Update_Fix_WhDocHTempType_ID")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Lines go first so none is left pointing at a deleted header; 39 is the same
                ' number WhDocDTemp.Delete_ writes into DeletedRecords as Fix_PublishTables_ID for
                ' a line. A throw after the first step leaves the lines already removed unless a
                ' surrounding transaction reverts them.
                DeleteLogged("WhDocDTemp", 39, "WhDocHTemp_ID", RowID)
                DeleteLogged("WhDocHTemp", 38, "RowID", RowID)
                Return True
            Catch
                Return Fail("WhDocHTemp.Delete_")
            End Try
        End Function

        Public Function Get_CountItems(ByVal RowID As Long) As Integer
            ' Counts the lines stored for this draft header, 0 when it has none; RowID here is the
            ' header's RowID.
            Return CInt(Number("SELECT COUNT(*) FROM WhDocDTemp WHERE WhDocHTemp_ID = @ID", 0, "@ID", RowID))
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            ' Empty name and join strings return only the draft table's own columns, without the
            ' lookups that Select_All adds.
            Return SelectRowsJoin("WhDocHTemp", "", "", " AND RowID = @ID", "@ID", RowID)
        End Function

        ''' <summary>The drafts of an invoice type (all types when it is 0 or less).</summary>
        Public Function Select_All(ByVal Fix_WhDocType2_ID As Integer, ByVal Where As String) As DataTable
            ' There is no date filter, and @T <= 0 returns drafts of every type, unlike
            ' WhDocH.Select_All which then keeps only invoice types. FT adds the state's name;
            ' Where is appended as is and must begin with AND.
            Return SelectRowsJoin("WhDocHTemp", ", P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, W.RowName AS Warehouse_ID_N, F2.RowName AS Fix_WhDocType2_ID_N, FT.RowName AS Fix_WhDocHTempType_ID_N",
                                  " LEFT JOIN Person P ON P.RowID = T.Person_ID LEFT JOIN Warehouse W ON W.RowID = T.Warehouse_ID LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = T.Fix_WhDocType2_ID" &
                                  " LEFT JOIN Fix_WhDocHTempType FT ON FT.RowID = T.Fix_WhDocHTempType_ID", " AND (Fix_WhDocType2_ID = @T OR @T <= 0) " & Where, "@T", Fix_WhDocType2_ID)
        End Function

    End Class

    ''' <summary>The lines of a draft invoice, each under the RowID it has in the form's line table (Temp_RowID).</summary>
    Public Class WhDocDTemp
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Private Shared Function Values(ByVal Good_ID As Long, ByVal MeasureUnit_ID As Long, ByVal Main_MeasureUnit_ID As Long, ByVal Fix_DiscountType_ID As Integer,
                                       ByVal Quantity As Decimal, ByVal CalculatedQuantity As Decimal, ByVal UnitPrice As Decimal, ByVal TotalPrice As Decimal,
                                       ByVal DiscountPercent As Decimal, ByVal DiscountPrice As Decimal, ByVal PurchaseUnitPrice As Decimal, ByVal PurchaseTotalPrice As Decimal,
                                       ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal, ByVal RowDesc As String, ByVal SaleUnitPrice As Decimal, ByVal QuantityInUnitPrice As Decimal) As Object()
            ' Builds alternating column-name and value pairs in the form InsertDoc and UpdateRow
            ' take in this document; Insert_ and Update_ both use it, so a line column added here
            ' is written by both.
            Return New Object() {"Good_ID", Good_ID, "MeasureUnit_ID", MeasureUnit_ID, "Main_MeasureUnit_ID", Main_MeasureUnit_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID,
                "Quantity", Quantity, "CalculatedQuantity", CalculatedQuantity, "UnitPrice", UnitPrice, "TotalPrice", TotalPrice, "DiscountPercent", DiscountPercent,
                "DiscountPrice", DiscountPrice, "PurchaseUnitPrice", PurchaseUnitPrice, "PurchaseTotalPrice", PurchaseTotalPrice, "TaxPercent", TaxPercent, "TaxPrice", TaxPrice,
                "RowDesc", RowDesc, "SaleUnitPrice", SaleUnitPrice, "QuantityInUnitPrice", QuantityInUnitPrice}
        End Function

        Public Function Insert_(ByVal WhDocHTemp_ID As Long, ByVal Temp_RowID As Long, ByVal Good_ID As Long, ByVal MeasureUnit_ID As Long, ByVal Main_MeasureUnit_ID As Long,
                                ByVal Fix_DiscountType_ID As Integer, ByVal Quantity As Decimal, ByVal CalculatedQuantity As Decimal, ByVal UnitPrice As Decimal, ByVal TotalPrice As Decimal,
                                ByVal DiscountPercent As Decimal, ByVal DiscountPrice As Decimal, ByVal PurchaseUnitPrice As Decimal, ByVal PurchaseTotalPrice As Decimal,
                                ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal, ByVal RowDesc As String, ByVal SaleUnitPrice As Decimal, ByVal QuantityInUnitPrice As Decimal) As Boolean
            Try
                ' The two key columns come first and are written only on insert: Update_ uses them
                ' to find the row, so they never change.
                Dim P As New List(Of Object)(New Object() {"WhDocHTemp_ID", WhDocHTemp_ID, "Temp_RowID", Temp_RowID})
                P.AddRange(Values(Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID, Quantity, CalculatedQuantity, UnitPrice, TotalPrice, DiscountPercent,
                                  DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc, SaleUnitPrice, QuantityInUnitPrice))
                ' An empty unique identifier is passed, as WhDocH does for linked documents.
                InsertDoc("WhDocDTemp", "", P.ToArray())
                Return True
            Catch
                Return Fail("WhDocDTemp.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal WhDocHTemp_ID As Long, ByVal Temp_RowID As Long, ByVal Good_ID As Long, ByVal MeasureUnit_ID As Long, ByVal Main_MeasureUnit_ID As Long,
                                ByVal Fix_DiscountType_ID As Integer, ByVal Quantity As Decimal, ByVal CalculatedQuantity As Decimal, ByVal UnitPrice As Decimal, ByVal TotalPrice As Decimal,
                                ByVal DiscountPercent As Decimal, ByVal DiscountPrice As Decimal, ByVal PurchaseUnitPrice As Decimal, ByVal PurchaseTotalPrice As Decimal,
                                ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal, ByVal RowDesc As String, ByVal SaleUnitPrice As Decimal, ByVal QuantityInUnitPrice As Decimal) As Boolean
            Try
                ' The line is found by its header and its form RowID, not by its own RowID; MAX
                ' picks the highest if the pair appears twice, and when none matches -1 goes to
                ' UpdateRow as is.
                Dim RowID As Long = CLng(Number("SELECT MAX(RowID) FROM WhDocDTemp WHERE WhDocHTemp_ID = @H AND Temp_RowID = @T", -1, "@H", WhDocHTemp_ID, "@T", Temp_RowID))
                Return UpdateRow("WhDocDTemp", RowID, Values(Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID, Quantity, CalculatedQuantity, UnitPrice, TotalPrice,
                                 DiscountPercent, DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc, SaleUnitPrice, QuantityInUnitPrice))
            Catch
                Return Fail("WhDocDTemp.Update_")
            End Try
        End Function

        Public Function Delete_(ByVal WhDocHTemp_ID As Long, ByVal Temp_RowID As Long) As Boolean
            ' One batch: the INSERT logs every RowID that the DELETE will remove, using the same
            ' WHERE, so each removed line, duplicates included, is recorded under 39 before it
            ' goes. A pair with no line logs and deletes nothing.
            Return Run("Delete_", "INSERT INTO DeletedRecords (Fix_PublishTables_ID, DeletedRowID) SELECT 39, RowID FROM WhDocDTemp WHERE WhDocHTemp_ID = @H AND Temp_RowID = @T; " &
                       "DELETE FROM WhDocDTemp WHERE WhDocHTemp_ID = @H AND Temp_RowID = @T", "@H", WhDocHTemp_ID, "@T", Temp_RowID)
        End Function

        Public Function Select_By_RowID(ByVal WhDocHTemp_ID As Long) As DataTable
            ' Takes the header's RowID and returns every line of that draft, with only the table's
            ' own columns.
            Return SelectRowsJoin("WhDocDTemp", "", "", " AND WhDocHTemp_ID = @ID", "@ID", WhDocHTemp_ID)
        End Function

    End Class

End Namespace
