Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' Lines of warehouse documents (WhDocD) and the stock they move in GoodWarehouse. Input lines
    ''' fill InputValue / CalculatedInputValue, output lines OutputValue / CalculatedOutputValue, in
    ''' the good's main measure unit for the calculated ones.
    ''' </summary>
    Public Class WhDocD
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>Writes the lines of a document from a select of (Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Quantity, CalculatedQuantity, RowDesc).</summary>
        Private Function InsertFrom(ByVal Where As String, ByVal IsInput As Boolean, ByVal WhDocH_ID As Long, ByVal [Select] As String, ByVal ParamArray Params() As Object) As Boolean
            Dim Values As String = If(IsInput, "Q.Quantity, Q.CalculatedQuantity, 0, 0", "0, 0, Q.Quantity, Q.CalculatedQuantity")
            Dim P As New List(Of Object)(Params)
            P.AddRange(New Object() {"@WhDocH_ID", WhDocH_ID, "@FY", FinancialYear_ID()})
            Return Run(Where, "INSERT INTO WhDocD (FinancialYear_ID, WhDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, InputValue, CalculatedInputValue, OutputValue, CalculatedOutputValue, RowDesc, IsActive)" &
                       " SELECT @FY, @WhDocH_ID, Q.Good_ID, Q.MeasureUnit_ID, Q.Main_MeasureUnit_ID, " & Values & ", Q.RowDesc, 1 FROM (" & [Select] & ") Q", P.ToArray())
        End Function

        ''' <summary>The products of a manufacture document enter the warehouse.</summary>
        Public Function Insert_1(ByVal WhDocH_ID As Long, ByVal ManufactureDocH_ID As Long) As Boolean
            Return InsertFrom("Insert_1", True, WhDocH_ID, "SELECT Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Quantity, CalculatedQuantity, RowDesc FROM ManufactureDocD WHERE ManufactureDocH_ID = @ID", "@ID", ManufactureDocH_ID)
        End Function

        ''' <summary>The materials of a product's formula leave the warehouse for Quantity of the product.</summary>
        Public Function Insert_2(ByVal WhDocH_ID As Long, ByVal Good_ID As Long, ByVal Quantity As Decimal) As Boolean
            Return InsertFrom("Insert_2", False, WhDocH_ID, "SELECT F.Primary_Good_ID AS Good_ID, G.Main_MeasureUnit_ID AS MeasureUnit_ID, G.Main_MeasureUnit_ID, F.ConsumeValue * @Q AS Quantity," &
                              " F.ConsumeValue * @Q AS CalculatedQuantity, '' AS RowDesc FROM ProductionFormula F INNER JOIN Good G ON G.RowID = F.Primary_Good_ID WHERE F.Product_Good_ID = @ID AND F.IsActive = 1",
                              "@ID", Good_ID, "@Q", Quantity)
        End Function

        ''' <summary>The lines of a shift document enter the destination warehouse.</summary>
        Public Function Insert_3(ByVal WhDocH_ID As Long, ByVal ShiftDocH_ID As Long) As Boolean
            Return InsertFrom("Insert_3", True, WhDocH_ID, "SELECT Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Quantity, CalculatedQuantity, RowDesc FROM ShiftDocD WHERE ShiftDocH_ID = @ID", "@ID", ShiftDocH_ID)
        End Function

        ''' <summary>The lines of a shift document leave the source warehouse.</summary>
        Public Function Insert_4(ByVal WhDocH_ID As Long, ByVal ShiftDocH_ID As Long) As Boolean
            Return InsertFrom("Insert_4", False, WhDocH_ID, "SELECT Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Quantity, CalculatedQuantity, RowDesc FROM ShiftDocD WHERE ShiftDocH_ID = @ID", "@ID", ShiftDocH_ID)
        End Function

        ''' <summary>A stock count: the goods counted below their stock leave the warehouse by the difference.</summary>
        Public Function Insert_5(ByVal WhDocH_ID As Long, ByVal WarehouseComputationDocH_ID As Long) As Boolean
            Return InsertFrom("Insert_5", False, WhDocH_ID, "SELECT Good_ID, Main_MeasureUnit_ID AS MeasureUnit_ID, Main_MeasureUnit_ID, CalculatedOutputValue AS Quantity, CalculatedOutputValue AS CalculatedQuantity, RowDesc" &
                              " FROM WarehouseComputationDocD WHERE WarehouseComputationDocH_ID = @ID AND CalculatedOutputValue > 0", "@ID", WarehouseComputationDocH_ID)
        End Function

        ''' <summary>A stock count: the goods counted above their stock enter the warehouse by the difference.</summary>
        Public Function Insert_6(ByVal WhDocH_ID As Long, ByVal WarehouseComputationDocH_ID As Long) As Boolean
            Return InsertFrom("Insert_6", True, WhDocH_ID, "SELECT Good_ID, Main_MeasureUnit_ID AS MeasureUnit_ID, Main_MeasureUnit_ID, CalculatedInputValue AS Quantity, CalculatedInputValue AS CalculatedQuantity, RowDesc" &
                              " FROM WarehouseComputationDocD WHERE WarehouseComputationDocH_ID = @ID AND CalculatedInputValue > 0", "@ID", WarehouseComputationDocH_ID)
        End Function

        ''' <summary>A line of an invoice brought over from the older version: its quantities in and out at a unit price, in the unit given.</summary>
        Public Function Insert_Melvetia_Convert(ByVal WhDocH_ID As Long, ByVal Good_ID As Long, ByVal MeasureUnit_ID As Long, ByVal Fix_DiscountType_ID As Integer,
                                                ByVal InputValue As Decimal, ByVal OutputValue As Decimal, ByVal UnitPrice As Decimal, ByVal DiscountPercent As Decimal,
                                                ByVal DiscountPrice As Decimal, ByVal TaxPercent As Decimal, ByVal TaxPrice As Decimal, ByVal RowDesc As String) As Boolean
            Try
                Dim Price As Decimal = (InputValue + OutputValue) * UnitPrice
                InsertDoc("WhDocD", "", "FinancialYear_ID", FinancialYear_ID(), "WhDocH_ID", WhDocH_ID, "Good_ID", Good_ID, "MeasureUnit_ID", MeasureUnit_ID,
                          "Main_MeasureUnit_ID", MeasureUnit_ID, "Fix_DiscountType_ID", Fix_DiscountType_ID, "InputValue", InputValue, "CalculatedInputValue", InputValue,
                          "OutputValue", OutputValue, "CalculatedOutputValue", OutputValue, "UnitPrice", UnitPrice, "QuantityInUnitPrice", Price,
                          "TotalPrice", Price - DiscountPrice + TaxPrice, "DiscountPercent", DiscountPercent, "DiscountPrice", DiscountPrice, "TaxPercent", TaxPercent,
                          "TaxPrice", TaxPrice, "RowDesc", RowDesc)
                Return True
            Catch
                Return Fail("WhDocD.Insert_Melvetia_Convert")
            End Try
        End Function

        ''' <summary>Adds (Sign 1) or takes back (Sign -1) what a document's lines move to the stock of its warehouse.</summary>
        Private Function MoveStock(ByVal Where As String, ByVal WhDocH_ID As Long, ByVal Sign As Integer) As Boolean
            Const Lines As String = " FROM WhDocD D INNER JOIN WhDocH H ON H.RowID = D.WhDocH_ID WHERE D.WhDocH_ID = @ID"
            Return Run(Where, "INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) SELECT DISTINCT D.Good_ID, H.Warehouse_ID, 0" & Lines &
                       " AND NOT EXISTS (SELECT * FROM GoodWarehouse G WHERE G.Good_ID = D.Good_ID AND G.Warehouse_ID = H.Warehouse_ID); " &
                       "UPDATE GoodWarehouse SET Stock = Stock + @Sign * ISNULL((SELECT SUM(D.CalculatedInputValue - D.CalculatedOutputValue)" & Lines &
                       " AND D.Good_ID = GoodWarehouse.Good_ID AND H.Warehouse_ID = GoodWarehouse.Warehouse_ID), 0)", "@ID", WhDocH_ID, "@Sign", Sign)
        End Function

        Public Function Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(ByVal WhDocH_ID As Long, ByVal Fix_WhDocType1_ID As Integer) As Boolean
            Return MoveStock("Update_Stock_In_GoodWarehouse_After_Insert_WhDoc", WhDocH_ID, 1)
        End Function

        Public Function Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(ByVal WhDocH_ID As Long, ByVal Fix_WhDocType1_ID As Integer) As Boolean
            Return MoveStock("Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc", WhDocH_ID, -1)
        End Function

        ''' <summary>A purchase invoice sets the goods' purchase price to its price per main unit.</summary>
        Public Function Update_PurchasePrice_From_PurchaseInvoice(ByVal WhDocH_ID As Long) As Boolean
            Return Run("Update_PurchasePrice_From_PurchaseInvoice", "UPDATE Good SET PurchasePrice = (SELECT MAX(D.QuantityInUnitPrice / D.CalculatedInputValue) FROM WhDocD D" &
                       " WHERE D.WhDocH_ID = @ID AND D.Good_ID = Good.RowID AND D.CalculatedInputValue > 0) WHERE RowID IN (SELECT Good_ID FROM WhDocD WHERE WhDocH_ID = @ID AND CalculatedInputValue > 0)", "@ID", WhDocH_ID)
        End Function

        ''' <summary>A purchase invoice sets the goods' sale price to the sale price given on its lines.</summary>
        Public Function Update_SalePrice_From_PurchaseInvoice(ByVal WhDocH_ID As Long) As Boolean
            Return Run("Update_SalePrice_From_PurchaseInvoice", "UPDATE Good SET SalePrice = (SELECT MAX(D.SaleUnitPrice) FROM WhDocD D WHERE D.WhDocH_ID = @ID AND D.Good_ID = Good.RowID)" &
                       " WHERE RowID IN (SELECT Good_ID FROM WhDocD WHERE WhDocH_ID = @ID AND SaleUnitPrice > 0)", "@ID", WhDocH_ID)
        End Function

    End Class

End Namespace
