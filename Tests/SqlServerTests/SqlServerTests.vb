Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>The SQL Server stand-in through Mono's SqlClient: attach, parameters, transactions, errors, temp tables, T-SQL.</summary>
Public Class SqlServerTests

    Private Shared Function Query(ByVal cn As SqlConnection, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(sql, cn)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Sub Exec(ByVal cn As SqlConnection, ByVal sql As String, Optional ByVal tr As SqlTransaction = Nothing)
        Using cmd As New SqlCommand(sql, cn, tr)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A1's call: sp_attach_db by name on master, then the database is read by its name; a missing file attaches nothing.</summary>
    <Fact>
    Public Sub AttachThenReadByName()
        Dim dir = Path.Combine(Path.GetTempPath(), "attach-" & Guid.NewGuid().ToString("N"))
        Dim script = Path.Combine(dir, "db.sql")
        Directory.CreateDirectory(dir)
        File.WriteAllText(script, "CREATE TABLE Good (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Name NVARCHAR(50))" & vbLf & "GO" & vbLf & "INSERT INTO dbo.Good (Name) VALUES (N'قند')")
        SqlServer.SqlSession.MakeDatabase(script, Path.Combine(dir, "Shop.mdf"))
        File.WriteAllText(Path.Combine(dir, "Shop_log.LDF"), "")
        Dim name = "Shop" & Guid.NewGuid().ToString("N")

        Using cn As New SqlConnection(TestServer.MasterConnectionString), cmd As New SqlCommand("sp_attach_db", cn)
            cn.Open()
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@dbname", name & "X")
            cmd.Parameters.AddWithValue("@filename1", dir & "\Shop.mdf")
            cmd.Parameters.AddWithValue("@filename2", dir & "\Missing_log.LDF")
            Dim ex = Assert.Throws(Of SqlException)(Sub() cmd.ExecuteScalar())
            Assert.Equal(5120, ex.Number)
            cmd.Parameters("@dbname").Value = name
            cmd.Parameters("@filename2").Value = dir & "\Shop_log.LDF"
            Assert.True(cmd.ExecuteScalar() = 0)
        End Using

        Using cn As New SqlConnection(TestServer.ConnectionStringFor(name))
            cn.Open()
            Assert.Equal("قند", Query(cn, "SELECT Name FROM Good").Rows(0)(0))
        End Using
        Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(TestServer.ConnectionStringFor(name & "X")).Open())
    End Sub

    ''' <summary>sp_executesql's typed parameters go in and come back with their types.</summary>
    <Fact>
    Public Sub ParametersKeepTheirTypes()
        Using cn As New SqlConnection(TestServer.NewDatabase())
            cn.Open()
            Exec(cn, "CREATE TABLE TstItem (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Name NVARCHAR(50), Price MONEY, Qty INT, Made DATETIME, Ok BIT, Note NVARCHAR(MAX))")
            Dim made = New DateTime(2024, 3, 20, 10, 30, 15)
            Using cmd As New SqlCommand("INSERT INTO TstItem (Name, Price, Qty, Made, Ok, Note) VALUES (@Name, @Price, @Qty, @Made, @Ok, @Note); SELECT SCOPE_IDENTITY()", cn)
                cmd.Parameters.AddWithValue("@Name", "چای")
                cmd.Parameters.AddWithValue("@Price", 1234567.89D)
                cmd.Parameters.AddWithValue("@Qty", 7)
                cmd.Parameters.AddWithValue("@Made", made)
                cmd.Parameters.AddWithValue("@Ok", True)
                cmd.Parameters.AddWithValue("@Note", DBNull.Value)
                Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
            End Using
            Using cmd As New SqlCommand("SELECT Name, Price, Qty, Made, Ok, Note FROM TstItem WHERE RowID = @ID AND Name LIKE N'%' + @Part + N'%'", cn)
                cmd.Parameters.AddWithValue("@ID", 1L)
                cmd.Parameters.AddWithValue("@Part", "ا")
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal("چای", r.GetString(0))
                    Assert.Equal(1234567.89D, r.GetDecimal(1))
                    Assert.Equal(7, r.GetInt32(2))
                    Assert.Equal(made, r.GetDateTime(3))
                    Assert.True(r.GetBoolean(4))
                    Assert.True(r.IsDBNull(5))
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>A rolled-back transaction leaves nothing; a committed one stays; ExecuteNonQuery counts rows.</summary>
    <Fact>
    Public Sub TransactionRollsBack()
        Using cn As New SqlConnection(TestServer.NewDatabase())
            cn.Open()
            Exec(cn, "CREATE TABLE TstDoc (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, No INT)")
            Dim tr = cn.BeginTransaction()
            Exec(cn, "INSERT INTO TstDoc (No) VALUES (1)", tr)
            tr.Rollback()
            tr = cn.BeginTransaction()
            Using cmd As New SqlCommand("INSERT INTO TstDoc (No) VALUES (2); INSERT INTO TstDoc (No) SELECT No + 1 FROM TstDoc", cn, tr)
                Assert.Equal(2, cmd.ExecuteNonQuery())
            End Using
            tr.Commit()
            Assert.Equal("2,3", String.Join(",", Query(cn, "SELECT No FROM TstDoc ORDER BY No").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        End Using
    End Sub

    ''' <summary>SQLite's errors come as SQL Server's numbers: duplicate key, foreign key, unknown table.</summary>
    <Fact>
    Public Sub ErrorsCarryNumbers()
        Using cn As New SqlConnection(TestServer.NewDatabase())
            cn.Open()
            Exec(cn, "CREATE TABLE TstUnit (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Name NVARCHAR(20) UNIQUE)" & vbLf &
                     "CREATE TABLE TstGood (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Unit_ID BIGINT REFERENCES TstUnit (RowID))" & vbLf &
                     "INSERT INTO TstUnit (Name) VALUES (N'kg')")
            Assert.Equal(2627, Assert.Throws(Of SqlException)(Sub() Exec(cn, "INSERT INTO TstUnit (Name) VALUES (N'KG')")).Number)
            Assert.Equal(547, Assert.Throws(Of SqlException)(Sub() Exec(cn, "INSERT INTO TstGood (Unit_ID) VALUES (99)")).Number)
            Dim ex = Assert.Throws(Of SqlException)(Sub() Query(cn, "SELECT * FROM NoSuchTable"))
            Assert.Equal(208, ex.Number)
            Assert.Contains("NoSuchTable", ex.Message)
        End Using
    End Sub

    ''' <summary>A #temp table lives across commands of its connection, is unseen by another, and goes with a pooled reuse.</summary>
    <Fact>
    Public Sub TempTableBelongsToItsConnection()
        Dim cs = TestServer.ConnectionString
        Using cn As New SqlConnection(cs), other As New SqlConnection(cs)
            cn.Open() : other.Open()
            Exec(cn, "CREATE TABLE #WhDocD (RowID BIGINT IDENTITY(1,1) NOT NULL, Good_ID BIGINT, Quantity FLOAT)")
            Exec(cn, "INSERT INTO #WhDocD (Good_ID, Quantity) VALUES (5, 2.5)")
            Assert.Equal(2.5, Query(cn, "SELECT ISNULL(SUM(A.Quantity),0) FROM #WhDocD A").Rows(0)(0))
            Assert.Equal(208, Assert.Throws(Of SqlException)(Sub() Query(other, "SELECT * FROM [#WhDocD]")).Number)
        End Using
        Using cn As New SqlConnection(cs)
            cn.Open()
            Assert.Equal(208, Assert.Throws(Of SqlException)(Sub() Query(cn, "SELECT * FROM #WhDocD")).Number)
        End Using
    End Sub

    ''' <summary>T-SQL the code sends: TOP, IF EXISTS, SELECT INTO, CONVERT styles, DATEDIFF, + on strings, several result sets, BACKUP and RESTORE.</summary>
    <Fact>
    Public Sub TSqlIsTranslated()
        Dim cs = TestServer.NewDatabase()
        Using cn As New SqlConnection(cs)
            cn.Open()
            Exec(cn, "CREATE TABLE dbo.TstPerson (RowID BIGINT IDENTITY(1,1) NOT NULL, FName NVARCHAR(50), LName NVARCHAR(50), Born DATETIME, CONSTRAINT PK_Person PRIMARY KEY CLUSTERED (RowID)) ON [PRIMARY]")
            Exec(cn, "INSERT INTO TstPerson (FName, LName, Born) VALUES (N'Ali', N'Rezaei', '2000-01-31')" & vbLf &
                     "INSERT TstPerson (FName, LName, Born) VALUES (N'Sara', N'Ahmadi', '1990-12-01')")
            Exec(cn, "IF NOT EXISTS (SELECT * FROM TstPerson WHERE FName = N'Reza') INSERT INTO TstPerson (FName) VALUES (N'Reza') ELSE DELETE FROM TstPerson")
            Dim dt = Query(cn, "SELECT TOP 2 FName + N' ' + ISNULL(LName, N'-') AS Full, CONVERT(NVARCHAR(10), Born, 111) AS D, DATEDIFF(day, Born, '2000-02-01') AS Days FROM TstPerson (nolock) ORDER BY RowID")
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal("Ali Rezaei", dt.Rows(0)("Full"))
            Assert.Equal("2000/01/31", dt.Rows(0)("D"))
            Assert.Equal(1, dt.Rows(0)("Days"))
            Exec(cn, "SELECT RowID, FName INTO #P FROM TstPerson WHERE LName IS NULL")
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM #P; SELECT FName FROM #P", cn), r = cmd.ExecuteReader()
                Assert.True(r.Read()) : Assert.Equal(1, r.GetInt32(0))
                Assert.True(r.NextResult()) : Assert.True(r.Read()) : Assert.Equal("Reza", r.GetString(0))
            End Using
            Dim bak = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".bak")
            Dim db = New SqlConnectionStringBuilder(cs).InitialCatalog
            Using cmd As New SqlCommand("BACKUP DATABASE " & db & " TO disk = @BackUpPath", cn)
                cmd.Parameters.AddWithValue("@BackUpPath", bak)
                cmd.ExecuteNonQuery()
            End Using
            Using copy As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & bak), cmd = copy.CreateCommand()
                copy.Open()
                cmd.CommandText = "SELECT COUNT(*) FROM TstPerson"
                Assert.Equal(3L, cmd.ExecuteScalar())
            End Using
            Exec(cn, "DELETE FROM TstPerson")
            Using master As New SqlConnection(TestServer.MasterConnectionString), cmd As New SqlCommand("RESTORE DATABASE " & db & " FROM DISK = @BackUpPath WITH REPLACE", master)
                master.Open()
                cmd.Parameters.AddWithValue("@BackUpPath", bak)
                cmd.ExecuteNonQuery()
            End Using
            Assert.Equal(3, Query(cn, "SELECT COUNT(*) FROM TstPerson").Rows(0)(0))
        End Using
    End Sub
End Class
