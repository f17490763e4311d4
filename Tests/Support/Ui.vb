Imports System.Reflection
Imports SR_Common

''' <summary>
''' Drives the program's forms in a test as a user would: reads their controls, calls their event
''' handlers, and answers the message boxes they show (closing each one and noting its caption and
''' text). Use inside a test class of collection "DataLayer1" that points the program at a fresh
''' database with UseNewDatabase.
''' </summary>
Public Module Ui
    Private ReadOnly CnField As FieldInfo = GetType(PublicVariables).GetField("CnString_", BindingFlags.NonPublic Or BindingFlags.Static)
    Public Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>Points the program's connection string at a fresh database; gives back the one it had.</summary>
    Public Function UseNewDatabase() As Object
        UseNewDatabase = CnField.GetValue(Nothing)
        CnField.SetValue(Nothing, TestServer.NewDatabase())
    End Function

    Public Sub UseDatabase(ByVal Cn As Object)
        CnField.SetValue(Nothing, Cn)
    End Sub

    ''' <summary>A control, field or property of the form by its name.</summary>
    Public Function Member(ByVal F As Object, ByVal Name As String) As Object
        Dim T = F.GetType()
        While T IsNot Nothing
            Dim P = T.GetProperty(Name, Flags Or BindingFlags.DeclaredOnly)
            If P IsNot Nothing Then Return P.GetValue(F)
            Dim Fi = T.GetField(Name, Flags Or BindingFlags.DeclaredOnly)
            If Fi IsNot Nothing Then Return Fi.GetValue(F)
            T = T.BaseType
        End While
        Throw New MissingMemberException(F.GetType().Name, Name)
    End Function

    ''' <summary>
    ''' Calls the form's method (an event handler takes (Nothing, EventArgs.Empty)); every other form
    ''' that opens meanwhile (a message box) is answered with the button whose text is Answer (its
    ''' first button when Answer is empty) and its caption and text are given back.
    ''' </summary>
    Public Function Press(ByVal F As Object, ByVal Method As String, Optional ByVal Answer As String = "", Optional ByVal Seen As Action(Of Form) = Nothing) As List(Of String)
        Dim Shown As New List(Of String)
        Dim Before = Application.OpenForms.Cast(Of Form)().ToList()
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   For Each M As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not Before.Contains(x) AndAlso x.Modal).ToList()
                                       Shown.Add(M.Text & ": " & String.Join(" ", M.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                       If Seen IsNot Nothing Then Seen(M)
                                       Dim B = M.Controls.OfType(Of Button)().FirstOrDefault(Function(x) Answer <> "" AndAlso x.Text.Contains(Answer))
                                       If B IsNot Nothing Then B.PerformClick() Else M.Close()
                                   Next
                               End Sub
            T.Start()
            Dim Mi = F.GetType().GetMethod(Method, Flags)
            Mi.Invoke(F, If(Mi.GetParameters().Length = 2, New Object() {Nothing, EventArgs.Empty}, New Object() {}))
        End Using
        Return Shown
    End Function
End Module
