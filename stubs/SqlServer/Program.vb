' SQL Server stand-in: a console program that answers Mono's SqlClient over TDS on 127.0.0.1
' and keeps each database as a SQLite file.
'   SqlServer.exe [port] [data folder]            serve (1433 and .\Data beside the exe by default)
'   SqlServer.exe --make-db <script.sql> <file>  make a database file from a T-SQL script
Imports System.IO
Imports System.Text.RegularExpressions

Module Program
    Sub Main(ByVal args As String())
        If args.Length >= 3 AndAlso args(0) = "--make-db" Then
            MakeDatabase(args(1), args(2))
            Console.WriteLine("Made " & args(2))
            Return
        End If
        If args.Length > 1 Then SqlSession.DataDir = Path.GetFullPath(args(1))
        Dim server As New TdsServer(If(args.Length > 0, CInt(args(0)), 1433))
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Runs a T-SQL script (GO lines split its batches) into a new database file.</summary>
    Public Sub MakeDatabase(ByVal script As String, ByVal file As String)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim dir = Path.GetDirectoryName(Path.GetFullPath(file))
        Directory.CreateDirectory(dir)
        SqlSession.OpenFile(file).Dispose()
        Dim name = "make_" & Guid.NewGuid().ToString("N")
        Dim master As New SqlSession("master")
        Try
            master.CallProcedure("sp_attach_db", New List(Of Object) From {name, Path.GetFullPath(file)})
            Dim db As New SqlSession(name)
            Dim sql = IO.File.ReadAllText(script)
            For Each batch In Regex.Split(sql, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                For Each r In db.Execute(batch, Nothing)
                    If r.Err IsNot Nothing Then Throw New Exception("Msg " & r.Err.Number & ": " & r.Err.Message)
                Next
            Next
            db.Close()
        Finally
            master.CallProcedure("sp_detach_db", New List(Of Object) From {name})
            master.Close()
        End Try
    End Sub
End Module
