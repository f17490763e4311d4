' TestServer: the SQL Server stand-in (stubs/SqlServer) started inside the test process, for every
' test that needs a database. The first use starts it on a free port of 127.0.0.1 with a fresh
' database, TestDB, made in a temp folder from SR_DatabaseLayer/Schema.sql.
'
'   Using cn As New SqlConnection(TestServer.ConnectionString)   ' Initial Catalog=TestDB
'   TestServer.MasterConnectionString                          ' the same server's master
'   TestServer.NewDatabase()                                   ' another fresh database of its own
'                                                              ' (from Schema.sql), its connection string
'   TestServer.ConnectionStringFor("SomeDB")                    ' any database attached by name
Imports System.IO
Imports SqlServer

Public NotInheritable Class TestServer
    Private Shared Server_ As TdsServer
    Private Shared Folder_ As String
    Private Shared ReadOnly Lock_ As New Object

    ''' <summary>The server's master database.</summary>
    Public Shared ReadOnly Property MasterConnectionString As String
        Get
            Return ConnectionStringFor("master")
        End Get
    End Property

    ''' <summary>TestDB, shared by the tests of this run.</summary>
    Public Shared ReadOnly Property ConnectionString As String
        Get
            Return ConnectionStringFor("TestDB")
        End Get
    End Property

    Public Shared Function ConnectionStringFor(ByVal database As String) As String
        Start()
        Return "Data Source=127.0.0.1," & Server_.Port & ";Initial Catalog=" & database & ";User ID=sa;Password=sa;Connect Timeout=10"
    End Function

    ''' <summary>A new database made from Schema.sql, attached under a name of its own; its connection string.</summary>
    Public Shared Function NewDatabase() As String
        Start()
        Dim name = "T" & Guid.NewGuid().ToString("N")
        Attach(name)
        Return ConnectionStringFor(name)
    End Function

    Private Shared Sub Start()
        SyncLock Lock_
            If Server_ IsNot Nothing Then Return
            Folder_ = Path.Combine(Path.GetTempPath(), "sqlserver-tests-" & Guid.NewGuid().ToString("N"))
            SqlSession.DataDir = Path.Combine(Folder_, "Data")
            Attach("TestDB")
            Server_ = New TdsServer(0)
        End SyncLock
    End Sub

    Private Shared Sub Attach(ByVal name As String)
        Dim mdf = Path.Combine(Folder_, name & ".mdf")
        SqlSession.MakeDatabase(SchemaFile(), mdf)
        Dim master As New SqlSession("master")
        Dim res = master.CallProcedure("sp_attach_db", New List(Of Object) From {name, mdf})
        master.Close()
        If res.Count > 0 Then Throw res(0).Err
    End Sub

    ''' <summary>SR_DatabaseLayer/Schema.sql, found by walking up from the test assembly's folder.</summary>
    Public Shared Function SchemaFile() As String
        Dim dir = New DirectoryInfo(Path.GetDirectoryName(GetType(TestServer).Assembly.Location))
        While dir IsNot Nothing
            Dim f = Path.Combine(dir.FullName, "SR_DatabaseLayer", "Schema.sql")
            If File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New FileNotFoundException("SR_DatabaseLayer/Schema.sql")
    End Function
End Class
