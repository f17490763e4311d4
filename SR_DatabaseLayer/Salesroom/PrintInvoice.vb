Namespace Salesroom

    Partial Public Class Print

        ''' <summary>An invoice's header for printing, with its person, names, totals and the settings' header and footer texts.</summary>
        Public Function WhDocH(ByVal WhDocH_ID As Long, ByVal Where As String) As DataTable
            ' The inner query picks the single header @ID and renames columns for the report, such
            ' as TotalDiscountPrice as TotalDiscountPriceItems beside H.*. The outer Q lets Where,
            ' appended as text after WHERE (1 = 1), filter on those aliases, and an empty Where
            ' still leaves valid SQL. LEFT JOINs keep a header whose lookups are missing. MAX over
            ' AppSettings yields one header and one footer text even when that table has several
            ' rows, and null when it has none.
            Return GetDataTable(Nothing, Nothing, "SELECT * FROM (SELECT H.*, H.RowID AS WhDocH_RowID, H.TotalQuantityInUnitPrice AS QuantityInUnitPrice, H.TotalDiscountPrice AS TotalDiscountPriceItems," &
                " H.TotalTaxPrice AS TotalTaxPriceItems, FR.RowName AS Fix_RecordStatusType_ID_N, F1.RowName AS Fix_WhDocType1_ID_N, F2.RowName AS Fix_WhDocType2_ID_N," &
                " W.RowName AS Warehouse_ID_N, FD.RowName AS Fix_DiscountType_ID_N, C.RowName AS Coffer_ID_N, P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N," &
                " P.PhoneNumber AS Person_PhoneNumber, P.MobileNumber AS Person_MobileNumber, P.FaxNumber AS Person_FaxNumber, P.EconomicCode AS Person_EconomicCode," &
                " P.NationalCode AS Person_NationalCode, P.Postalcode AS Person_Postalcode, P.Adress AS Person_Adress, UI.RowName AS InsertedBy_N, UU.RowName AS UpdatedBy_N," &
                " (SELECT MAX(InvoiceHeader) FROM AppSettings) AS InvoiceHeader, (SELECT MAX(InvoiceFooter) FROM AppSettings) AS InvoiceFooter" &
                " FROM WhDocH H LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = H.Fix_RecordStatusType_ID LEFT JOIN Fix_WhDocType1 F1 ON F1.RowID = H.Fix_WhDocType1_ID" &
                " LEFT JOIN Fix_WhDocType2 F2 ON F2.RowID = H.Fix_WhDocType2_ID LEFT JOIN Warehouse W ON W.RowID = H.Warehouse_ID LEFT JOIN Fix_DiscountType FD ON FD.RowID = H.Fix_DiscountType_ID" &
                " LEFT JOIN Coffer C ON C.RowID = H.Coffer_ID LEFT JOIN Person P ON P.RowID = H.Person_ID LEFT JOIN UserInfo UI ON UI.RowID = H.InsertedBy" &
                " LEFT JOIN UserInfo UU ON UU.RowID = H.UpdatedBy WHERE H.RowID = @ID) Q WHERE (1 = 1) " & Where, "@ID", WhDocH_ID)
        End Function

        ''' <summary>An invoice's lines for printing, in the order they were entered.</summary>
        Public Function WhDocD(ByVal WhDocH_ID As Long, ByVal Where As String) As DataTable
            ' Quantity adds InputValue and OutputValue, so a line with 0 in and 5 out prints 5.
            ' IranCode and GS1 come from coding systems 2 and 3; MAX chooses one code when a good
            ' has several, and gives null when it has none. ORDER BY follows Where, so Where must
            ' not carry an ORDER BY of its own.
            Return GetDataTable(Nothing, Nothing, "SELECT * FROM (SELECT D.*, D.RowID AS WhDocD_RowID, D.InputValue + D.OutputValue AS Quantity, G.RowCode AS Good_ID_C, G.RowName AS Good_ID_N," &
                " (SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = D.Good_ID AND CodingSystems_ID = 2) AS IranCode," &
                " (SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = D.Good_ID AND CodingSystems_ID = 3) AS GS1, MU.RowName AS MeasureUnit_ID_N" &
                " FROM WhDocD D LEFT JOIN Good G ON G.RowID = D.Good_ID LEFT JOIN MeasureUnit MU ON MU.RowID = D.MeasureUnit_ID WHERE D.WhDocH_ID = @ID) Q WHERE (1 = 1) " & Where &
                " ORDER BY WhDocD_RowID", "@ID", WhDocH_ID)
        End Function

    End Class

End Namespace
