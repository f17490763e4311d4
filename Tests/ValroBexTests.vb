Imports Xunit
Imports SR_Common

''' <summary>
''' ValroBex's own forms, on a database of their own made from Schema.sql (in the collection that
''' points the program's connection string elsewhere, so they run apart from the others).
''' </summary>
<Collection("DataLayer1")>
Public Class ValroBexTests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.UseDatabase(SavedCn)
    End Sub

    ''' <summary>Types into the form's boxes and presses its login button; the captions of the messages shown.</summary>
    Private Shared Function Login(ByVal F As ValroBex.FrmLogin, ByVal Name As String, ByVal Password As String) As List(Of String)
        CType(Ui.Member(F, "txtUserLoginName"), Control).Text = Name
        CType(Ui.Member(F, "txtUserLoginPassword"), Control).Text = Password
        Return Ui.Press(F, "btnLogin_Click").Select(Function(m) m.Split(":"c)(0)).ToList()
    End Function

    ''' <summary>
    ''' FrmLogin: an empty password is refused with its message before any look-up and is not
    ''' counted; a wrong one is refused with its message and counted towards the three that end the
    ''' program; nobody is logged in by either.
    ''' </summary>
    <Fact>
    Public Sub LoginRefusesAnEmptyPasswordUncountedAndAWrongOneCounted()
        Using F As New ValroBex.FrmLogin
            Dim Failures = Function() CInt(Ui.Member(F, "CountFailedLogin_"))
            Dim User As Long = PublicVariables.CurrentUserInfo_.RowID
            Assert.Equal({"خطا"}, Login(F, "admin", "  "))
            Assert.Equal(0, Failures())
            Assert.Equal({"خطا"}, Login(F, "admin", "wrong"))
            Assert.Equal(1, Failures())
            Assert.Equal(User, PublicVariables.CurrentUserInfo_.RowID)
        End Using
    End Sub
End Class
