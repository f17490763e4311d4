Imports System.Data.SqlClient

Namespace AmirSQL

    ''' <summary>
    ''' Builds INSERT, UPDATE, DELETE and SELECT commands from a table name, an array of field names
    ''' and an array of their values. Each value goes in as the parameter @FieldName; the caller
    ''' sets the connection (and transaction) and runs the command.
    ''' </summary>
    Public Module SQL_Builder

        Public Function Build_Insert_Command(ByVal TableName As String, ByVal Fields() As Object, ByVal Values() As Object) As SqlCommand
            Dim names = Fields.Select(Function(f) f.ToString).ToArray
            Return Command("INSERT INTO " & TableName & " (" & String.Join(", ", names) & ") VALUES (@" & String.Join(", @", names) & ")", Fields, Values)
        End Function

        ''' <summary>WhereClause may name parameters of its own, which the caller adds.</summary>
        Public Function Build_Update_Command(ByVal TableName As String, ByVal Fields() As Object, ByVal Values() As Object, ByVal WhereClause As String) As SqlCommand
            Return Command("UPDATE " & TableName & " SET " & String.Join(", ", Fields.Select(Function(f) f.ToString & " = @" & f.ToString)) & " WHERE " & WhereClause, Fields, Values)
        End Function

        ''' <summary>Deletes the rows where every given field equals its value.</summary>
        Public Function Build_Delete_Command(ByVal TableName As String, ByVal WhereFields() As Object, ByVal WhereValues() As Object) As SqlCommand
            Return Command("DELETE FROM " & TableName & " WHERE " & String.Join(" AND ", WhereFields.Select(Function(f) "(" & f.ToString & " = @" & f.ToString & ")")), WhereFields, WhereValues)
        End Function

        ''' <summary>WhereClause may name parameters, which the caller adds.</summary>
        Public Function Build_SelectAll_Command(ByVal TableName As String, ByVal WhereClause As String) As SqlCommand
            Return New SqlCommand("SELECT * FROM " & TableName & " WHERE " & WhereClause)
        End Function

        Private Function Command(ByVal Sql As String, ByVal Fields() As Object, ByVal Values() As Object) As SqlCommand
            Dim cmd As New SqlCommand(Sql)
            For i = 0 To Fields.Length - 1
                cmd.Parameters.AddWithValue("@" & Fields(i).ToString, If(Values(i), DBNull.Value))
            Next
            Return cmd
        End Function

    End Module

    ''' <summary>Runs SQL text the caller has built on a connection string of its own.</summary>
    Public Module SQL_Direct

        Public Function ReturnDataset(ByVal ConnectionString As String, ByVal Sql As String, ByVal TableName As String) As DataSet
            Dim ds As New DataSet
            Using cn As New SqlConnection(ConnectionString), da As New SqlDataAdapter(Sql, cn)
                da.Fill(ds, TableName)
            End Using
            Return ds
        End Function

    End Module

End Namespace
