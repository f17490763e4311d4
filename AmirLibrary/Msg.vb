''' <summary>
''' Right-to-left message boxes. Each returns the button the user pressed.
''' </summary>
Public Module Msg

    Private Const Rtl As MsgBoxStyle = MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading

    Public Function Err(ByVal Text As String, Optional ByVal Title As String = "خطا") As MsgBoxResult
        Return MsgBox(Text, MsgBoxStyle.Critical Or Rtl, Title)
    End Function

    Public Function Info(ByVal Text As String, Optional ByVal Title As String = "توجه") As MsgBoxResult
        Return MsgBox(Text, MsgBoxStyle.Information Or Rtl, Title)
    End Function

    Public Function Question(ByVal Text As String, Optional ByVal Title As String = "تایید عملیات") As MsgBoxResult
        Return MsgBox(Text, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or Rtl, Title)
    End Function

    ''' <summary>No is the default button, so a hasty Enter deletes nothing.</summary>
    Public Function Delete(ByVal Text As String, Optional ByVal Title As String = "تائید حذف") As MsgBoxResult
        Return MsgBox(Text, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or Rtl, Title)
    End Function

    ''' <summary>Shows a database error already put in words by GetFarsiException.</summary>
    Public Function ErrSql(ByVal Text As String) As MsgBoxResult
        Return Err(Text, "خطای پایگاه داده")
    End Function

    ''' <summary>
    ''' The Persian text for the database errors a user can cause; any other error keeps its own
    ''' message.
    ''' </summary>
    Public Function GetFarsiException(ByVal ex As Exception) As String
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

End Module
