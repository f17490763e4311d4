Imports System.Data.SqlClient
Imports SR_Common

''' <summary>
''' Base of the document classes: DBObject with an insert that keeps the unique identifier the
''' caller made, the Gregorian date of a Persian one, and the current financial year.
''' </summary>
Public MustInherit Class DocObject
    Inherits DBObject

    Public Sub New()
    End Sub

    Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
        MyBase.New(Tr, Cn)
    End Sub

    Protected Shared Function FinancialYear_ID() As Long
        Return PublicVariables.CurrentFinancialYear_.RowID
    End Function

    ''' <summary>The Gregorian date of a Persian one (1392/05/09), NULL when it is not a date.</summary>
    Public Shared Function MDate(ByVal FDate As String) As Object
        Try
            Dim P() As String = FDate.Split("/"c)
            Return New Globalization.PersianCalendar().ToDateTime(CInt(P(0)), CInt(P(1)), CInt(P(2)), 0, 0, 0, 0)
        Catch
            Return DBNull.Value
        End Try
    End Function

    ''' <summary>Inserts a row with the common columns and the given unique identifier (a new one when empty); returns its RowID.</summary>
    Protected Function InsertDoc(ByVal TableName As String, ByVal UniqueIdentifier As Object, ByVal ParamArray NameValues() As Object) As Long
        Dim Names As String = "", Values As String = "", P As New List(Of Object)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Names &= NameValues(i) & ", "
            Values &= "@" & NameValues(i) & ", "
            P.Add("@" & NameValues(i)) : P.Add(NameValues(i + 1))
        Next
        Dim Uid As String = If(UniqueIdentifier Is Nothing, "", UniqueIdentifier.ToString())
        If Uid = "" Then Uid = Guid.NewGuid().ToString()
        P.AddRange(New Object() {"@UserID_", PublicVariables.CurrentUserInfo_.RowID, "@FDate_", FDateNow(), "@FTime_", FTimeNow(), "@Guid_", Uid})
        Return CLng(Scalar("INSERT INTO " & TableName & " (" & Names & "InsertedBy, FDateInsert, FTimeInsert, InsertServerDateTime, RowUpdateVersion, UniqueIdentifierValue, IsSend) VALUES (" &
                           Values & "@UserID_, @FDate_, @FTime_, GETDATE(), 1, @Guid_, 0); SELECT SCOPE_IDENTITY()", P.ToArray()))
    End Function

    ''' <summary>The value of a query's first column as a number, Default when there is none.</summary>
    Protected Function Number(ByVal Sql As String, ByVal [Default] As Decimal, ByVal ParamArray Params() As Object) As Decimal
        Dim V As Object = Scalar(Sql, Params)
        If V Is Nothing Then Return [Default]
        Return CDec(V)
    End Function

    ''' <summary>Runs the commands; True when they ran, else False with the error recorded.</summary>
    Protected Function Run(ByVal Where As String, ByVal Sql As String, ByVal ParamArray Params() As Object) As Boolean
        Try
            Exec(Sql, Params)
            Return True
        Catch
            Return Fail(Me.GetType().Name & "." & Where)
        End Try
    End Function

    ''' <summary>Deletes the rows of a table that match a column, logging their RowIDs in DeletedRecords under the table's number.</summary>
    Protected Sub DeleteLogged(ByVal TableName As String, ByVal Fix_PublishTables_ID As Integer, ByVal Column As String, ByVal Value As Object)
        Exec("INSERT INTO DeletedRecords (Fix_PublishTables_ID, DeletedRowID) SELECT @T, RowID FROM " & TableName & " WHERE " & Column & " = @V; " &
             "DELETE FROM " & TableName & " WHERE " & Column & " = @V", "@T", Fix_PublishTables_ID, "@V", Value)
    End Sub

    ''' <summary>SQL for the name (Column "RowName") or code ("RowCode") of a second-level account: a person (1), coffer (2), bank account (3) or expense type (4).</summary>
    Friend Shared Function Acc2(ByVal Column As String, ByVal TypeExpr As String, ByVal IDExpr As String) As String
        Dim Code As String = If(Column = "RowCode", "CAST(RowID AS NVARCHAR(20))", Column)
        Return "(CASE " & TypeExpr & " WHEN 1 THEN (SELECT " & Column & " FROM Person WHERE RowID = " & IDExpr & ") WHEN 2 THEN (SELECT " & Code & " FROM Coffer WHERE RowID = " & IDExpr &
               ") WHEN 3 THEN (SELECT " & Column & " FROM BankAccount WHERE RowID = " & IDExpr & ") WHEN 4 THEN (SELECT " & Code & " FROM ExpenseType WHERE RowID = " & IDExpr & ") END)"
    End Function

End Class
