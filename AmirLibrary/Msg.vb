''' <summary>
''' Right-to-left message boxes. Each returns the button the user pressed.
''' </summary>
Public NotInheritable Class Msg

    Private Const Rtl As MsgBoxStyle = MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading

    ''' <summary>Without arguments Err is Visual Basic's own error object, so files that import Msg still read Err.Number and Err.Description.</summary>
    Public Shared Function Err() As ErrObject
        Return Information.Err
    End Function

    ''' <summary>
    ''' The message box; called off the UI thread, it is shown on the thread of the newest open form,
    ''' since under Mono one shown on another thread may never appear and can keep the program from
    ''' ending.
    ''' </summary>
    Private Shared Function Box(ByVal Text As String, ByVal Style As MsgBoxStyle, ByVal Title As String) As MsgBoxResult
        Dim F = Application.OpenForms.Cast(Of Form)().LastOrDefault()
        If F IsNot Nothing AndAlso F.InvokeRequired Then Return CType(F.Invoke(New Func(Of String, MsgBoxStyle, String, MsgBoxResult)(AddressOf Box), Text, Style, Title), MsgBoxResult)
        Return MsgBox(Text, Style, Title)
    End Function

    Public Shared Function Err(ByVal Text As String, ByVal Title As String) As MsgBoxResult
        Return Box(Text, MsgBoxStyle.Critical Or Rtl, Title)
    End Function

    Public Shared Function Info(ByVal Text As String, ByVal Title As String) As MsgBoxResult
        Return Box(Text, MsgBoxStyle.Information Or Rtl, Title)
    End Function

    Public Shared Function Question(ByVal Text As String, ByVal Title As String) As MsgBoxResult
        Return Box(Text, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or Rtl, Title)
    End Function

    ''' <summary>No is the default button, so a hasty Enter deletes nothing.</summary>
    Public Shared Function Delete(ByVal Text As String, ByVal Title As String) As MsgBoxResult
        Return Box(Text, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or Rtl, Title)
    End Function

    Public Shared Function ErrMsg(ByVal Text As String) As MsgBoxResult
        Return Err(Text, "خطا")
    End Function

    ''' <summary>Shows a database error already put in words by GetFarsiException.</summary>
    Public Shared Function ErrSql(ByVal Text As String) As MsgBoxResult
        Return Err(Text, "خطای پایگاه داده")
    End Function

    ''' <summary>
    ''' The Persian text for the database errors a user can cause; any other error keeps its own
    ''' message.
    ''' </summary>
    Public Shared Function GetFarsiException(ByVal ex As Exception) As String
        Dim sqlEx = TryCast(ex, SqlClient.SqlException)
        If sqlEx Is Nothing Then Return ex.Message
        Select Case sqlEx.Number
            Case 547
                Return "این اطلاعات در جای دیگری به کار رفته است و حذف یا تغییر آن ممکن نیست"
            Case 2601, 2627
                Return "اطلاعات وارد شده تکراری می باشد"
            Case -2
                Return "زمان انتظار برای پاسخ پایگاه داده به پایان رسید"
            Case 2, 53, 4060, 18456
                Return "ارتباط با پایگاه داده برقرار نشد"
        End Select
        Return ex.Message
    End Function

End Class
