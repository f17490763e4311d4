' SQLDMO stand-in: the SQLServer control object that AttachDB asks to start the server. There is
' no service to start here; Start only finds whether the named server is listening.
Imports System.Net.Sockets

Namespace SQLDMO
    Public Class SQLServer
        ''' <summary>Fails as a failed service start does when nothing answers for Server ("host[\instance][,port]").</summary>
        Public Sub Start(ByVal StartMode As Boolean, Optional ByVal Server As String = "", Optional ByVal Login As String = "", Optional ByVal Password As String = "")
            Dim host = Server.Split("\"c, ","c)(0).Trim()
            Dim port = If(Server.Contains(","), CInt(Server.Substring(Server.LastIndexOf(","c) + 1)), 1433)
            If host = "" OrElse host = "." OrElse host.ToLower() = "(local)" Then host = "127.0.0.1"
            Try
                Using c As New TcpClient(host, port)
                End Using
            Catch ex As SocketException
                Throw New Runtime.InteropServices.COMException("[SQL-DMO]Service Control Error: the server " & Server & " did not start.", ex)
            End Try
        End Sub
    End Class
End Namespace
