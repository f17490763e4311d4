Imports System.Data.SqlClient
Imports SR_Common

''' <summary>
''' Shared plumbing of the data layer: a connection on the program's connection string, a command
''' with parameters, a filled DataTable. Parameters are given as name / value pairs
''' ("@RowID", 5, "@RowName", "x"); Nothing becomes NULL.
''' </summary>
Public Module DatabaseHelper

    Public Function OpenConnection() As SqlConnection
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Cn.Open()
        Return Cn
    End Function

    Public Function NewCommand(ByVal Sql As String, ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection, ByVal Params() As Object) As SqlCommand
        Dim Cmd As New SqlCommand(Sql, Cn, Tr)
        If Params IsNot Nothing Then
            For i As Integer = 0 To Params.Length - 2 Step 2
                Dim V As Object = Params(i + 1)
                If V Is Nothing Then V = DBNull.Value
                If TypeOf V Is [Enum] Then V = Convert.ToInt64(V)
                If TypeOf V Is Guid Then V = V.ToString()
                Cmd.Parameters.AddWithValue(CStr(Params(i)), V)
            Next
        End If
        Return Cmd
    End Function

    ''' <summary>Runs a query, inside Tr when it is given, otherwise on a connection of its own.</summary>
    Public Function GetDataTable(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection, ByVal Sql As String, ByVal ParamArray Params() As Object) As DataTable
        Dim Dt As New DataTable
        Dim Own As Boolean = Cn Is Nothing
        If Own Then Cn = OpenConnection()
        Try
            Using Da As New SqlDataAdapter(NewCommand(Sql, Tr, Cn, Params))
                Da.Fill(Dt)
            End Using
        Finally
            If Own Then Cn.Dispose()
        End Try
        Return Dt
    End Function

    Public Function ExecuteCommand(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection, ByVal Sql As String, ByVal ParamArray Params() As Object) As Integer
        Dim Own As Boolean = Cn Is Nothing
        If Own Then Cn = OpenConnection()
        Try
            Return NewCommand(Sql, Tr, Cn, Params).ExecuteNonQuery()
        Finally
            If Own Then Cn.Dispose()
        End Try
    End Function

    ''' <summary>The first column of the first row, Nothing when there is none or it is NULL.</summary>
    Public Function ExecuteScalar(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection, ByVal Sql As String, ByVal ParamArray Params() As Object) As Object
        Dim Own As Boolean = Cn Is Nothing
        If Own Then Cn = OpenConnection()
        Try
            Dim V As Object = NewCommand(Sql, Tr, Cn, Params).ExecuteScalar()
            If IsDBNull(V) Then Return Nothing
            Return V
        Finally
            If Own Then Cn.Dispose()
        End Try
    End Function

    ''' <summary>Today in the Persian calendar, as the FDate columns hold it: 1392/05/09.</summary>
    Public Function FDateNow() As String
        Dim Pc As New Globalization.PersianCalendar, D As Date = Now
        Return Pc.GetYear(D).ToString("0000") & "/" & Pc.GetMonth(D).ToString("00") & "/" & Pc.GetDayOfMonth(D).ToString("00")
    End Function

    Public Function FTimeNow() As String
        Return Now.ToString("HH:mm:ss")
    End Function

    ''' <summary>The IsActive filter of the list windows: 0 active rows, 1 inactive rows, else all.</summary>
    Public Function IsActiveCondition(ByVal IsActive As Integer, Optional ByVal Prefix As String = "") As String
        Select Case IsActive
            Case Enums.IsActive.Active : Return "(" & Prefix & "IsActive = 1)"
            Case Enums.IsActive.InActive : Return "(" & Prefix & "IsActive = 0)"
            Case Else : Return "(1 = 1)"
        End Select
    End Function

    ''' <summary>The Gregorian date of a Persian date (1392/05/09), Nothing when it is not one.</summary>
    Public Function FDateToDate(ByVal FDate As String) As Object
        Dim P() As String = (FDate & "").Split("/"c)
        Try
            Return New Globalization.PersianCalendar().ToDateTime(CInt(P(0)), CInt(P(1)), CInt(P(2)), 0, 0, 0, 0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Records a failure where the forms look for it (ClsGeneral.MsgLastError) and in the error log.</summary>
    Public Function Fail(ByVal Where As String) As Boolean
        ' A refused delete of a row in use (547) and the like are told in the user's words.
        PublicVariables.LastErrorDesc_ = If(Err.GetException() Is Nothing, Err.Description, AmirLibrary.Msg.GetFarsiException(Err.GetException()))
        ErrorLog.WriteLog(Err.Number.ToString(), "SR_DatabaseLayer\" & Where, Err.Description)
        Return False
    End Function

End Module

''' <summary>
''' Base of the data-layer classes. New X() runs each command on a connection of its own;
''' New X(Tr, Cn) runs them inside the caller's transaction.
''' Rows carry the common columns: RowID (identity), IsActive, DefinedBySystem, InsertedBy,
''' UpdatedBy, FDateInsert, FTimeInsert, FDateUpdate, FTimeUpdate, InsertServerDateTime,
''' UpdateServerDateTime, RowUpdateVersion, UniqueIdentifierValue, Branch_ID, IsSend.
''' </summary>
Public MustInherit Class DBObject
    Protected Tr As SqlTransaction
    Protected Cn As SqlConnection

    Public Sub New()
    End Sub

    Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
        Me.Tr = Tr
        Me.Cn = Cn
        LastTransaction_ = Tr
    End Sub

    <ThreadStatic> Private Shared LastTransaction_ As SqlTransaction

    ''' <summary>
    ''' The transaction a form opened last on this thread while it is still open, else Nothing. A
    ''' form looks a row it has just inserted up again (Functions.Get_RowID_By_UniqueIdentifierValue)
    ''' before it commits; the lookup reads inside that transaction so that it sees the row.
    ''' </summary>
    Public Shared ReadOnly Property OpenTransaction() As SqlTransaction
        Get
            If LastTransaction_ IsNot Nothing AndAlso LastTransaction_.Connection Is Nothing Then LastTransaction_ = Nothing
            Return LastTransaction_
        End Get
    End Property

    Protected Function Table(ByVal Sql As String, ByVal ParamArray Params() As Object) As DataTable
        Return GetDataTable(Tr, Cn, Sql, Params)
    End Function

    Protected Function Exec(ByVal Sql As String, ByVal ParamArray Params() As Object) As Integer
        Return ExecuteCommand(Tr, Cn, Sql, Params)
    End Function

    Protected Function Scalar(ByVal Sql As String, ByVal ParamArray Params() As Object) As Object
        Return ExecuteScalar(Tr, Cn, Sql, Params)
    End Function

    ''' <summary>
    ''' Inserts a row with the given name / value pairs and the common columns; returns the new
    ''' RowID. A row given no unique identifier (or an empty one) gets a new one.
    ''' </summary>
    Protected Function InsertRow(ByVal TableName As String, ByVal ParamArray NameValues() As Object) As Int64
        Dim Names As String = "", Values As String = "", P As New List(Of Object)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Names &= NameValues(i) & ", "
            Values &= "@" & NameValues(i) & ", "
            P.Add("@" & NameValues(i)) : P.Add(If(Guid.Empty.Equals(NameValues(i + 1)), Guid.NewGuid(), NameValues(i + 1)))
        Next
        If Not P.Contains("@UniqueIdentifierValue") Then
            Names &= "UniqueIdentifierValue, " : Values &= "@UniqueIdentifierValue, "
            P.Add("@UniqueIdentifierValue") : P.Add(Guid.NewGuid().ToString())
        End If
        P.AddRange(New Object() {"@UserID_", PublicVariables.CurrentUserInfo_.RowID, "@FDate_", FDateNow(), "@FTime_", FTimeNow()})
        Return CLng(Scalar("INSERT INTO " & TableName & " (" & Names & "InsertedBy, FDateInsert, FTimeInsert, InsertServerDateTime, RowUpdateVersion, IsSend) VALUES (" &
                           Values & "@UserID_, @FDate_, @FTime_, GETDATE(), 1, 0); SELECT SCOPE_IDENTITY()", P.ToArray()))
    End Function

    ''' <summary>Updates the given columns of one row and the common update columns.</summary>
    Protected Function UpdateRow(ByVal TableName As String, ByVal RowID As Int64, ByVal ParamArray NameValues() As Object) As Boolean
        Dim Sets As String = "", P As New List(Of Object)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Sets &= NameValues(i) & " = @" & NameValues(i) & ", "
            P.Add("@" & NameValues(i)) : P.Add(NameValues(i + 1))
        Next
        P.AddRange(New Object() {"@RowID_", RowID, "@UserID_", PublicVariables.CurrentUserInfo_.RowID, "@FDate_", FDateNow(), "@FTime_", FTimeNow()})
        Return Exec("UPDATE " & TableName & " SET " & Sets & "UpdatedBy = @UserID_, FDateUpdate = @FDate_, FTimeUpdate = @FTime_, UpdateServerDateTime = GETDATE(), " &
                    "RowUpdateVersion = ISNULL(RowUpdateVersion, 0) + 1, IsSend = 0 WHERE RowID = @RowID_", P.ToArray()) > 0
    End Function

    Protected Function DeleteRow(ByVal TableName As String, ByVal RowID As Int64) As Boolean
        Return Exec("DELETE FROM " & TableName & " WHERE RowID = @RowID", "@RowID", RowID) > 0
    End Function

    ''' <summary>
    ''' The rows of a table with the names of the users who inserted and updated them
    ''' (InsertedBy_N, UpdatedBy_N). Where is a condition that begins with AND ("and (1=1)"), as
    ''' the where builders give it, and may name any column of the result.
    ''' </summary>
    Protected Function SelectRows(ByVal TableName As String, ByVal Where As String) As DataTable
        Return SelectRowsJoin(TableName, "", "", Where)
    End Function

    ''' <summary>As SelectRows, with the extra columns (", P.RowName AS Person_N") of the joins
    ''' ("LEFT JOIN Person P ON P.RowID = T.Person_ID") that follow the table T.</summary>
    Protected Function SelectRowsJoin(ByVal TableName As String, ByVal Extra As String, ByVal Joins As String, ByVal Where As String, ByVal ParamArray Params() As Object) As DataTable
        Return Table("SELECT * FROM (SELECT T.*" & Extra & ", UI_.RowName AS InsertedBy_N, UU_.RowName AS UpdatedBy_N FROM " & TableName & " T " & Joins &
                     " LEFT JOIN UserInfo UI_ ON UI_.RowID = T.InsertedBy LEFT JOIN UserInfo UU_ ON UU_.RowID = T.UpdatedBy) Q WHERE (1 = 1) " & Where &
                     " ORDER BY RowID", Params)
    End Function

    ''' <summary>The number a query gives, -1 when it gives none.</summary>
    Protected Function ScalarID(ByVal Sql As String, ByVal ParamArray Params() As Object) As Int64
        Dim V As Object = Scalar(Sql, Params)
        Return If(V Is Nothing, -1, CLng(V))
    End Function

    ''' <summary>
    ''' One row per coding system (RowID and name CodingSystems_ID_N of the system), with the code
    ''' (RowCode) that the row KeyValue of a codes table has in it, and IsDefaultCodingSystems for
    ''' the system that AppSettings names.
    ''' </summary>
    Protected Function CodesOf(ByVal CodesTable As String, ByVal KeyColumn As String, ByVal KeyValue As Int64, ByVal IsActive As Integer, ByVal Where As String) As DataTable
        Return Table("SELECT * FROM (SELECT C.RowID, C.RowName AS CodingSystems_ID_N, C.IsActive, K.RowCode, " &
                     "CASE WHEN C.RowID = (SELECT MAX(CodingSystems_ID) FROM AppSettings) THEN 1 ELSE 0 END AS IsDefaultCodingSystems FROM CodingSystems C " &
                     "LEFT JOIN " & CodesTable & " K ON K.CodingSystems_ID = C.RowID AND K." & KeyColumn & " = @Key_) Q WHERE " & IsActiveCondition(IsActive) & " " & Where & " ORDER BY RowID",
                     "@Key_", KeyValue)
    End Function

    ''' <summary>The RowID of a row moved from the older version under its id there, -1 when none.</summary>
    Protected Function GetRowIDByConvertRowID(ByVal TableName As String, ByVal ConvertRowID As String) As Int64
        Dim V As Object = Scalar("SELECT RowID FROM " & TableName & " WHERE ConvertRowID = @ConvertRowID", "@ConvertRowID", ConvertRowID)
        Return If(V Is Nothing, -1, CLng(V))
    End Function

    ''' <summary>True when no other row (RowID &lt;&gt; ExceptRowID) holds Value in Column.</summary>
    Protected Function IsUnique(ByVal TableName As String, ByVal Column As String, ByVal Value As Object, ByVal ExceptRowID As Int64) As Boolean
        Return CInt(Scalar("SELECT COUNT(*) FROM " & TableName & " WHERE " & Column & " = @Value AND RowID <> @RowID", "@Value", Value, "@RowID", ExceptRowID)) = 0
    End Function

End Class
