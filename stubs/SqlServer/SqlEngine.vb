' SQL Server stand-in: the databases. Each database is one SQLite file; master keeps the
' name-to-file map (sysdatabases) that sp_attach_db writes. A session runs a client's T-SQL
' statement by statement through the translator and turns SQLite's answers into result sets.
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite

Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte
    Public Sub New(ByVal number As Integer, ByVal message As String, Optional ByVal severity As Byte = 16)
        MyBase.New(message)
        Me.Number = number : Me.Severity = severity
    End Sub
End Class

Public Class SqlColumn
    Public Name As String
    Public Type As Byte
    Public Size As Integer
    Public Scale As Integer
End Class

''' <summary>What one statement gave: a result set, a row count, a database change or an error.</summary>
Public Class SqlResult
    Public Columns As List(Of SqlColumn)
    Public Rows As New List(Of Object())
    Public Command As Integer
    Public Count As Long
    Public NewDatabase As String
    Public Err As SqlError
End Class

Public Class SqlSession
    ''' <summary>Folder of master's file; set before the first session.</summary>
    Public Shared DataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    Private Shared ReadOnly Lock_ As New Object

    Public Database As String
    Private Cn_ As SqliteConnection
    Private InTran_ As Boolean
    Private Vars_ As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private LoginDatabase_ As String

    Public Sub New(ByVal database As String)
        Open(database)
        LoginDatabase_ = Database
    End Sub

    ''' <summary>A session on a database file that is not attached (for making it from a script).</summary>
    Public Sub New(ByVal name As String, ByVal file As String)
        Cn_ = OpenFile(file)
        Database = name
    End Sub

#Region " Files "
    Public Shared Function MasterFile() As String
        Return Path.Combine(DataDir, "master.mdf")
    End Function

    ''' <summary>The file of a database by name, Nothing if none is attached under that name.</summary>
    Public Shared Function FileOf(ByVal name As String) As String
        SyncLock Lock_
            If Not IO.File.Exists(MasterFile()) Then
                Directory.CreateDirectory(DataDir)
                Using cn As New SqliteConnection("Data Source=" & MasterFile()), cmd = cn.CreateCommand()
                    cn.Open()
                    cmd.CommandText = "CREATE TABLE sysdatabases (name NVARCHAR(128) PRIMARY KEY COLLATE NOCASE, filename NVARCHAR(260))"
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End SyncLock
        If name.Equals("master", StringComparison.OrdinalIgnoreCase) Then Return MasterFile()
        Using cn = OpenFile(MasterFile()), cmd = cn.CreateCommand()
            cmd.CommandText = "SELECT filename FROM sysdatabases WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", name)
            Return TryCast(cmd.ExecuteScalar(), String)
        End Using
    End Function

    Public Shared Function OpenFile(ByVal file As String) As SqliteConnection
        SqlFunctions.Register()
        Dim c As New SqliteConnection("Data Source=" & file & ";Default Timeout=10")
        c.Open()
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA foreign_keys = ON; PRAGMA busy_timeout = 10000"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    ''' <summary>A path as the client wrote it, with the local separator.</summary>
    Public Shared Function LocalPath(ByVal p As String) As String
        Return p.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
    End Function

    Private Sub Open(ByVal name As String)
        Dim file = FileOf(name)
        If file Is Nothing OrElse Not IO.File.Exists(file) Then
            Throw New SqlError(4060, "Cannot open database """ & name & """ requested by the login. The login failed.", 11)
        End If
        Close()
        Cn_ = OpenFile(file)
        Database = If(name.Equals("master", StringComparison.OrdinalIgnoreCase), "master", name)
    End Sub

    Public Sub Close()
        If Cn_ IsNot Nothing Then Cn_.Dispose() : Cn_ = Nothing
        InTran_ = False
    End Sub

    ''' <summary>A pooled connection taken again: a fresh session (temp tables and transaction go).</summary>
    Public Sub Reset()
        Open(If(LoginDatabase_, Database))
    End Sub

    ''' <summary>Runs a T-SQL script (GO lines split its batches) into a new database file.</summary>
    Public Shared Sub MakeDatabase(ByVal script As String, ByVal file As String)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim dir = Path.GetDirectoryName(Path.GetFullPath(file))
        Directory.CreateDirectory(dir)
        Dim db As New SqlSession(Path.GetFileNameWithoutExtension(file), file)
        Try
            For Each batch In Text.RegularExpressions.Regex.Split(IO.File.ReadAllText(script), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
                For Each r In db.Execute(batch, Nothing)
                    If r.Err IsNot Nothing Then Throw New Exception("Msg " & r.Err.Number & ": " & r.Err.Message)
                Next
            Next
        Finally
            db.Close()
        End Try
    End Sub
#End Region

#Region " Transactions "
    Public Sub Transaction(ByVal what As String)
        ' A second BEGIN is ignored rather than nested, so the first COMMIT or ROLLBACK ends the
        ' whole transaction; SQL Server raises @@TRANCOUNT and commits only at the outermost
        ' COMMIT.
        If what = "BEGIN" AndAlso InTran_ Then Return
        If what <> "BEGIN" AndAlso Not InTran_ Then
            Throw New SqlError(3902, "The " & what & " TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        End If
        Run(what)
        InTran_ = (what = "BEGIN")
    End Sub

    Private Sub Run(ByVal sqlite As String)
        Using cmd = Cn_.CreateCommand()
            cmd.CommandText = sqlite
            cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region

#Region " Execute "
    ''' <summary>Runs a batch; stops at the first error, which is the last result.</summary>
    Public Function Execute(ByVal sql As String, ByVal pars As Dictionary(Of String, Object)) As List(Of SqlResult)
        Dim results As New List(Of SqlResult)
        ' variables live for one batch, as in SQL Server
        Vars_.Clear()
        If pars IsNot Nothing Then
            For Each kv In pars : Vars_(kv.Key) = kv.Value : Next
        End If
        ' Any error ends the batch here. SQL Server goes on to the next statement after many
        ' statement-level errors, such as a key violation, unless XACT_ABORT is on.
        Try
            RunList(TSql.Parse(sql), results)
        Catch ex As SqlError
            results.Add(New SqlResult With {.Err = ex})
        Catch ex As SqliteException
            results.Add(New SqlResult With {.Err = TSql.MapError(ex)})
        Catch ex As Exception
            results.Add(New SqlResult With {.Err = New SqlError(50000, ex.Message)})
        End Try
        Return results
    End Function

    Private Sub RunList(ByVal list As List(Of TSqlStatement), ByVal results As List(Of SqlResult))
        For Each s In list
            If s.Condition IsNot Nothing Then
                Dim r = Query(TSql.Condition(s.Condition, AddressOf IsStringVar))
                RunList(If(Convert.ToInt64(r.Rows(0)(0)) <> 0, s.Body, s.ElseBody), results)
            ElseIf s.Body IsNot Nothing Then
                RunList(s.Body, results)
            Else
                RunOne(s.Tokens, results)
            End If
        Next
    End Sub

    Private Sub RunOne(ByVal toks As List(Of TSqlToken), ByVal results As List(Of SqlResult))
        Dim first = toks(0).Upper
        Dim second = If(toks.Count > 1, toks(1).Upper, "")
        Select Case first
            Case "USE"
                ' A database that is not attached fails with 4060, the error SQL Server gives at
                ' login; SQL Server answers 911 to USE. A successful switch disposes the old
                ' connection, so an open transaction is rolled back, while SQL Server keeps a
                ' transaction across USE.
                Open(toks(1).Name)
                results.Add(New SqlResult With {.NewDatabase = Database})
                Return
            Case "SET"
                ' Only SET @variable is handled. Options such as SET NOCOUNT ON are ignored, so
                ' row counts are still returned where SQL Server would stop sending them.
                If toks(1).Kind = "V"c Then
                    Vars_(toks(1).Text) = Scalar(TSql.Translate(toks.GetRange(3, toks.Count - 3), "SELECT", AddressOf IsStringVar))
                End If
                Return
            Case "DECLARE"
                For Each d In TSql.SplitTop(toks.GetRange(1, toks.Count - 1), ",")
                    Dim eq = d.FindIndex(Function(t) t.Text = "=")
                    Vars_(d(0).Text) = If(eq < 0, Nothing, Scalar(TSql.Translate(d.GetRange(eq + 1, d.Count - eq - 1), "SELECT", AddressOf IsStringVar)))
                Next
                Return
            Case "BEGIN", "COMMIT", "ROLLBACK"
                Transaction(If(first = "COMMIT", "COMMIT", If(first = "BEGIN", "BEGIN", "ROLLBACK")))
                Return
            ' PRINT gives the client nothing here; SQL Server sends its text as an informational
            ' message.
            Case "PRINT", "GO", "CHECKPOINT"
                Return
            Case "ALTER"
                ' ALTER DATABASE (single-user and other options) has nothing to do here
                If second = "DATABASE" Then Return
            Case "EXEC", "EXECUTE"
                ' arguments by position or as @name = value, in the procedure's order
                Dim args = TSql.SplitTop(toks.GetRange(2, toks.Count - 2), ",").Select(
                    Function(a) Scalar(TSql.Translate(If(a.Count > 2 AndAlso a(0).Kind = "V"c AndAlso a(1).Text = "=", a.Skip(2).ToList(), a), "SELECT"))).ToList()
                ' The @name of a named argument is dropped, so only its position counts; SQL
                ' Server matches named arguments to parameters by name, in any order.
                results.AddRange(CallProcedure(toks(1).Name, args))
                Return
            Case "BACKUP", "RESTORE"
                Dim diskAt = toks.FindIndex(Function(t) t.Upper = "DISK")
                Dim target = CStr(Scalar(TSql.Translate(toks.GetRange(diskAt + 2, 1), "SELECT")))
                ' the database as a name or as a variable holding it
                Dim db = If(toks(2).Kind = "V"c, CStr(Scalar(TSql.Translate(toks.GetRange(2, 1), "SELECT"))), toks(2).Name)
                BackupRestore(first = "BACKUP", db, LocalPath(target))
                Return
        End Select
        If first = "SELECT" AndAlso toks.Count > 2 AndAlso toks(1).Kind = "V"c AndAlso toks(2).Text = "=" Then
            ' SELECT @a = x, @b = y FROM ...: the variables take the last row's values
            Dim depth = 0, fromAt = toks.Count
            For i = 1 To toks.Count - 1
                If toks(i).Text = "(" Then depth += 1
                If toks(i).Text = ")" Then depth -= 1
                If depth = 0 AndAlso toks(i).Upper = "FROM" Then fromAt = i : Exit For
            Next
            Dim items = TSql.SplitTop(toks.GetRange(1, fromAt - 1), ",")
            Dim sel As New List(Of TSqlToken) From {toks(0)}
            For Each item In items
                If sel.Count > 1 Then sel.Add(New TSqlToken("P"c, ","))
                sel.AddRange(item.Skip(2))
            Next
            sel.AddRange(toks.Skip(fromAt))
            For Each row In Query(TSql.Translate(sel, Nothing, AddressOf IsStringVar)).Rows
                For i = 0 To items.Count - 1 : Vars_(items(i)(0).Text) = row(i) : Next
            Next
            Return
        End If
        Dim r = Query(TSql.Translate(toks, Nothing, AddressOf IsStringVar))
        r.Command = If(first = "INSERT", &HC3, If(first = "UPDATE", &HC5, If(first = "DELETE", &HC4, If(r.Columns IsNot Nothing, &HC1, 0))))
        If r.Columns Is Nothing AndAlso r.Command = 0 Then Return
        results.Add(r)
    End Sub

    Private Function IsStringVar(ByVal name As String) As Boolean
        Return Vars_.ContainsKey(name) AndAlso TypeOf Vars_(name) Is String
    End Function

    Private Function Scalar(ByVal sqlite As String) As Object
        Dim r = Query(sqlite)
        Return If(r.Rows.Count = 0, Nothing, r.Rows(0)(0))
    End Function

    ''' <summary>Runs one SQLite statement; a statement with columns gives a result set.</summary>
    Private Function Query(ByVal sqlite As String) As SqlResult
        Dim res As New SqlResult
        Using cmd = Cn_.CreateCommand()
            cmd.CommandText = sqlite
            For Each kv In Vars_
                If sqlite.IndexOf(kv.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    cmd.Parameters.AddWithValue(kv.Key, ToSqlite(kv.Value))
                End If
            Next
            Using r = cmd.ExecuteReader()
                If r.FieldCount = 0 Then
                    res.Count = r.RecordsAffected
                    Return res
                End If
                res.Columns = New List(Of SqlColumn)
                Dim decl(r.FieldCount - 1) As String
                For i = 0 To r.FieldCount - 1
                    ' an expression without a name has none, as in SQL Server
                    Dim name = r.GetName(i)
                    If name = "" OrElse Char.IsDigit(name(0)) OrElse name.Any(Function(ch) Not Char.IsLetterOrDigit(ch) AndAlso "_#@$".IndexOf(ch) < 0) Then name = ""
                    res.Columns.Add(New SqlColumn With {.Name = name})
                    decl(i) = r.GetDataTypeName(i)
                Next
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    For i = 0 To r.FieldCount - 1
                        Try
                            row(i) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
                        Catch ex As FormatException
                            row(i) = r.GetString(i)
                        End Try
                    Next
                    res.Rows.Add(row)
                End While
                For i = 0 To res.Columns.Count - 1
                    TypeColumn(res, i, decl(i))
                Next
                res.Count = res.Rows.Count
            End Using
        End Using
        Return res
    End Function

    Private Shared Function ToSqlite(ByVal v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        ' Decimal variables reach SQLite as Double, so digits beyond Double's precision are lost;
        ' SQL Server keeps decimal values exact.
        If TypeOf v Is Decimal Then Return CDbl(v)
        ' Dates are kept to the millisecond; SQL Server's datetime rounds to steps of 1/300 of a
        ' second.
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf v Is Guid OrElse TypeOf v Is TimeSpan Then Return v.ToString()
        Return v
    End Function

    ''' <summary>The column's TDS type: from its declared SQL type, else from the values it holds.</summary>
    Private Shared Sub TypeColumn(ByVal res As SqlResult, ByVal i As Integer, ByVal decl As String)
        Dim c = res.Columns(i)
        Dim d = If(decl, "").ToUpperInvariant()
        Dim p = d.IndexOf("("c)
        Dim baseType = If(p < 0, d, d.Substring(0, p)).Trim()
        Dim values = res.Rows.Select(Function(row) row(i)).Where(Function(v) v IsNot Nothing).ToList()
        Select Case baseType
            Case "INTEGER", "BIGINT" : c.Type = &H26 : c.Size = 8
            Case "INT" : c.Type = &H26 : c.Size = 4
            Case "SMALLINT" : c.Type = &H26 : c.Size = 2
            Case "TINYINT" : c.Type = &H26 : c.Size = 1
            Case "BIT" : c.Type = &H68
            Case "FLOAT", "DOUBLE" : c.Type = &H6D : c.Size = 8
            Case "REAL" : c.Type = &H6D : c.Size = If(d = "REAL", 8, 4)
            Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                c.Type = &H6A
                c.Scale = If(baseType.EndsWith("MONEY"), 4, 0)
                Dim comma = d.IndexOf(","c)
                If comma > 0 Then c.Scale = CInt(d.Substring(comma + 1).TrimEnd(")"c, " "c))
            Case "DATETIME", "DATE", "SMALLDATETIME", "DATETIME2" : c.Type = &H6F : c.Size = 8
            Case "UNIQUEIDENTIFIER" : c.Type = &H24 : c.Size = 16
            Case "VARBINARY", "BINARY", "IMAGE", "BLOB", "TIMESTAMP" : c.Type = &HA5
            Case "NVARCHAR", "VARCHAR", "NCHAR", "CHAR", "NTEXT", "TEXT", "XML" : c.Type = &HE7
            Case Else
                If values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer) Then
                    c.Type = &H26
                    c.Size = If(values.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), 4, 8)
                ElseIf values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double) Then
                    c.Type = &H6D : c.Size = 8
                ElseIf values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is Byte()) Then
                    c.Type = &HA5
                ElseIf values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is DateTime OrElse
                        (TypeOf v Is String AndAlso Text.RegularExpressions.Regex.IsMatch(CStr(v), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$"))) Then
                    ' dates computed by the query (GETDATE, DATEADD, MAX of a date) in the stored form
                    c.Type = &H6F : c.Size = 8
                Else
                    c.Type = &HE7
                End If
        End Select
        For Each row In res.Rows
            ' a value SQL Server could not have held in the column's type reads as NULL
            Try
                If row(i) IsNot Nothing Then row(i) = ConvertValue(c, row(i))
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                row(i) = Nothing
            End Try
        Next
        If c.Type = &HE7 Then c.Size = res.Rows.Select(Function(row) If(row(i) Is Nothing, 0, CStr(row(i)).Length)).DefaultIfEmpty(0).Max()
        If c.Type = &HA5 Then c.Size = res.Rows.Select(Function(row) If(row(i) Is Nothing, 0, CType(row(i), Byte()).Length)).DefaultIfEmpty(0).Max()
    End Sub

    Private Shared Function ConvertValue(ByVal c As SqlColumn, ByVal v As Object) As Object
        Dim inv = CultureInfo.InvariantCulture
        Select Case c.Type
            Case &H26
                If TypeOf v Is String Then v = Double.Parse(CStr(v), inv)
                Return Convert.ToInt64(v)
            Case &H68
                If TypeOf v Is String Then Return CStr(v) = "1" OrElse CStr(v).Equals("true", StringComparison.OrdinalIgnoreCase)
                Return Convert.ToDouble(v) <> 0
            Case &H6D : Return Convert.ToDouble(v, inv)
            Case &H6A : Return Convert.ToDecimal(v, inv)
            Case &H6F
                If TypeOf v Is DateTime Then Return v
                Return DateTime.Parse(CStr(v), inv)
            Case &H24
                If TypeOf v Is Guid Then Return v
                If TypeOf v Is Byte() Then Return New Guid(CType(v, Byte()))
                Return New Guid(CStr(v))
            Case &HA5
                If TypeOf v Is Byte() Then Return v
                Return Text.Encoding.UTF8.GetBytes(CStr(v))
            Case Else
                If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(v, Byte()))
                If TypeOf v Is Double Then Return CDbl(v).ToString(inv)
                If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", inv)
                Return Convert.ToString(v, inv)
        End Select
    End Function
#End Region

#Region " Procedures and files "
    ''' <summary>The system procedures the programs call by name.</summary>
    Public Function CallProcedure(ByVal name As String, ByVal args As List(Of Object)) As List(Of SqlResult)
        Dim results As New List(Of SqlResult)
        Try
            Select Case name.ToLowerInvariant().Replace("dbo.", "").Replace("master..", "")
                Case "sp_attach_db"
                    Dim dbName = CStr(args(0))
                    For i = 1 To args.Count - 1
                        Dim f = LocalPath(CStr(args(i)))
                        If Not IO.File.Exists(f) Then
                            Throw New SqlError(5120, "Unable to open the physical file """ & CStr(args(i)) & """. Operating system error 2: ""2(The system cannot find the file specified.)"".")
                        End If
                    Next
                    If FileOf(dbName) IsNot Nothing Then
                        Throw New SqlError(1801, "Database '" & dbName & "' already exists. Choose a different database name.")
                    End If
                    Dim mdf = Path.GetFullPath(LocalPath(CStr(args(1))))
                    Try
                        Using cn = OpenFile(mdf), cmd = cn.CreateCommand()
                            cmd.CommandText = "SELECT count(*) FROM sqlite_master"
                            cmd.ExecuteScalar()
                        End Using
                    Catch ex As SqliteException
                        Throw New SqlError(5172, "The header for file '" & CStr(args(1)) & "' is not a valid database file header.")
                    End Try
                    MasterCommand("INSERT INTO sysdatabases (name, filename) VALUES (@n, @f)", dbName, mdf)
                Case "sp_detach_db"
                    ' Detaching only removes the name from master, and sessions already on the
                    ' database keep using the file; SQL Server refuses to detach a database that
                    ' is in use.
                    If FileOf(CStr(args(0))) Is Nothing Then Throw NoDatabase(CStr(args(0)))
                    MasterCommand("DELETE FROM sysdatabases WHERE name = @n", CStr(args(0)), Nothing)
                Case Else
                    Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
            End Select
        Catch ex As SqlError
            results.Add(New SqlResult With {.Err = ex})
        End Try
        Return results
    End Function

    Private Shared Function NoDatabase(ByVal name As String) As SqlError
        Return New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
    End Function

    Private Shared Sub MasterCommand(ByVal sql As String, ByVal name As String, ByVal file As String)
        Using cn = OpenFile(MasterFile()), cmd = cn.CreateCommand()
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@n", name)
            cmd.Parameters.AddWithValue("@f", file)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>BACKUP DATABASE copies the database's file to the disk file; RESTORE copies it back.</summary>
    Private Sub BackupRestore(ByVal backup As Boolean, ByVal dbName As String, ByVal disk As String)
        Dim file = FileOf(dbName)
        If file Is Nothing Then Throw NoDatabase(dbName)
        If backup Then
            ' The disk file is replaced by a SQLite copy of the database. SQL Server's BACKUP
            ' writes its own backup format and by default appends a backup set to an existing
            ' device.
            If IO.File.Exists(disk) Then IO.File.Delete(disk)
            ' A consistent copy even while sessions have the file open
            Using cn = OpenFile(file), cmd = cn.CreateCommand()
                cmd.CommandText = "VACUUM INTO @f"
                cmd.Parameters.AddWithValue("@f", disk)
                cmd.ExecuteNonQuery()
            End Using
        Else
            If Not IO.File.Exists(disk) Then Throw New SqlError(3201, "Cannot open backup device '" & disk & "'. Operating system error 2(The system cannot find the file specified.).")
            ' Only this session's current database blocks a restore; sessions elsewhere on that
            ' database carry on. SQL Server needs exclusive access and fails while any connection
            ' uses the database.
            If Database.Equals(dbName, StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError(3101, "Exclusive access could not be obtained because the database is in use.")
            End If
            ' Written over in place, so that other sessions' open connections read the restored data
            Dim data = IO.File.ReadAllBytes(disk)
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
                fs.SetLength(0)
                fs.Write(data, 0, data.Length)
            End Using
        End If
    End Sub
#End Region

End Class
