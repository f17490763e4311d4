Imports System.Data.SqlClient
Imports SR_Common

Namespace Salesroom

    ''' <summary>
    ''' Goods and services (Fix_GoodType_ID 1 goods, 2 services): category, main and default
    ''' measure units, prices, discount and tax groups, and their codes in the coding systems
    ''' (the default system's code is RowCode itself).
    ''' </summary>
    Public Class Good
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Owned() As String()
            Get
                Return New String() {"GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID IN (SELECT RowID FROM GoodMeasureUnit WHERE Good_ID = @RowID)", "GoodMeasureUnit WHERE Good_ID = @RowID", "GoodCodingSystems WHERE Good_ID = @RowID", "GoodNumPad WHERE Good_ID = @RowID", "ProductionFormula WHERE Product_Good_ID = @RowID"}
            End Get
        End Property

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' The text starts with a comma so it can follow the base column list, and it uses
                ' T as the alias of the Good row. MAX picks one code when a good has several rows
                ' in a coding system and gives NULL when it has none. CodingSystems_ID 2 comes out
                ' as IranCode and 3 as GS1.
                Return ", GC.RowCode AS GoodCategory_ID_C, GC.RowName AS GoodCategory_ID_N, MM.RowName AS Main_MeasureUnit_ID_N, DM.RowName AS Default_MeasureUnit_ID_N, " &
                       "DG.RowName AS DiscountGroupGood_ID_N, TG.RowName AS TaxGroupGood_ID_N, " &
                       "(SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = T.RowID AND CodingSystems_ID = 2) AS IranCode, " &
                       "(SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = T.RowID AND CodingSystems_ID = 3) AS GS1"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                ' Every join is a LEFT JOIN, so a good with no category, unit or group (for
                ' example an id of -1) still appears, with NULL in the matching _C and _N columns.
                ' MeasureUnit is joined twice, as MM for the main unit and DM for the default one,
                ' so both names come out in the same row.
                Return "LEFT JOIN GoodCategory GC ON GC.RowID = T.GoodCategory_ID LEFT JOIN MeasureUnit MM ON MM.RowID = T.Main_MeasureUnit_ID " &
                       "LEFT JOIN MeasureUnit DM ON DM.RowID = T.Default_MeasureUnit_ID LEFT JOIN DiscountGroupGood DG ON DG.RowID = T.DiscountGroupGood_ID " &
                       "LEFT JOIN TaxGroupGood TG ON TG.RowID = T.TaxGroupGood_ID"
            End Get
        End Property

        ''' <summary>The rows of one good type: 1 goods, 2 services; other values (all but services, products) every type but services.</summary>
        Friend Shared Function GoodTypeCondition(ByVal Fix_GoodType_ID As Integer) As String
            ' The type is written straight into the SQL text, not passed as a parameter. For Kala
            ' or Service the row must have exactly that type, so a good and a service may hold the
            ' same code or name in the uniqueness checks below.
            If Fix_GoodType_ID = Enums.Fix_GoodType.Kala OrElse Fix_GoodType_ID = Enums.Fix_GoodType.Service Then Return "(Fix_GoodType_ID = " & Fix_GoodType_ID & ")"
            ' Any other value gives this fixed text, which keeps every type except 2. So a value
            ' that is neither Kala nor Service widens the search to goods and products together,
            ' not to one type.
            Return "(Fix_GoodType_ID <> 2)"
        End Function

        ''' <summary>
        ''' Optional references default to -1 and prices to 0, so a caller can name only the fields
        ''' it has. The arguments go to Ins as alternating column-name and value pairs, which must
        ''' stay in step. UniqueIdentifierValue and ConvertRowID are set here only; Update_ does not
        ''' take them.
        ''' </summary>
        Public Function Insert_(Optional ByVal GoodCategory_ID As Int64 = -1, Optional ByVal Main_MeasureUnit_ID As Int64 = -1, Optional ByVal Default_MeasureUnit_ID As Int64 = -1,
                                Optional ByVal Fix_GoodType_ID As Integer = 1, Optional ByVal RowCode As String = "", Optional ByVal RowName As String = "", Optional ByVal RowNameEN As String = "",
                                Optional ByVal RowNameAlias As String = "", Optional ByVal PurchasePrice As Decimal = 0, Optional ByVal SalePrice As Decimal = 0, Optional ByVal RowDesc As String = "",
                                Optional ByVal UniqueIdentifierValue As Guid = Nothing, Optional ByVal DiscountGroupGood_ID As Int64 = -1, Optional ByVal TaxGroupGood_ID As Int64 = -1,
                                Optional ByVal OrderPoint As Decimal = 0, Optional ByVal DiscountPrice As Decimal = 0, Optional ByVal ConvertRowID As String = "") As Boolean
            Return Ins("GoodCategory_ID", GoodCategory_ID, "Main_MeasureUnit_ID", Main_MeasureUnit_ID, "Default_MeasureUnit_ID", Default_MeasureUnit_ID,
                       "Fix_GoodType_ID", Fix_GoodType_ID, "RowCode", RowCode, "RowName", RowName, "RowNameEN", RowNameEN, "RowNameAlias", RowNameAlias,
                       "PurchasePrice", PurchasePrice, "SalePrice", SalePrice, "RowDesc", RowDesc, "UniqueIdentifierValue", UniqueIdentifierValue,
                       "DiscountGroupGood_ID", DiscountGroupGood_ID, "TaxGroupGood_ID", TaxGroupGood_ID, "OrderPoint", OrderPoint, "DiscountPrice", DiscountPrice,
                       "ConvertRowID", ConvertRowID)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal GoodCategory_ID As Int64, ByVal Main_MeasureUnit_ID As Int64, ByVal Default_MeasureUnit_ID As Int64, ByVal Fix_GoodType_ID As Integer,
                                ByVal RowCode As String, ByVal RowName As String, ByVal RowNameEN As String, ByVal RowNameAlias As String, ByVal PurchasePrice As Decimal,
                                ByVal SalePrice As Decimal, ByVal RowDesc As String, ByVal IsActive As Boolean, ByVal DiscountGroupGood_ID As Int64,
                                ByVal TaxGroupGood_ID As Int64, ByVal OrderPoint As Decimal, ByVal DiscountPrice As Decimal) As Boolean
            ' Same pairs as Insert_, plus IsActive, which can only be changed here.
            ' UniqueIdentifierValue and ConvertRowID are left out, so an edit keeps the values
            ' given at insert.
            Return Upd(RowID, "GoodCategory_ID", GoodCategory_ID, "Main_MeasureUnit_ID", Main_MeasureUnit_ID, "Default_MeasureUnit_ID", Default_MeasureUnit_ID,
                       "Fix_GoodType_ID", Fix_GoodType_ID, "RowCode", RowCode, "RowName", RowName, "RowNameEN", RowNameEN, "RowNameAlias", RowNameAlias,
                       "PurchasePrice", PurchasePrice, "SalePrice", SalePrice, "RowDesc", RowDesc, "IsActive", IsActive,
                       "DiscountGroupGood_ID", DiscountGroupGood_ID, "TaxGroupGood_ID", TaxGroupGood_ID, "OrderPoint", OrderPoint, "DiscountPrice", DiscountPrice)
        End Function

        Public Overloads Function Select_All(ByVal IsActive As Integer, ByVal Fix_GoodType_ID As Integer, ByVal Where As String) As DataTable
            ' The type condition is put before the caller's Where, with a leading AND, so it joins
            ' the filter the base Select_All builds. Where must itself begin with AND or be empty.
            Return Select_All(IsActive, "AND " & GoodTypeCondition(Fix_GoodType_ID) & " " & Where)
        End Function

        ''' <summary>
        ''' The goods picker's list: goods of a type, only products (goods with a production
        ''' formula) when asked, with their stock in a warehouse (all warehouses when -1), only
        ''' those in stock when asked.
        ''' </summary>
        Public Function Select_1(ByVal IsActive As Integer, ByVal Fix_GoodType_ID As Integer, ByVal OnlyShowProducts As Boolean, ByVal Warehouse_ID As Int64,
                                 ByVal OnlyShowGoodsHaveStock As Boolean, ByVal Where As String) As DataTable
            ' W is the filter on the Good rows. The active and type conditions always apply; the
            ' two optional conditions below are added after them.
            Dim W As String = "AND " & IsActiveCondition(IsActive) & " AND " & GoodTypeCondition(Fix_GoodType_ID) & " "
            ' A good is a product only when at least one ProductionFormula row names it as
            ' Product_Good_ID.
            If OnlyShowProducts Then W &= "AND RowID IN (SELECT Product_Good_ID FROM ProductionFormula) "
            ' Stock here is the summed column that the next line adds to the select list, not a
            ' column of Good.
            If OnlyShowGoodsHaveStock Then W &= "AND Stock > 0 "
            ' The stock subquery adds up GoodWarehouse rows for the good. With @Warehouse_ID = -1
            ' the OR lets every warehouse count: stocks 5 and 3 in two warehouses give 8, while
            ' passing the id of the second gives 3. ISNULL turns "no rows" into 0.
            Return SelectRowsJoin("Good", Extra & ", (SELECT ISNULL(SUM(Stock), 0) FROM GoodWarehouse WHERE Good_ID = T.RowID AND (@Warehouse_ID = -1 OR Warehouse_ID = @Warehouse_ID)) AS Stock", Joins, W & Where, "@Warehouse_ID", Warehouse_ID)
        End Function

        ''' <summary>
        ''' Shadows hides the base check, so a Good object always checks codes within the type
        ''' condition. Pass the edited row's RowID so its own code does not count as a duplicate;
        ''' the default -1 is for a new row.
        ''' </summary>
        Public Shadows Function IsUnique_RowCode(ByVal RowCode As String, ByVal Fix_GoodType_ID As Integer, Optional ByVal RowID As Int64 = -1) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM Good WHERE RowCode = @RowCode AND RowID <> @RowID AND " & GoodTypeCondition(Fix_GoodType_ID), "@RowCode", RowCode, "@RowID", RowID)) = 0
        End Function

        Public Shadows Function IsUnique_RowName(ByVal RowName As String, ByVal Fix_GoodType_ID As Integer, Optional ByVal RowID As Int64 = -1) As Boolean
            ' Same rule as IsUnique_RowCode, applied to names: a good and a service may share a
            ' name, while types other than 1 and 2 are checked against everything except services.
            Return CInt(Scalar("SELECT COUNT(*) FROM Good WHERE RowName = @RowName AND RowID <> @RowID AND " & GoodTypeCondition(Fix_GoodType_ID), "@RowName", RowName, "@RowID", RowID)) = 0
        End Function

        ''' <summary>
        ''' The new code is worked out only among rows of the same type condition, so goods and
        ''' services each have their own numbering. The default type is 1.
        ''' </summary>
        Public Function Get_New_RowCode(Optional ByVal Fix_GoodType_ID As Integer = 1) As Int64
            Return NewRowCode("AND " & GoodTypeCondition(Fix_GoodType_ID))
        End Function

        ''' <summary>The RowID of the good of that type with this code, -1 when there is none.</summary>
        Public Function Get_RowID(ByVal IsActive As Integer, ByVal Fix_GoodType_ID As Integer, ByVal RowCode As String) As Int64
            ' MIN picks the lowest RowID when several active rows of the type share the code. Only
            ' the good's own RowCode is searched here; codes in coding systems and on packaging
            ' are found through GoodCodingSystems and GoodMeasureUnitCodingSystems.
            Return ScalarID("SELECT MIN(RowID) FROM Good WHERE RowCode = @RowCode AND " & IsActiveCondition(IsActive) & " AND " & GoodTypeCondition(Fix_GoodType_ID), "@RowCode", RowCode)
        End Function

        ''' <summary>As Get_RowID, among the goods that have a production formula.</summary>
        Public Function Get_RowID_Product(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' Same as Get_RowID, but the type condition is replaced by membership in
            ' ProductionFormula as a product, so a product of any type can be found.
            Return ScalarID("SELECT MIN(RowID) FROM Good WHERE RowCode = @RowCode AND " & IsActiveCondition(IsActive) &
                            " AND RowID IN (SELECT Product_Good_ID FROM ProductionFormula)", "@RowCode", RowCode)
        End Function

        ''' <summary>The purchase price of the good in a measure unit: its own in the main unit, else that of its GoodMeasureUnit row.</summary>
        Public Function Get_PurchasePrice(ByVal Good_ID As Int64, ByVal MeasureUnit_ID As Int64) As Object
            ' Returns an Object, not a Decimal, because UnitValue gives Nothing when the good has
            ' neither that main unit nor a GoodMeasureUnit row for it. Callers must check for that
            ' before converting.
            Return UnitValue("PurchasePrice", Good_ID, MeasureUnit_ID)
        End Function

        Public Function Get_SalePrice(ByVal Good_ID As Int64, ByVal MeasureUnit_ID As Int64) As Object
            ' Same lookup as Get_PurchasePrice, on the SalePrice column.
            Return UnitValue("SalePrice", Good_ID, MeasureUnit_ID)
        End Function

        Private Function UnitValue(ByVal Column As String, ByVal Good_ID As Int64, ByVal MeasureUnit_ID As Int64) As Object
            ' The first query matches only when MeasureUnit_ID is the good's main unit. Then the
            ' price is the good's own column.
            Dim V As Object = Scalar("SELECT " & Column & " FROM Good WHERE RowID = @Good_ID AND Main_MeasureUnit_ID = @MeasureUnit_ID", "@Good_ID", Good_ID, "@MeasureUnit_ID", MeasureUnit_ID)
            ' Otherwise the price comes from the packaging row of that unit. For example, with a
            ' main unit of piece and a box packaging, asking for box reads the box row's price,
            ' not the piece price times the ratio.
            If V Is Nothing Then V = Scalar("SELECT " & Column & " FROM GoodMeasureUnit WHERE Good_ID = @Good_ID AND MeasureUnit_ID = @MeasureUnit_ID", "@Good_ID", Good_ID, "@MeasureUnit_ID", MeasureUnit_ID)
            Return V
        End Function

        Public Function IsExist_In_GoodMeasureUnit(ByVal RowID As Int64) As Boolean
            ' True when the good has at least one packaging row, active or not.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodMeasureUnit WHERE Good_ID = @RowID", "@RowID", RowID)) > 0
        End Function

        Public Function IsExist_In_WhDocD(ByVal RowID As Int64) As Boolean
            ' True when at least one warehouse document line refers to the good.
            Return CInt(Scalar("SELECT COUNT(*) FROM WhDocD WHERE Good_ID = @RowID", "@RowID", RowID)) > 0
        End Function

        ''' <summary>True when the code is a packaging code (of a GoodMeasureUnit).</summary>
        Public Function IsExist_RowCode_In_GoodMeasureUnitCodingSystems(ByVal RowCode As String) As Boolean
            ' Searches every packaging of every good, whatever its coding system, with no row
            ' excluded.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodMeasureUnitCodingSystems WHERE RowCode = @RowCode", "@RowCode", RowCode)) > 0
        End Function

        ''' <summary>The good the report designer shows as its sample: the last one entered.</summary>
        Public Function Get_MaxRowID_UsedInFixReportDesiner() As Int64
            ' Only Fix_GoodType_ID 1 rows count, so services are never chosen as the sample.
            Return ScalarID("SELECT MAX(RowID) FROM Good WHERE Fix_GoodType_ID = 1")
        End Function

    End Class

    ''' <summary>The tree of good categories: GoodCategory_ID is the parent, -1 at the top level.</summary>
    Public Class GoodCategory
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' The category is joined to itself as P to give the parent's code and name. For a
                ' top-level category (parent -1) no row matches, so both columns are NULL.
                Return ", P.RowCode AS GoodCategory_ID_C, P.RowName AS GoodCategory_ID_N"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                Return "LEFT JOIN GoodCategory P ON P.RowID = T.GoodCategory_ID"
            End Get
        End Property

        Public Function Insert_(ByVal GoodCategory_ID As Int64, ByVal RowCode As String, ByVal RowName As String, ByVal RowDesc As String) As Boolean
            Return Ins("GoodCategory_ID", GoodCategory_ID, "RowCode", RowCode, "RowName", RowName, "RowDesc", RowDesc)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal GoodCategory_ID As Int64, ByVal RowCode As String, ByVal RowName As String, ByVal RowDesc As String, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "GoodCategory_ID", GoodCategory_ID, "RowCode", RowCode, "RowName", RowName, "RowDesc", RowDesc, "IsActive", IsActive)
        End Function

        ''' <summary>The children of a category (-1: the top level).</summary>
        Public Function Select_All_(ByVal IsActive As Integer, ByVal GoodCategory_ID As Int64, ByVal Where As String) As DataTable
            ' Only the direct children of the given parent are returned, never deeper levels. The
            ' parent id is sent as a parameter.
            Return SelectRowsJoin(TableName, Extra, Joins, "AND " & IsActiveCondition(IsActive) & " AND (GoodCategory_ID = @Parent_) " & Where, "@Parent_", GoodCategory_ID)
        End Function

        Public Function Get_CountChilds(ByVal GoodCategory_ID As Int64, ByVal IsActive As Integer) As Integer
            ' Counts direct children only, so a category whose children are all inactive gives 0
            ' when asked for active rows.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodCategory WHERE GoodCategory_ID = @Parent AND " & IsActiveCondition(IsActive), "@Parent", GoodCategory_ID))
        End Function

        Public Function Get_New_RowCode(ByVal GoodCategory_ID As Int64) As Int64
            ' New codes are numbered among the siblings under one parent, so two parents may each
            ' have a child with the same code.
            Return NewRowCode("AND GoodCategory_ID = @Parent", "@Parent", GoodCategory_ID)
        End Function

        ''' <summary>Codes and names are unique among the children of one parent.</summary>
        Public Overloads Function IsUnique_RowCode(ByVal RowCode As String, ByVal GoodCategory_ID As Int64, ByVal RowID As Int64) As Boolean
            ' The RowID must always be passed here. When a category is moved to another parent,
            ' pass the new parent so its new siblings are checked.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodCategory WHERE RowCode = @V AND GoodCategory_ID = @Parent AND RowID <> @RowID", "@V", RowCode, "@Parent", GoodCategory_ID, "@RowID", RowID)) = 0
        End Function

        Public Overloads Function IsUnique_RowName(ByVal RowName As String, ByVal GoodCategory_ID As Int64, ByVal RowID As Int64) As Boolean
            ' Same sibling rule as IsUnique_RowCode, applied to names.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodCategory WHERE RowName = @V AND GoodCategory_ID = @Parent AND RowID <> @RowID", "@V", RowName, "@Parent", GoodCategory_ID, "@RowID", RowID)) = 0
        End Function

    End Class

    ''' <summary>The other measure units of a good (packagings): how many main units one holds, and their prices.</summary>
    Public Class GoodMeasureUnit
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Owned() As String()
            Get
                ' Deleting a packaging takes its codes in every coding system with it.
                Return New String() {"GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID = @RowID"}
            End Get
        End Property

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' Main_MeasureUnit_ID is taken from the good, so each packaging row also carries
                ' the unit that its TransformRatio counts in. BarCode is system 1, IranCode 2 and
                ' GS1 3, each the highest code when there are several.
                Return ", M.RowName AS MeasureUnit_ID_N, G.Main_MeasureUnit_ID, " &
                       "(SELECT MAX(RowCode) FROM GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID = T.RowID AND CodingSystems_ID = 1) AS BarCode, " &
                       "(SELECT MAX(RowCode) FROM GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID = T.RowID AND CodingSystems_ID = 2) AS IranCode, " &
                       "(SELECT MAX(RowCode) FROM GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID = T.RowID AND CodingSystems_ID = 3) AS GS1"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                Return "LEFT JOIN MeasureUnit M ON M.RowID = T.MeasureUnit_ID LEFT JOIN Good G ON G.RowID = T.Good_ID"
            End Get
        End Property

        Public Function Insert_(ByVal Good_ID As Int64, ByVal MeasureUnit_ID As Int64, ByVal TransformRatio As Decimal, ByVal PurchasePrice As Decimal, ByVal SalePrice As Decimal,
                                ByVal RowDesc As String, ByVal UniqueIdentifierValue As Guid) As Boolean
            ' The good and the unit are fixed at insert. Update_ can change only the ratio,
            ' prices, description and active flag, so changing the unit means a new row.
            Return Ins("Good_ID", Good_ID, "MeasureUnit_ID", MeasureUnit_ID, "TransformRatio", TransformRatio, "PurchasePrice", PurchasePrice, "SalePrice", SalePrice,
                       "RowDesc", RowDesc, "UniqueIdentifierValue", UniqueIdentifierValue)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal TransformRatio As Decimal, ByVal PurchasePrice As Decimal, ByVal SalePrice As Decimal, ByVal RowDesc As String, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "TransformRatio", TransformRatio, "PurchasePrice", PurchasePrice, "SalePrice", SalePrice, "RowDesc", RowDesc, "IsActive", IsActive)
        End Function

        Public Overloads Function Select_All(ByVal Good_ID As Int64, ByVal IsActive As Integer, ByVal Where As String) As DataTable
            ' Every packaging of one good, filtered by the active flag, then the caller's Where.
            Return SelectRowsJoin(TableName, Extra, Joins, "AND " & IsActiveCondition(IsActive) & " AND (Good_ID = @Good_) " & Where, "@Good_", Good_ID)
        End Function

        Public Function IsUnique_MeasureUnit_ID(ByVal MeasureUnit_ID As Int64, ByVal Good_ID As Int64, ByVal RowID As Int64) As Boolean
            ' A measure unit may appear once per good. Pass the edited row's RowID so the row is
            ' not compared with itself.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodMeasureUnit WHERE MeasureUnit_ID = @M AND Good_ID = @G AND RowID <> @RowID", "@M", MeasureUnit_ID, "@G", Good_ID, "@RowID", RowID)) = 0
        End Function

        ''' <summary>True when the unit of this row is its good's default measure unit.</summary>
        Public Function IsExist_In_Good(ByVal RowID As Int64) As Boolean
            ' The join matches on both the good and the unit, so the count is nonzero only when
            ' this packaging's unit equals the good's Default_MeasureUnit_ID.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodMeasureUnit U JOIN Good G ON G.RowID = U.Good_ID AND G.Default_MeasureUnit_ID = U.MeasureUnit_ID WHERE U.RowID = @RowID", "@RowID", RowID)) > 0
        End Function

        ''' <summary>How many main units one of MeasureUnit_ID holds: 1 for the main unit, Nothing when the good has no such unit.</summary>
        Public Function Get_TransformRatio(ByVal Good_ID As Int64, ByVal MeasureUnit_ID As Int64) As Object
            ' The main unit is checked first and always gives 1D, with or without a packaging row
            ' for it.
            If CInt(Scalar("SELECT COUNT(*) FROM Good WHERE RowID = @G AND Main_MeasureUnit_ID = @M", "@G", Good_ID, "@M", MeasureUnit_ID)) > 0 Then Return 1D
            ' Otherwise the ratio comes from the packaging row. With a box ratio of 12, three
            ' boxes are 3 × 12 = 36 main units. The result is Nothing when the good has no such
            ' unit.
            Return Scalar("SELECT TransformRatio FROM GoodMeasureUnit WHERE Good_ID = @G AND MeasureUnit_ID = @M", "@G", Good_ID, "@M", MeasureUnit_ID)
        End Function

    End Class

    ''' <summary>The codes of a good in each coding system.</summary>
    Public Class GoodCodingSystems
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>One row per coding system (RowID is the system's): its name, the good's code in it, and whether it is the default system.</summary>
        Public Function Select_All(ByVal Good_ID As Int64, ByVal IsActive As Integer, ByVal Where As String) As DataTable
            ' Shares CodesOf with GoodMeasureUnitCodingSystems; only the table and its owner
            ' column differ.
            Return CodesOf("GoodCodingSystems", "Good_ID", Good_ID, IsActive, Where)
        End Function

        Public Function Insert_(ByVal Good_ID As Int64, ByVal CodingSystems_ID As Int64, ByVal RowCode As String) As Boolean
            Try
                ' Errors are caught so the caller gets False and Fail records where it happened,
                ' instead of an exception.
                InsertRow("GoodCodingSystems", "Good_ID", Good_ID, "CodingSystems_ID", CodingSystems_ID, "RowCode", RowCode)
                Return True
            Catch ex As Exception
                Return Fail("GoodCodingSystems.Insert_")
            End Try
        End Function

        Public Function Delete_By_Good_ID(ByVal Good_ID As Int64) As Boolean
            Try
                ' Removes the codes of the good in every coding system at once.
                Exec("DELETE FROM GoodCodingSystems WHERE Good_ID = @Good_ID", "@Good_ID", Good_ID)
                Return True
            Catch ex As Exception
                Return Fail("GoodCodingSystems.Delete_By_Good_ID")
            End Try
        End Function

        ''' <summary>True when no other good holds the code.</summary>
        Public Function IsUnique_RowCode(ByVal RowCode As String, ByVal Good_ID As Int64) As Boolean
            ' Every row of the same good is excluded, so one good may hold the same code in two
            ' systems and still pass. Only other goods' codes in GoodCodingSystems count;
            ' Good.RowCode and packaging codes are not checked here.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodCodingSystems WHERE RowCode = @RowCode AND Good_ID <> @Good_ID", "@RowCode", RowCode, "@Good_ID", Good_ID)) = 0
        End Function

        ''' <summary>The good that has this code in any coding system, -1 when none.</summary>
        Public Function Get_Good_ID(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' The "T." prefix puts the active condition on the Good row, so the code matches only
            ' when the good itself passes the IsActive filter. MIN picks the lowest good when
            ' several share the code.
            Return ScalarID("SELECT MIN(C.Good_ID) FROM GoodCodingSystems C JOIN Good T ON T.RowID = C.Good_ID WHERE C.RowCode = @RowCode AND " & IsActiveCondition(IsActive, "T."), "@RowCode", RowCode)
        End Function

        Public Function Get_Good_ID_Product(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' As Get_Good_ID, limited to goods that are products in ProductionFormula.
            Return ScalarID("SELECT MIN(C.Good_ID) FROM GoodCodingSystems C JOIN Good T ON T.RowID = C.Good_ID WHERE C.RowCode = @RowCode AND " & IsActiveCondition(IsActive, "T.") &
                            " AND C.Good_ID IN (SELECT Product_Good_ID FROM ProductionFormula)", "@RowCode", RowCode)
        End Function

    End Class

    ''' <summary>The codes of a good's packaging (a GoodMeasureUnit row) in each coding system.</summary>
    Public Class GoodMeasureUnitCodingSystems
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Select_All(ByVal GoodMeasureUnit_ID As Int64, ByVal IsActive As Integer, ByVal Where As String) As DataTable
            Return CodesOf("GoodMeasureUnitCodingSystems", "GoodMeasureUnit_ID", GoodMeasureUnit_ID, IsActive, Where)
        End Function

        Public Function Insert_(ByVal GoodMeasureUnit_ID As Int64, ByVal CodingSystems_ID As Int64, ByVal RowCode As String) As Boolean
            Try
                InsertRow("GoodMeasureUnitCodingSystems", "GoodMeasureUnit_ID", GoodMeasureUnit_ID, "CodingSystems_ID", CodingSystems_ID, "RowCode", RowCode)
                Return True
            Catch ex As Exception
                Return Fail("GoodMeasureUnitCodingSystems.Insert_")
            End Try
        End Function

        Public Function Delete_By_GoodMeasureUnit_ID(ByVal GoodMeasureUnit_ID As Int64) As Boolean
            Try
                ' Removes the packaging's codes in every coding system at once.
                Exec("DELETE FROM GoodMeasureUnitCodingSystems WHERE GoodMeasureUnit_ID = @ID", "@ID", GoodMeasureUnit_ID)
                Return True
            Catch ex As Exception
                Return Fail("GoodMeasureUnitCodingSystems.Delete_By_GoodMeasureUnit_ID")
            End Try
        End Function

        Public Function IsUnique_RowCode(ByVal RowCode As String, ByVal GoodMeasureUnit_ID As Int64) As Boolean
            ' All codes of the same packaging are excluded, but a code on another packaging of the
            ' same good still counts as a duplicate.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodMeasureUnitCodingSystems WHERE RowCode = @RowCode AND GoodMeasureUnit_ID <> @ID", "@RowCode", RowCode, "@ID", GoodMeasureUnit_ID)) = 0
        End Function

        ''' <summary>True when the code is already a good's own code.</summary>
        Public Function IsExist_RowCode_In_Good(ByVal RowCode As String) As Boolean
            ' Adds the matches in the goods' coding-system codes and in Good.RowCode. For example,
            ' a code that is only some good's RowCode gives 0 + 1 = 1, so True.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodCodingSystems WHERE RowCode = @RowCode", "@RowCode", RowCode)) +
                   CInt(Scalar("SELECT COUNT(*) FROM Good WHERE RowCode = @RowCode", "@RowCode", RowCode)) > 0
        End Function

        Private Function Find(ByVal Column As String, ByVal IsActive As Integer, ByVal RowCode As String, Optional ByVal More As String = "") As Int64
            ' The Column name is written into the SQL, so only column names of GoodMeasureUnit
            ' work. The active filter uses the "U." prefix, so it applies to the packaging row,
            ' not to the good. More is added as it stands and must begin with " AND".
            Return ScalarID("SELECT MIN(U." & Column & ") FROM GoodMeasureUnitCodingSystems C JOIN GoodMeasureUnit U ON U.RowID = C.GoodMeasureUnit_ID " &
                            "WHERE C.RowCode = @RowCode AND " & IsActiveCondition(IsActive, "U.") & More, "@RowCode", RowCode)
        End Function

        ''' <summary>The good whose packaging has this code, -1 when none.</summary>
        Public Function Get_Good_ID(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' The good is read from the packaging row that holds the code.
            Return Find("Good_ID", IsActive, RowCode)
        End Function

        Public Function Get_Good_ID_Product(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' The extra condition keeps only packagings whose good is a product in
            ' ProductionFormula.
            Return Find("Good_ID", IsActive, RowCode, " AND U.Good_ID IN (SELECT Product_Good_ID FROM ProductionFormula)")
        End Function

        ''' <summary>The measure unit of the packaging that has this code, -1 when none.</summary>
        Public Function Get_MeasureUnit_ID(ByVal IsActive As Integer, ByVal RowCode As String) As Int64
            ' Gives the unit of the matched packaging. With the good from Get_Good_ID, a scanned
            ' packaging code can be priced through Good.Get_SalePrice.
            Return Find("MeasureUnit_ID", IsActive, RowCode)
        End Function

    End Class

    ''' <summary>Production formulas: how much of each primary good (Primary_Good_ID) one of a product (Product_Good_ID) consumes.</summary>
    Public Class ProductionFormula
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' The columns describe the primary good, not the product. Its name comes out
                ' twice, as Primary_Good_ID_N and as RowName, and its main unit is given by id and
                ' name.
                Return ", G.RowCode AS Primary_Good_ID_C, G.RowName AS Primary_Good_ID_N, G.RowName, G.Main_MeasureUnit_ID, M.RowName AS Main_MeasureUnit_ID_N"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                Return "LEFT JOIN Good G ON G.RowID = T.Primary_Good_ID LEFT JOIN MeasureUnit M ON M.RowID = G.Main_MeasureUnit_ID"
            End Get
        End Property

        Public Function Insert_(ByVal Product_Good_ID As Int64, ByVal Primary_Good_ID As Int64, ByVal ConsumeValue As Decimal, ByVal RowDesc As String) As Boolean
            ' The product and primary good are fixed at insert. Update_ changes only the amount
            ' and description, so a different primary good needs a new row.
            Return Ins("Product_Good_ID", Product_Good_ID, "Primary_Good_ID", Primary_Good_ID, "ConsumeValue", ConsumeValue, "RowDesc", RowDesc)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal ConsumeValue As Decimal, ByVal RowDesc As String) As Boolean
            Return Upd(RowID, "ConsumeValue", ConsumeValue, "RowDesc", RowDesc)
        End Function

        ''' <summary>The formula of one product.</summary>
        Public Function Select_ProductionFormula(ByVal Product_Good_ID As Int64, ByVal Where As String) As DataTable
            ' The rows of one product only. The product id is a parameter, then the caller's Where
            ' is added.
            Return SelectRowsJoin(TableName, Extra, Joins, "AND (Product_Good_ID = @P_) " & Where, "@P_", Product_Good_ID)
        End Function

        ''' <summary>The goods that have a formula, one row each (RowID is the product's).</summary>
        Public Function Select_Products(ByVal Where As String) As DataTable
            ' Goods with a formula are listed once each, however many primary goods they have. The
            ' inner query is wrapped as Q so the caller's Where can use the aliased
            ' Product_Good_ID_C and Product_Good_ID_N columns.
            Return Table("SELECT * FROM (SELECT G.RowID, G.RowCode AS Product_Good_ID_C, G.RowName AS Product_Good_ID_N FROM Good G " &
                         "WHERE G.RowID IN (SELECT Product_Good_ID FROM ProductionFormula)) Q WHERE (1 = 1) " & Where & " ORDER BY RowID")
        End Function

        ''' <summary>Deletes the whole formula of a product.</summary>
        Public Function Delete2_(ByVal Product_Good_ID As Int64) As Boolean
            Try
                ' True only when at least one row was deleted. For a product with no formula, the
                ' result is False with no error recorded.
                Return Exec("DELETE FROM ProductionFormula WHERE Product_Good_ID = @P", "@P", Product_Good_ID) > 0
            Catch ex As Exception
                Return Fail("ProductionFormula.Delete2_")
            End Try
        End Function

        ''' <summary>A primary good appears once in the formula of a product.</summary>
        Public Function IsUnique_Primary_Good_ID(ByVal Product_Good_ID As Int64, ByVal Primary_Good_ID As Int64, ByVal RowID As Int64) As Boolean
            ' Pass the edited row's RowID so it is not compared with itself.
            Return CInt(Scalar("SELECT COUNT(*) FROM ProductionFormula WHERE Product_Good_ID = @P AND Primary_Good_ID = @G AND RowID <> @RowID",
                               "@P", Product_Good_ID, "@G", Primary_Good_ID, "@RowID", RowID)) = 0
        End Function

    End Class

    ''' <summary>The goods on the number keys (Fix_NumPad_ID) of a num-pad category.</summary>
    Public Class GoodNumPad
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' The IranCode and GS1 columns follow the good on the key (T.Good_ID), not this
                ' row, using the same coding systems 2 and 3 as Good.
                Return ", G.RowCode AS Good_ID_C, G.RowName AS Good_ID_N, C.RowName AS GoodNumPadCategory_ID_N, F.RowName AS Fix_NumPad_ID_N, " &
                       "(SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = T.Good_ID AND CodingSystems_ID = 2) AS IranCode, " &
                       "(SELECT MAX(RowCode) FROM GoodCodingSystems WHERE Good_ID = T.Good_ID AND CodingSystems_ID = 3) AS GS1"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                Return "LEFT JOIN Good G ON G.RowID = T.Good_ID LEFT JOIN GoodNumPadCategory C ON C.RowID = T.GoodNumPadCategory_ID LEFT JOIN Fix_NumPad F ON F.RowID = T.Fix_NumPad_ID"
            End Get
        End Property

        Public Function Insert_(ByVal Good_ID As Int64, ByVal GoodNumPadCategory_ID As Int64, ByVal Fix_NumPad_ID As Integer, ByVal RowDesc As String) As Boolean
            Return Ins("Good_ID", Good_ID, "GoodNumPadCategory_ID", GoodNumPadCategory_ID, "Fix_NumPad_ID", Fix_NumPad_ID, "RowDesc", RowDesc)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowDesc As String) As Boolean
            ' Only the description can be edited. The good, category and key stay as they were
            ' inserted.
            Return Upd(RowID, "RowDesc", RowDesc)
        End Function

        Public Shadows Function Select_All(ByVal GoodNumPadCategory_ID As Int64, ByVal Where As String) As DataTable
            ' Shadows hides the base Select_All, so a GoodNumPad object lists one category at a
            ' time.
            Return SelectRowsJoin(TableName, Extra, Joins, "AND (GoodNumPadCategory_ID = @C_) " & Where, "@C_", GoodNumPadCategory_ID)
        End Function

        Public Function Select_By_Fix_NumPad_ID(ByVal GoodNumPadCategory_ID As Int64, ByVal Fix_NumPad_ID As Integer, ByVal Where As String) As DataTable
            ' Normally one row, since IsUnique_Fix_NumPad_ID allows one good per key in a
            ' category.
            Return SelectRowsJoin(TableName, Extra, Joins, "AND (GoodNumPadCategory_ID = @C_) AND (Fix_NumPad_ID = @N_) " & Where, "@C_", GoodNumPadCategory_ID, "@N_", Fix_NumPad_ID)
        End Function

        ''' <summary>A key holds one good in a category.</summary>
        Public Function IsUnique_Fix_NumPad_ID(ByVal Fix_NumPad_ID As Integer, ByVal GoodNumPadCategory_ID As Int64, ByVal RowID As Int64) As Boolean
            ' Pass the edited row's RowID so the row is not compared with itself.
            Return CInt(Scalar("SELECT COUNT(*) FROM GoodNumPad WHERE Fix_NumPad_ID = @N AND GoodNumPadCategory_ID = @C AND RowID <> @RowID", "@N", Fix_NumPad_ID, "@C", GoodNumPadCategory_ID, "@RowID", RowID)) = 0
        End Function

        ''' <summary>A good is on one key only.</summary>
        Public Function IsUnique_Good_ID(ByVal Good_ID As Int64, ByVal RowID As Int64) As Boolean
            ' No category is in the check, so a good placed on a key in one category cannot be
            ' placed in any other category.
            Return IsUnique("GoodNumPad", "Good_ID", Good_ID, RowID)
        End Function

    End Class

End Namespace
