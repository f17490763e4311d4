Imports System.Data.SqlClient

''' <summary>
''' A table of named rows behind a list window and its FrmNew… form: the table is named as the
''' class, the rows have RowName, RowDesc and the common columns. Extra and Joins add the names of
''' the rows that the foreign keys point at (", C.RowName AS X_ID_N" / "LEFT JOIN X C ON ...").
''' </summary>
Public MustInherit Class NamedTable
    Inherits DBObject

    ''' <summary>
    ''' With this constructor, each command opens and closes its own connection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs commands in the caller's transaction, so the caller can commit or roll back the owned
    ''' rows together with the row itself.
    ''' </summary>
    Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
        MyBase.New(Tr, Cn)
    End Sub

    Protected ReadOnly Property TableName() As String
        Get
            ' The runtime type's short name, without its namespace: a Salesroom.MeasureUnit object
            ' reads and writes table MeasureUnit. Renaming a class therefore renames the table it
            ' uses.
            Return Me.GetType().Name
        End Get
    End Property

    ''' <summary>
    ''' Overridden together with Joins: every alias that Extra names must be defined by a join in
    ''' Joins.
    ''' </summary>
    Protected Overridable ReadOnly Property Extra() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Placed between the alias T and the UserInfo joins, so its aliases must differ from T, UI_
    ''' and UU_.
    ''' </summary>
    Protected Overridable ReadOnly Property Joins() As String
        Get
            Return ""
        End Get
    End Property

    Public Function Select_By_RowID(ByVal RowID As Int64, Optional ByVal Where As String = "") As DataTable
        ' RowID in the condition is the RowID of the outer query Q, which is T's own. Any Where
        ' text follows it, so that text also begins with AND.
        Return SelectRowsJoin(TableName, Extra, Joins, "AND (RowID = @RowID_) " & Where, "@RowID_", RowID)
    End Function

    ''' <summary>IsActive: 0 active rows, 1 inactive rows, 2 all (the order of the windows' combos).</summary>
    Public Function Select_All(ByVal IsActive As Integer, ByVal Where As String) As DataTable
        ' The condition is prefixed with AND because SelectRowsJoin appends it after WHERE (1 =
        ' 1).
        Return SelectRowsJoin(TableName, Extra, Joins, "AND " & IsActiveCondition(IsActive) & " " & Where)
    End Function

    ''' <summary>The rows that belong to a row and go with it: "Table WHERE condition on @RowID".</summary>
    Protected Overridable ReadOnly Property Owned() As String()
        Get
            ' Empty by default, so Delete_ removes only the row itself.
            Return New String() {}
        End Get
    End Property

    Public Function Delete_(ByVal RowID As Int64) As Boolean
        Try
            ' Each entry runs as DELETE FROM plus the entry text, with @RowID bound to the row
            ' being removed. These run before the row itself, so the rows pointing at it are
            ' already gone when it is deleted.
            For Each O As String In Owned
                ' Without a transaction, each delete runs on its own connection and stays done if
                ' a later one throws.
                Exec("DELETE FROM " & O, "@RowID", RowID)
            Next
            ' True only when the row existed and was deleted.
            Return DeleteRow(TableName, RowID)
        Catch ex As Exception
            ' The location passed to Fail, for example "MeasureUnit.Delete_", names the failing
            ' class in the log.
            Return Fail(TableName & ".Delete_")
        End Try
    End Function

    ''' <summary>
    ''' For a new row, leave RowID at -1. When editing, pass the row's own RowID so that its current
    ''' name is not counted against it.
    ''' </summary>
    Public Function IsUnique_RowName(ByVal RowName As String, Optional ByVal RowID As Int64 = -1) As Boolean
        Return IsUnique(TableName, "RowName", RowName, RowID)
    End Function

    ''' <summary>
    ''' Usable only on tables that have a RowCode column, such as BankAccount; on any other table
    ''' the query throws.
    ''' </summary>
    Public Function IsUnique_RowCode(ByVal RowCode As String, Optional ByVal RowID As Int64 = -1) As Boolean
        Return IsUnique(TableName, "RowCode", RowCode, RowID)
    End Function

    ''' <summary>The picture of a row (column IMG_1), Nothing when it has none.</summary>
    Public Function GetImage_(ByVal RowID As Int64) As IO.MemoryStream
        ' A NULL IMG_1 and a missing row both give Nothing from Scalar.
        Dim V As Object = Scalar("SELECT IMG_1 FROM " & TableName & " WHERE RowID = @RowID", "@RowID", RowID)
        If V Is Nothing Then Return Nothing
        Return New IO.MemoryStream(CType(V, Byte()))
    End Function

    Public Function UPDATE_Image_(ByVal RowID As Int64, ByVal Image As IO.MemoryStream) As Boolean
        ' Goes through Upd, so it also stamps UpdatedBy and the update date and time, bumps
        ' RowUpdateVersion and sets IsSend to 0. ToArray runs before Upd is entered, so an
        ' exception from it is not caught by Upd's Try.
        Return Upd(RowID, "IMG_1", Image.ToArray())
    End Function

    Public Function UPDATE_Image_To_Null(ByVal RowID As Int64) As Boolean
        Try
            ' A plain UPDATE: unlike UPDATE_Image_, it leaves the update columns, RowUpdateVersion
            ' and IsSend as they were.
            Return Exec("UPDATE " & TableName & " SET IMG_1 = NULL WHERE RowID = @RowID", "@RowID", RowID) > 0
        Catch ex As Exception
            Return Fail(TableName & ".UPDATE_Image_To_Null")
        End Try
    End Function

    Public Function Get_RowID_By_ConvertRowID(ByVal ConvertRowID As String) As Int64
        ' Returns -1 when no row carries this ConvertRowID.
        Return GetRowIDByConvertRowID(TableName, ConvertRowID)
    End Function

    ''' <summary>Inserts a row; False with LastErrorDesc_ set when it fails.</summary>
    Protected Function Ins(ByVal ParamArray NameValues() As Object) As Boolean
        Try
            ' The new RowID is dropped. If NameValues has no UniqueIdentifierValue pair, InsertRow
            ' adds a new Guid for it.
            InsertRow(TableName, NameValues)
            Return True
        Catch ex As Exception
            ' Fail returns False in every case, and that becomes this method's result.
            Return Fail(TableName & ".Insert_")
        End Try
    End Function

    Protected Function Upd(ByVal RowID As Int64, ByVal ParamArray NameValues() As Object) As Boolean
        Try
            ' False without an exception means that RowID matched no row.
            Return UpdateRow(TableName, RowID, NameValues)
        Catch ex As Exception
            Return Fail(TableName & ".Update_")
        End Try
    End Function

    ''' <summary>The next free numeric code: one more than the largest numeric RowCode of the rows Where picks.</summary>
    Protected Function NewRowCode(ByVal Where As String, ByVal ParamArray Params() As Object) As Int64
        Dim Max As Int64 = 0, V As Int64
        ' Where is appended after (1 = 1), so it begins with AND, and its parameters come in
        ' Params.
        For Each R As DataRow In Table("SELECT RowCode FROM " & TableName & " WHERE (1 = 1) " & Where, Params).Rows
            ' Codes that are not whole numbers are skipped, as are numbers at or below 0. For
            ' codes 7, 12 and A3, Max ends at 12.
            If Int64.TryParse(R(0).ToString(), V) AndAlso V > Max Then Max = V
        Next
        ' A Max of 12 gives 13; with no positive numeric code, or no rows at all, the result is 1.
        Return Max + 1
    End Function

End Class

''' <summary>A named table whose rows hold only RowName and RowDesc.</summary>
Public MustInherit Class SimpleTable
    Inherits NamedTable

    Public Sub New()
    End Sub

    Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
        MyBase.New(Tr, Cn)
    End Sub

    Public Function Insert_(ByVal RowName As String, ByVal RowDesc As String) As Boolean
        ' IsActive is not named here, so a new row gets whatever value the table gives that
        ' column.
        Return Ins("RowName", RowName, "RowDesc", RowDesc)
    End Function

    Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal RowDesc As String, ByVal IsActive As Boolean) As Boolean
        ' IsActive is written as given, so the form can deactivate a row or make it active again.
        Return Upd(RowID, "RowName", RowName, "RowDesc", RowDesc, "IsActive", IsActive)
    End Function

End Class

''' <summary>A lookup table of fixed rows (Fix_…), seeded by the schema script.</summary>
Public MustInherit Class FixTable
    Inherits DBObject

    ''' <summary>
    ''' FixTable declares no constructor, so it has only the implicit New(), and each query opens
    ''' its own connection. The table read is the runtime class name, for example Fix_GoodType.
    ''' </summary>
    Public Function Select_All(ByVal Where As String) As DataTable
        ' Every row is returned, with no IsActive filter and no user-name joins.
        Return Table("SELECT * FROM " & Me.GetType().Name & " WHERE (1 = 1) " & Where & " ORDER BY RowID")
    End Function

End Class

Namespace Salesroom

    ''' <summary>
    ''' Declares both constructors because Visual Basic does not inherit constructors. The table it
    ''' uses is MeasureUnit, the class name.
    ''' </summary>
    Public Class MeasureUnit
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    ''' <summary>
    ''' Uses table Warehouse, with the Insert_ and Update_ of SimpleTable.
    ''' </summary>
    Public Class Warehouse
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class PersonCategory
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class Coffer
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class InvoiceIncrease
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class InvoiceDecrease
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class GoodNumPadCategory
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' Deleting a category first deletes its GoodNumPad rows through this entry.
        ''' </summary>
        Protected Overrides ReadOnly Property Owned() As String()
            Get
                Return New String() {"GoodNumPad WHERE GoodNumPadCategory_ID = @RowID"}
            End Get
        End Property
    End Class

    Public Class ExpenseType
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    ''' <summary>The coding systems (barcode kinds) under which goods get their codes.</summary>
    Public Class CodingSystems
        Inherits SimpleTable
        ''' <summary>
        ''' Uses table CodingSystems. DBObject.CodesOf lists these rows, each with the code a row
        ''' has under that system.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub
    End Class

    Public Class DiscountGroupPerson
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' DiscountPercent is stored as given; this method does no range check.
        ''' </summary>
        Public Function Insert_(ByVal RowName As String, ByVal RowDesc As String, ByVal DiscountPercent As Decimal) As Boolean
            Return Ins("RowName", RowName, "RowDesc", RowDesc, "DiscountPercent", DiscountPercent)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal RowDesc As String, ByVal DiscountPercent As Decimal, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "RowName", RowName, "RowDesc", RowDesc, "DiscountPercent", DiscountPercent, "IsActive", IsActive)
        End Function
    End Class

    Public Class DiscountGroupGood
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal RowName As String, ByVal RowDesc As String, ByVal DiscountPercent As Decimal) As Boolean
            Return Ins("RowName", RowName, "RowDesc", RowDesc, "DiscountPercent", DiscountPercent)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal RowDesc As String, ByVal DiscountPercent As Decimal, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "RowName", RowName, "RowDesc", RowDesc, "DiscountPercent", DiscountPercent, "IsActive", IsActive)
        End Function
    End Class

    Public Class TaxGroupGood
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' TaxPercent is stored as given; this method does no range check.
        ''' </summary>
        Public Function Insert_(ByVal RowName As String, ByVal RowDesc As String, ByVal TaxPercent As Decimal) As Boolean
            Return Ins("RowName", RowName, "RowDesc", RowDesc, "TaxPercent", TaxPercent)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal RowDesc As String, ByVal TaxPercent As Decimal, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "RowName", RowName, "RowDesc", RowDesc, "TaxPercent", TaxPercent, "IsActive", IsActive)
        End Function
    End Class

    Public Class BankAccount
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' BankAccount has a RowCode column, so IsUnique_RowCode and NewRowCode can be used on it.
        ''' </summary>
        Public Function Insert_(ByVal RowCode As String, ByVal RowName As String, ByVal HasCardReader As Boolean, ByVal RowDesc As String) As Boolean
            Return Ins("RowCode", RowCode, "RowName", RowName, "HasCardReader", HasCardReader, "RowDesc", RowDesc)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowCode As String, ByVal RowName As String, ByVal HasCardReader As Boolean, ByVal RowDesc As String, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "RowCode", RowCode, "RowName", RowName, "HasCardReader", HasCardReader, "RowDesc", RowDesc, "IsActive", IsActive)
        End Function
    End Class

    ''' <summary>
    ''' Reads table Fix_PersonType; Select_All is its only query.
    ''' </summary>
    Public Class Fix_PersonType
        Inherits FixTable
    End Class

    Public Class Fix_PersonRemainderType
        Inherits FixTable
    End Class

    Public Class Fix_GoodType
        Inherits FixTable
    End Class

End Namespace
