Imports System.Net

Namespace Common.Common

    ''' <summary>The newer-version check of FrmMain and About.</summary>
    Public Module VersionCheck

        ''' <summary>The text at Url, or "" when it cannot be fetched (no network, no file, a timeout).</summary>
        Public Function GetDataFromInternet(ByVal Url As String) As String
            Try
                Dim Request_ As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
                Request_.Timeout = 5000
                Using Response_ As WebResponse = Request_.GetResponse(), Reader_ As New IO.StreamReader(Response_.GetResponseStream())
                    Return Reader_.ReadToEnd()
                End Using
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' True when NewVersion is a later version than CurrentVersion ("1.2.10.0" is later than
        ''' "1.2.9.5"). A text that is not a version gives False.
        ''' </summary>
        Public Function CompareVersion_IsGreaterThan(ByVal CurrentVersion As String, ByVal NewVersion As String) As Boolean
            Dim Current_ As Version = Nothing, New_ As Version = Nothing
            If Not Version.TryParse(CurrentVersion, Current_) OrElse Not Version.TryParse(NewVersion, New_) Then Return False
            Return New_ > Current_
        End Function

    End Module

End Namespace
