Imports System.IO
Imports Xunit
Imports SR_Common

Public Class SRCommonTests

    Private Shared Function BesideExe(ByVal FileName As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(ErrorLog).Assembly.Location), FileName)
    End Function

    ''' <summary>The connection string is the text of CnString.txt beside the exe, pointing at the local server.</summary>
    <Fact>
    Public Sub CnStringIsReadFromItsFile()
        Assert.Equal(File.ReadAllText(BesideExe("CnString.txt")).Trim(), PublicVariables.CnString)
        Assert.Contains("127.0.0.1", PublicVariables.CnString)
    End Sub

    ''' <summary>An error the program catches lands as one line of ErrorLog.txt, a traced routine in TraceLog.txt.</summary>
    <Fact>
    Public Sub WriteLogAppendsALine()
        Dim Mark As String = Guid.NewGuid().ToString()
        ErrorLog.WriteLog("5", "Tests\SRCommonTests\" & Mark, "Invalid procedure call")
        TraceLog.WriteLog("Tests\SRCommonTests\" & Mark, TraceLog.RutineLocation.Finish)
        Dim ErrorLine As String = File.ReadAllLines(BesideExe("ErrorLog.txt")).Last()
        Assert.EndsWith("5" & vbTab & "Tests\SRCommonTests\" & Mark & vbTab & "Invalid procedure call", ErrorLine)
        Assert.EndsWith(Mark & vbTab & "End", File.ReadAllLines(BesideExe("TraceLog.txt")).Last())
    End Sub

    ''' <summary>The newer-version check compares version parts as numbers, and a text that is no version never asks for an update.</summary>
    <Fact>
    Public Sub NewerVersionIsComparedByItsParts()
        Assert.True(Common.Common.CompareVersion_IsGreaterThan("1.2.9.5", "1.2.10.0"))
        Assert.False(Common.Common.CompareVersion_IsGreaterThan("1.2.10.0", "1.2.9.5"))
        Assert.False(Common.Common.CompareVersion_IsGreaterThan("1.2.10.0", "<html>not found</html>"))
    End Sub

End Class
