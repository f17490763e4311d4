Imports System.Reflection
Imports Xunit
Imports SR_Common

''' <summary>
''' ValroBex's own forms, on a database of their own made from Schema.sql (in the collection that
''' points the program's connection string elsewhere, so they run apart from the others).
''' </summary>
<Collection("DataLayer1")>
Public Class ValroBexTests
    Implements IDisposable

    Private Shared ReadOnly CnField As FieldInfo = GetType(PublicVariables).GetField("CnString_", BindingFlags.NonPublic Or BindingFlags.Static)
    Private ReadOnly SavedCn As Object = CnField.GetValue(Nothing)
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New()
        CnField.SetValue(Nothing, TestServer.NewDatabase())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CnField.SetValue(Nothing, SavedCn)
    End Sub

    ''' <summary>Types into one of the form's boxes and presses its login button, closing the message it shows; the captions of the messages shown.</summary>
    Private Shared Function Login(ByVal F As ValroBex.FrmLogin, ByVal Name As String, ByVal Password As String) As List(Of String)
        CType(GetType(ValroBex.FrmLogin).GetProperty("txtUserLoginName", Flags).GetValue(F), Control).Text = Name
        CType(GetType(ValroBex.FrmLogin).GetProperty("txtUserLoginPassword", Flags).GetValue(F), Control).Text = Password
        Dim Shown As New List(Of String)
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   For Each M As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot F).ToList()
                                       Shown.Add(M.Text)
                                       M.Close()
                                   Next
                               End Sub
            T.Start()
            GetType(ValroBex.FrmLogin).GetMethod("btnLogin_Click", Flags).Invoke(F, {Nothing, EventArgs.Empty})
        End Using
        Return Shown
    End Function

    ''' <summary>
    ''' V1, FrmLogin: an empty password is refused with its message before any look-up and is not
    ''' counted; a wrong one is refused with its message and counted towards the three that end the
    ''' program; nobody is logged in by either.
    ''' </summary>
    <Fact>
    Public Sub LoginRefusesAnEmptyPasswordUncountedAndAWrongOneCounted()
        Using F As New ValroBex.FrmLogin
            Dim Failures = Function() CInt(GetType(ValroBex.FrmLogin).GetField("CountFailedLogin_", Flags).GetValue(F))
            Dim User As Long = PublicVariables.CurrentUserInfo_.RowID
            Assert.Equal({"خطا"}, Login(F, "admin", "  "))
            Assert.Equal(0, Failures())
            Assert.Equal({"خطا"}, Login(F, "admin", "wrong"))
            Assert.Equal(1, Failures())
            Assert.Equal(User, PublicVariables.CurrentUserInfo_.RowID)
        End Using
    End Sub
End Class
