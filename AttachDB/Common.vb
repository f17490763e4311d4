Imports System.IO

''' <summary>
''' The checks FrmAttach makes before it attaches: the Database folder, the data and log files in
''' it and the connection-string file, all beside the program.
''' </summary>
Module Common
    Public Const DatabaseName As String = "FendebexPOSDB"

    Private Function StartupFile(ByVal ParamArray parts() As String) As String
        Return Path.Combine(Application.StartupPath, Path.Combine(parts))
    End Function

    Public Function IsDatabaseFolder_Exists() As Boolean
        Return Directory.Exists(StartupFile("Database"))
    End Function

    Public Function IsDatabase_MDF_File_Exists() As Boolean
        Return File.Exists(StartupFile("Database", DatabaseName & ".mdf"))
    End Function

    Public Function IsDatabase_LDF_File_Exists() As Boolean
        Return File.Exists(StartupFile("Database", DatabaseName & "_log.LDF"))
    End Function

    Public Function IsConnectionStringMaster_File_Exists() As Boolean
        Return File.Exists(StartupFile("CnStringMasterDB.txt"))
    End Function

    ''' <summary>
    ''' The server of the connection string when it names an instance (Data Source=SERVER\INSTANCE),
    ''' without its port; an empty string for a default instance.
    ''' </summary>
    Public Function Get_ServerInstanceName_From_ConnectionString(ByVal ConnectionString As String) As String
        For Each part In ConnectionString.Split(";"c)
            Dim kv = part.Split("="c)
            If kv.Length = 2 AndAlso {"data source", "server", "address", "addr", "network address"}.Contains(kv(0).Trim().ToLower()) Then
                Dim server = kv(1).Trim()
                Return If(server.Contains("\"), server.Split(","c)(0).Trim(), "")
            End If
        Next
        Return ""
    End Function
End Module
