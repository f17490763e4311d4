' SQL Server stand-in: a console program that answers Mono's SqlClient over TDS on 127.0.0.1
' and keeps each database as a SQLite file.
Module Program
    Sub Main(ByVal args As String())
    End Sub
End Module
