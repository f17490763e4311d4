Namespace SMS
Public Class SMS
    
End Class

Public Class WebOne
    ''' <summary>
    ''' Always returns 0, since voReturn is never reassigned and no parameter is read.
    ''' </summary>
    Public Function SendSMS(ByVal username_ As String, ByVal password_ As String, ByVal to_ As Global.ValroBex.WebOneSMS.ArrayOfString, ByVal from_ As String, ByVal text_ As String, ByVal isflash_ As Boolean, ByVal udh_ As String) As Integer
        Dim voReturn As Integer = 0
        Try
            ' Any exception from building the client is passed on to the caller.
            Dim lo_client As New WebOneSMS.SendSoapClient
        Catch ex As System.Exception
            Throw
        End Try
        Return voReturn
    End Function
End Class
End Namespace
