Imports System.Globalization

''' <summary>
''' Persian (solar hijri) dates as the forms store them: text "yyyy/mm/dd" with two-digit month
''' and day.
''' </summary>
Public NotInheritable Class FarsiDate

    Private Shared ReadOnly PC As New PersianCalendar

    ''' <summary>Today's Persian date, or that of the given date.</summary>
    Public Shared Function strFarsiDate(Optional ByVal Value As Date? = Nothing) As String
        Dim d As Date = If(Value, Date.Now)
        Return PC.GetYear(d).ToString("0000") & "/" & PC.GetMonth(d).ToString("00") & "/" & PC.GetDayOfMonth(d).ToString("00")
    End Function

    ''' <summary>The Persian name of the day of the week.</summary>
    Public Shared Function Fa_Day(ByVal Value As Date) As String
        Return {"یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه", "شنبه"}(Value.DayOfWeek)
    End Function

    ''' <summary>The Gregorian date of a Persian date; the text must pass Test_Date.</summary>
    Public Shared Function En_Date(ByVal Value As String) As Date
        Dim p = Value.Split("/"c)
        Return PC.ToDateTime(CInt(p(0)), CInt(p(1)), CInt(p(2)), 0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Empty text when the Persian date is right, otherwise the message to show the user.
    ''' </summary>
    Public Shared Function Test_Date(ByVal Value As String) As String
        If Value Is Nothing OrElse Value.Trim = "" Then Return "تاریخ وارد نشده است"
        If Not System.Text.RegularExpressions.Regex.IsMatch(Value, "^\d{4}/\d{2}/\d{2}$") Then Return "تاریخ باید به صورت سال/ماه/روز (مانند 1390/01/15) وارد شود"
        Dim p = Value.Split("/"c)
        Dim y = CInt(p(0)), m = CInt(p(1)), d = CInt(p(2))
        If y < 1 OrElse y > 9377 Then Return "سال صحیح نمی باشد"
        If m < 1 OrElse m > 12 Then Return "ماه صحیح نمی باشد"
        If d < 1 OrElse d > PC.GetDaysInMonth(y, m) Then Return "روز صحیح نمی باشد"
        Return ""
    End Function

End Class
