' SQL Server stand-in: T-SQL's built-in functions that SQLite lacks, as SQLite functions
' (the translator calls them tsql_*). Dates are kept as text 'yyyy-MM-dd HH:mm:ss.fff'.
Imports System.Globalization
Imports Mono.Data.Sqlite

Public Module SqlFunctions
    Private Registered_ As Boolean
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

    Public Sub Register()
        SyncLock Inv
            If Registered_ Then Return
            Registered_ = True
            For Each t In GetType(SqlFunctions).Assembly.GetTypes()
                If t.IsSubclassOf(GetType(SqliteFunction)) Then SqliteFunction.RegisterFunction(t)
            Next
        End SyncLock
    End Sub

    Public Function ToDate(ByVal v As Object) As DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is Double OrElse TypeOf v Is Long Then Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
        Return DateTime.Parse(CStr(v), Inv)
    End Function

    Private Function Nul(ByVal v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Private Function Part(ByVal p As Object) As String
        Select Case CStr(p).ToLowerInvariant()
            Case "yy", "yyyy", "year" : Return "year"
            Case "mm", "m", "month" : Return "month"
            Case "dd", "d", "day", "dy", "y", "dayofyear" : Return If(CStr(p) = "dy" OrElse CStr(p) = "y" OrElse CStr(p) = "dayofyear", "dayofyear", "day")
            Case "hh", "hour" : Return "hour"
            Case "mi", "n", "minute" : Return "minute"
            Case "ss", "s", "second" : Return "second"
            Case "wk", "ww", "week" : Return "week"
            Case "dw", "weekday" : Return "weekday"
            Case "ms", "millisecond" : Return "millisecond"
            Case Else : Return CStr(p).ToLowerInvariant()
        End Select
    End Function

    <SqliteFunction(Name:="tsql_getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class FnGetDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            ' GETDATE() gives local time as text in DateFormat, not a datetime value, so SQLite
            ' compares and sorts it as a string.
            Return Now.ToString(DateFormat, Inv)
        End Function
    End Class

    <SqliteFunction(Name:="tsql_newid", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class FnNewId
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return Guid.NewGuid().ToString()
        End Function
    End Class

    <SqliteFunction(Name:="tsql_dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class FnDateAdd
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(1)) OrElse Nul(args(2)) Then Return Nothing
            Dim d = ToDate(args(2)), n = Convert.ToDouble(args(1), Inv)
            Select Case Part(args(0))
                ' Year and month counts go through CInt, which rounds half to even, and the other
                ' parts keep the fraction; SQL Server truncates it, so DATEADD(day, 1.5, d) adds
                ' one day there but 36 hours here.
                Case "year" : d = d.AddYears(CInt(n))
                Case "month" : d = d.AddMonths(CInt(n))
                Case "week" : d = d.AddDays(7 * n)
                Case "hour" : d = d.AddHours(n)
                Case "minute" : d = d.AddMinutes(n)
                Case "second" : d = d.AddSeconds(n)
                Case "millisecond" : d = d.AddMilliseconds(n)
                Case Else : d = d.AddDays(n)
            End Select
            Return d.ToString(DateFormat, Inv)
        End Function
    End Class

    <SqliteFunction(Name:="tsql_datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class FnDateDiff
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(1)) OrElse Nul(args(2)) Then Return Nothing
            Dim a = ToDate(args(1)), b = ToDate(args(2))
            ' SQL Server counts the boundaries crossed
            Select Case Part(args(0))
                Case "year" : Return CLng(b.Year - a.Year)
                Case "month" : Return CLng((b.Year - a.Year) * 12 + b.Month - a.Month)
                Case "week" : Return CLng(Math.Floor((b.Date.AddDays(-b.DayOfWeek) - a.Date.AddDays(-a.DayOfWeek)).TotalDays / 7))
                Case "hour" : Return CLng(Math.Floor((b - a.Date).TotalHours) - Math.Floor((a - a.Date).TotalHours))
                ' Minutes and seconds count whole elapsed units, not boundaries crossed: from
                ' 10:00:59 to 10:01:00 this gives 0 and SQL Server gives 1.
                Case "minute" : Return CLng(Math.Floor((b - a).TotalMinutes))
                Case "second" : Return CLng(Math.Floor((b - a).TotalSeconds))
                Case "millisecond" : Return CLng((b - a).TotalMilliseconds)
                Case Else : Return CLng((b.Date - a.Date).TotalDays)
            End Select
        End Function
    End Class

    <SqliteFunction(Name:="tsql_datepart", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnDatePart
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(1)) Then Return Nothing
            Dim d = ToDate(args(1))
            Select Case Part(args(0))
                Case "year" : Return CLng(d.Year)
                Case "month" : Return CLng(d.Month)
                Case "dayofyear" : Return CLng(d.DayOfYear)
                Case "hour" : Return CLng(d.Hour)
                Case "minute" : Return CLng(d.Minute)
                Case "second" : Return CLng(d.Second)
                Case "millisecond" : Return CLng(d.Millisecond)
                ' Sunday is always 1 here; in SQL Server the weekday number follows SET DATEFIRST.
                Case "weekday" : Return CLng(d.DayOfWeek) + 1
                Case "week" : Return CLng(Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday))
                Case Else : Return CLng(d.Day)
            End Select
        End Function
    End Class

    ''' <summary>CONVERT(type, value, style) and CAST(value AS type).</summary>
    <SqliteFunction(Name:="tsql_convert", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class FnConvert
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim v = args(1)
            If Nul(v) Then Return Nothing
            Dim type = CStr(args(0)).Replace(" ", "")
            Dim p = type.IndexOf("("c)
            Dim baseType = If(p < 0, type, type.Substring(0, p))
            Dim size = If(p < 0, "", type.Substring(p + 1).TrimEnd(")"c))
            Select Case baseType
                Case "INT", "BIGINT", "SMALLINT", "TINYINT"
                    ' A string such as '1.5' is parsed and truncated to 1, where SQL Server raises
                    ' a conversion error.
                    Return CLng(Math.Truncate(Convert.ToDecimal(If(TypeOf v Is String, Decimal.Parse(CStr(v).Trim(), NumberStyles.Float, Inv), v), Inv)))
                Case "BIT" : Return If(Convert.ToDouble(v, Inv) <> 0, 1L, 0L)
                Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                    Dim scale = If(baseType.EndsWith("MONEY"), 4, If(size.Contains(","), CInt(size.Split(","c)(1)), 0))
                    Return CDbl(Math.Round(Convert.ToDecimal(v, Inv), scale, MidpointRounding.AwayFromZero))
                Case "FLOAT", "REAL" : Return Convert.ToDouble(v, Inv)
                Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return ToDate(v).ToString(DateFormat, Inv)
                Case "DATE" : Return ToDate(v).ToString("yyyy-MM-dd", Inv)
                Case "UNIQUEIDENTIFIER" : Return New Guid(CStr(v)).ToString()
                Case "VARBINARY", "BINARY", "IMAGE" : Return v
            End Select
            Dim s As String
            If Not Nul(args(2)) AndAlso Not TypeOf v Is Double AndAlso Not TypeOf v Is Long Then
                Dim d = ToDate(v)
                Select Case Convert.ToInt32(args(2))
                    Case 111 : s = d.ToString("yyyy/MM/dd", Inv)
                    Case 11 : s = d.ToString("yy/MM/dd", Inv)
                    Case 112 : s = d.ToString("yyyyMMdd", Inv)
                    Case 101 : s = d.ToString("MM/dd/yyyy", Inv)
                    Case 103 : s = d.ToString("dd/MM/yyyy", Inv)
                    Case 108, 8 : s = d.ToString("HH:mm:ss", Inv)
                    Case 23 : s = d.ToString("yyyy-MM-dd", Inv)
                    Case 120, 20 : s = d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
                    Case Else : s = d.ToString(DateFormat, Inv)
                End Select
            Else
                s = Convert.ToString(v, Inv)
            End If
            Dim n As Integer
            ' A character type without a length keeps the whole value; SQL Server's CAST and
            ' CONVERT cut it to 30 characters.
            If Integer.TryParse(size, n) AndAlso s.Length > n Then s = s.Substring(0, n)
            Return s
        End Function
    End Class

    <SqliteFunction(Name:="tsql_charindex", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class FnCharIndex
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(0)) OrElse Nul(args(1)) Then Return Nothing
            Dim start = If(args.Length > 2, Math.Max(Convert.ToInt32(args(2)) - 1, 0), 0)
            Dim s = Convert.ToString(args(1), Inv)
            If start > s.Length Then Return 0L
            Return CLng(s.IndexOf(Convert.ToString(args(0), Inv), start, StringComparison.OrdinalIgnoreCase) + 1)
        End Function
    End Class

    <SqliteFunction(Name:="tsql_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(0)) Then Return Nothing
            Dim s = Convert.ToString(args(0), Inv)
            ' A negative length gives an empty string here, where SQL Server's LEFT and RIGHT
            ' raise an error.
            Return s.Substring(0, Math.Min(s.Length, Math.Max(0, Convert.ToInt32(args(1)))))
        End Function
    End Class

    <SqliteFunction(Name:="tsql_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Nul(args(0)) Then Return Nothing
            Dim s = Convert.ToString(args(0), Inv)
            Dim n = Math.Min(s.Length, Math.Max(0, Convert.ToInt32(args(1))))
            Return s.Substring(s.Length - n)
        End Function
    End Class

End Module
