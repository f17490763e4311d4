' SQL Server stand-in: a console program that answers Mono's SqlClient over TDS on 127.0.0.1
' and keeps each database as a SQLite file.
'   SqlServer.exe [port] [data folder]            serve (1433 and .\Data beside the exe by default)
'   SqlServer.exe --make-db <script.sql> <file>  make a database file from a T-SQL script
Imports System.IO

Module Program
    Sub Main(ByVal args As String())
        If args.Length >= 3 AndAlso args(0) = "--make-db" Then
            SqlSession.MakeDatabase(args(1), args(2))
            Console.WriteLine("Made " & args(2))
            Return
        End If
        If args.Length > 1 Then SqlSession.DataDir = Path.GetFullPath(args(1))
        Dim server As New TdsServer(If(args.Length > 0, CInt(args(0)), 1433))
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
