' SQL Server stand-in: the one place where T-SQL becomes SQLite. Splits a batch into statements
' (IF / ELSE and BEGIN ... END kept as a tree) and rewrites the T-SQL the programs send.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Public Class TSqlToken
    ''' <summary>W word, Q [quoted] name, S string, N number, V @variable, P punctuation.</summary>
    Public Kind As Char
    Public Text As String
    Public Sub New(ByVal kind As Char, ByVal text As String)
        Me.Kind = kind : Me.Text = text
    End Sub
    Public ReadOnly Property Upper As String
        Get
            Return If(Kind = "W"c, Text.ToUpperInvariant(), "")
        End Get
    End Property
    ''' <summary>A name without brackets, or a string's value.</summary>
    Public ReadOnly Property Name As String
        Get
            If Kind = "Q"c Then Return Text.Substring(1, Text.Length - 2)
            If Kind = "S"c Then Return Text.Substring(1, Text.Length - 2).Replace("''", "'")
            Return Text
        End Get
    End Property
End Class

Public Class TSqlStatement
    Public Tokens As List(Of TSqlToken)
    Public Condition As List(Of TSqlToken)
    Public Body As List(Of TSqlStatement)
    Public ElseBody As New List(Of TSqlStatement)
End Class

Public Module TSql

#Region " Tokens and statements "
    Public Function Tokenize(ByVal sql As String) As List(Of TSqlToken)
        Dim toks As New List(Of TSqlToken)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim j = i + 1
            If Char.IsWhiteSpace(c) Then
                i += 1 : Continue While
            ElseIf c = "-"c AndAlso j < sql.Length AndAlso sql(j) = "-"c Then
                j = sql.IndexOf(ControlChars.Lf, i) : If j < 0 Then j = sql.Length
                i = j : Continue While
            ElseIf c = "/"c AndAlso j < sql.Length AndAlso sql(j) = "*"c Then
                j = sql.IndexOf("*/", i + 2) : i = If(j < 0, sql.Length, j + 2) : Continue While
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso j < sql.Length AndAlso sql(j) = "'"c) Then
                Dim s = If(c = "'"c, i, i + 1)
                j = s + 1
                Do
                    While j < sql.Length AndAlso sql(j) <> "'"c : j += 1 : End While
                    If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 2 Else Exit Do
                Loop
                toks.Add(New TSqlToken("S"c, sql.Substring(s, Math.Min(j, sql.Length - 1) - s + 1)))
                j += 1
            ElseIf c = "["c OrElse c = """"c Then
                j = sql.IndexOf(If(c = "["c, "]"c, """"c), j) + 1 : If j = 0 Then j = sql.Length
                toks.Add(New TSqlToken("Q"c, "[" & sql.Substring(i + 1, j - i - 2) & "]"))
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "#"c OrElse sql(j) = "@"c OrElse sql(j) = "$"c OrElse
                        (Char.IsDigit(c) AndAlso sql(j) = "."c))
                    j += 1
                End While
                Dim t = sql.Substring(i, j - i)
                toks.Add(New TSqlToken(If(c = "@"c, "V"c, If(Char.IsDigit(c), "N"c, If(c = "#"c, "Q"c, "W"c))), If(c = "#"c, "[" & t & "]", t)))
            Else
                Dim two = If(j < sql.Length, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" Then j += 1
                toks.Add(New TSqlToken("P"c, sql.Substring(i, j - i)))
            End If
            i = j
        End While
        Return toks
    End Function

    Private ReadOnly Starters As New HashSet(Of String) From {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "DECLARE", "SET",
        "EXEC", "EXECUTE", "USE", "BACKUP", "RESTORE", "TRUNCATE", "IF", "ELSE", "BEGIN", "END", "PRINT", "COMMIT", "ROLLBACK", "GO", "WHILE"}

    ''' <summary>A batch as a list of statements; IF keeps its condition and branches.</summary>
    Public Function Parse(ByVal sql As String) As List(Of TSqlStatement)
        Dim toks = Tokenize(sql)
        Dim pos = 0
        Dim list As New List(Of TSqlStatement)
        While pos < toks.Count
            Dim s = ParseOne(toks, pos)
            If s IsNot Nothing Then list.Add(s)
        End While
        Return list
    End Function

    Private Function ParseOne(ByVal toks As List(Of TSqlToken), ByRef pos As Integer) As TSqlStatement
        Dim t = toks(pos)
        If t.Text = ";" OrElse t.Upper = "END" OrElse t.Upper = "GO" Then pos += 1 : Return Nothing
        Dim nxt = If(pos + 1 < toks.Count, toks(pos + 1).Upper, "")
        If t.Upper = "BEGIN" AndAlso nxt <> "TRAN" AndAlso nxt <> "TRANSACTION" Then
            pos += 1
            Dim block As New TSqlStatement With {.Body = New List(Of TSqlStatement)}
            While pos < toks.Count AndAlso toks(pos).Upper <> "END"
                Dim s = ParseOne(toks, pos)
                If s IsNot Nothing Then block.Body.Add(s)
            End While
            pos += 1
            Return block
        End If
        If t.Upper = "IF" Then
            pos += 1
            Dim st As New TSqlStatement With {.Condition = ReadUntilStarter(toks, pos, Nothing)}
            st.Body = New List(Of TSqlStatement) From {ParseOne(toks, pos)}
            While pos < toks.Count AndAlso toks(pos).Text = ";" : pos += 1 : End While
            If pos < toks.Count AndAlso toks(pos).Upper = "ELSE" Then
                pos += 1
                st.ElseBody.Add(ParseOne(toks, pos))
            End If
            Return st
        End If
        pos += 1
        Dim body = ReadUntilStarter(toks, pos, t)
        body.Insert(0, t)
        Return New TSqlStatement With {.Tokens = body}
    End Function

    ''' <summary>The tokens up to the start of the next statement (at the outer level).</summary>
    Private Function ReadUntilStarter(ByVal toks As List(Of TSqlToken), ByRef pos As Integer, ByVal first As TSqlToken) As List(Of TSqlToken)
        Dim res As New List(Of TSqlToken)
        Dim depth = 0, cases = 0, selects = 0, hasValues = False
        Dim firstWord = If(first Is Nothing, "IF", first.Upper)
        If firstWord = "SELECT" Then selects = 1
        While pos < toks.Count
            Dim t = toks(pos)
            Dim u = t.Upper
            Dim prev = If(res.Count > 0, res(res.Count - 1).Upper, If(first Is Nothing, "", first.Upper))
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            If depth = 0 Then
                If t.Text = ";" Then Exit While
                If u = "CASE" Then cases += 1
                If u = "VALUES" Then hasValues = True
                If cases > 0 AndAlso (u = "ELSE" OrElse u = "END") Then
                    If u = "END" Then cases -= 1
                ElseIf Starters.Contains(u) Then
                    Dim isPart = False
                    Select Case u
                        Case "SELECT"
                            isPart = prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT" OrElse prev = "AS" OrElse
                                (selects = 0 AndAlso (firstWord = "INSERT" AndAlso Not hasValues OrElse firstWord = "WITH"))
                            If isPart Then selects += 1
                        Case "DELETE", "UPDATE" : isPart = prev = "ON"
                        Case "SET" : isPart = firstWord = "UPDATE" OrElse prev = "DELETE" OrElse prev = "UPDATE"
                        Case "DROP" : isPart = firstWord = "ALTER"
                        Case "IF" : isPart = prev = "TABLE" OrElse prev = "INDEX" OrElse prev = "VIEW"
                    End Select
                    If Not isPart AndAlso first Is Nothing AndAlso (u = "SELECT" AndAlso (prev = "EXISTS" OrElse prev = "(")) Then isPart = True
                    If Not isPart Then Exit While
                End If
            End If
            res.Add(t)
            pos += 1
        End While
        Return res
    End Function

    ''' <summary>Splits at the given separator outside parentheses.</summary>
    Public Function SplitTop(ByVal toks As List(Of TSqlToken), ByVal sep As String) As List(Of List(Of TSqlToken))
        Dim parts As New List(Of List(Of TSqlToken)) From {New List(Of TSqlToken)}
        Dim depth = 0
        For Each t In toks
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            If depth = 0 AndAlso t.Text = sep Then parts.Add(New List(Of TSqlToken)) Else parts(parts.Count - 1).Add(t)
        Next
        If parts(parts.Count - 1).Count = 0 Then parts.RemoveAt(parts.Count - 1)
        Return parts
    End Function

    Private Function CloseOf(ByVal toks As List(Of TSqlToken), ByVal open As Integer) As Integer
        Dim depth = 0
        For i = open To toks.Count - 1
            If toks(i).Text = "(" Then depth += 1
            If toks(i).Text = ")" Then depth -= 1 : If depth = 0 Then Return i
        Next
        Return toks.Count - 1
    End Function

    Private Function Join(ByVal toks As List(Of TSqlToken)) As String
        Dim sb As New StringBuilder
        For i = 0 To toks.Count - 1
            If i > 0 AndAlso toks(i).Text <> "." AndAlso toks(i - 1).Text <> "." AndAlso
                Not (toks(i).Text = "(" AndAlso toks(i - 1).Kind = "W"c) Then sb.Append(" ")
            sb.Append(toks(i).Text)
        Next
        Return sb.ToString()
    End Function
#End Region

#Region " Translation "
    Public Function Condition(ByVal toks As List(Of TSqlToken), Optional ByVal isStringVar As Func(Of String, Boolean) = Nothing) As String
        Return "SELECT CASE WHEN " & Translate(toks, Nothing, isStringVar) & " THEN 1 ELSE 0 END"
    End Function

    ''' <summary>One T-SQL statement (or expression, after a prefix such as SELECT) as SQLite.</summary>
    Public Function Translate(ByVal toks As List(Of TSqlToken), ByVal prefix As String, Optional ByVal isStringVar As Func(Of String, Boolean) = Nothing) As String
        Dim t = Rewrite(toks)
        If prefix IsNot Nothing Then t.Insert(0, W(prefix))
        Top(t)
        If t.Count > 0 Then
            Select Case t(0).Upper
                Case "CREATE" : CreateTable(t)
                Case "SELECT" : SelectInto(t)
                Case "INSERT" : If t.Count > 1 AndAlso t(1).Upper <> "INTO" Then t.Insert(1, W("INTO"))
                Case "DELETE" : If t.Count > 1 AndAlso t(1).Upper <> "FROM" Then t.Insert(1, W("FROM"))
                Case "TRUNCATE" : t.RemoveRange(0, 2) : t.InsertRange(0, {W("DELETE"), W("FROM")})
            End Select
        End If
        Concat(t, isStringVar)
        Return Join(t)
    End Function

    Private Function W(ByVal s As String) As TSqlToken
        Return New TSqlToken("W"c, s)
    End Function
    Private Function P(ByVal s As String) As TSqlToken
        Return New TSqlToken("P"c, s)
    End Function
    Private Function S(ByVal v As String) As TSqlToken
        Return New TSqlToken("S"c, "'" & v.Replace("'", "''") & "'")
    End Function

    ''' <summary>
    ''' LEN becomes LENGTH, which counts trailing spaces that SQL Server's LEN ignores, so LEN('ab
    ''' ') is 2 there and 4 here; ISNULL becomes IFNULL, whose result keeps its own type instead of
    ''' taking the first argument's type as ISNULL does.
    ''' </summary>
    Private ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "IFNULL"}, {"LEN", "LENGTH"}, {"SUBSTRING", "SUBSTR"}, {"GETDATE", "tsql_getdate"}, {"NEWID", "tsql_newid"},
        {"SCOPE_IDENTITY", "last_insert_rowid"}, {"CHARINDEX", "tsql_charindex"}, {"RIGHT", "tsql_right"}, {"LEFT", "tsql_left"}}
    Private ReadOnly DateFns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"DATEADD", "DATEDIFF", "DATEPART"}

    ''' <summary>Names, functions and literals, token by token (function arguments recursively).</summary>
    Private Function Rewrite(ByVal toks As List(Of TSqlToken)) As List(Of TSqlToken)
        Dim o As New List(Of TSqlToken)
        Dim i = 0
        While i < toks.Count
            Dim t = toks(i)
            Dim nx = If(i + 1 < toks.Count, toks(i + 1), New TSqlToken("P"c, ""))
            Dim u = t.Upper
            If (t.Kind = "W"c OrElse t.Kind = "Q"c) AndAlso nx.Text = "." AndAlso i + 2 < toks.Count AndAlso
                    (t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) OrElse toks(i + 2).Text = "." OrElse
                     (i + 3 < toks.Count AndAlso toks(i + 2).Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso toks(i + 3).Text = ".")) Then
                ' dbo.T, db.dbo.T and db..T name T in the current database
                i += If(toks(i + 2).Text = ".", 3, If(t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase), 2, 4))
                Continue While
            End If
            If t.Text = "(" AndAlso nx.Upper = "NOLOCK" AndAlso i + 2 < toks.Count AndAlso toks(i + 2).Text = ")" Then
                ' the table hints T (nolock) and T WITH (NOLOCK) are dropped
                If o.Count > 0 AndAlso o(o.Count - 1).Upper = "WITH" Then o.RemoveAt(o.Count - 1)
                i += 3 : Continue While
            End If
            If t.Kind = "S"c AndAlso t.Text.StartsWith("N", StringComparison.OrdinalIgnoreCase) Then
                o.Add(New TSqlToken("S"c, t.Text.Substring(1))) : i += 1 : Continue While
            End If
            If t.Kind = "V"c AndAlso t.Text.StartsWith("@@") Then
                Select Case t.Text.ToUpperInvariant()
                    Case "@@IDENTITY" : o.AddRange({W("last_insert_rowid"), P("("), P(")")})
                    ' SQLite's changes() counts only the rows of the last INSERT, UPDATE or
                    ' DELETE, while SQL Server's @@ROWCOUNT is also set by SELECT and SET.
                    Case "@@ROWCOUNT" : o.AddRange({W("changes"), P("("), P(")")})
                    ' Every other @@ variable, such as @@ERROR or @@TRANCOUNT, reads as 0 here,
                    ' whatever SQL Server would report.
                    Case Else : o.Add(New TSqlToken("N"c, "0"))
                End Select
                i += 1 : Continue While
            End If
            If t.Kind = "W"c AndAlso nx.Text = "(" Then
                Dim close = CloseOf(toks, i + 1)
                Dim args = SplitTop(toks.GetRange(i + 2, close - i - 2), ",")
                Dim call_ As List(Of TSqlToken) = Nothing
                If DateFns.Contains(u) OrElse u = "YEAR" OrElse u = "MONTH" OrElse u = "DAY" Then
                    ' DATEADD(part, n, d) -> tsql_dateadd('part', n, d); YEAR(d) -> tsql_datepart('year', d)
                    If u.Length <= 5 Then args.Insert(0, New List(Of TSqlToken) From {W(u)})
                    args(0) = New List(Of TSqlToken) From {S(args(0)(0).Name.ToLowerInvariant())}
                    call_ = FnCall("tsql_" & If(u.Length <= 5, "datepart", u.ToLowerInvariant()), args)
                ElseIf u = "CONVERT" Then
                    args(0) = New List(Of TSqlToken) From {S(Join(args(0)).ToUpperInvariant())}
                    If args.Count = 2 Then args.Add(New List(Of TSqlToken) From {W("NULL")})
                    call_ = FnCall("tsql_convert", args)
                ElseIf u = "CAST" Then
                    Dim inner = toks.GetRange(i + 2, close - i - 2)
                    Dim asAt = inner.FindLastIndex(Function(x) x.Upper = "AS")
                    call_ = FnCall("tsql_convert", New List(Of List(Of TSqlToken)) From {
                        New List(Of TSqlToken) From {S(Join(inner.GetRange(asAt + 1, inner.Count - asAt - 1)).ToUpperInvariant())},
                        inner.GetRange(0, asAt), New List(Of TSqlToken) From {W("NULL")}})
                ElseIf u = "OBJECT_ID" Then
                    Dim n = args(0)(0).Name
                    n = n.Substring(n.LastIndexOf("."c) + 1).Trim("["c, "]"c)
                    call_ = Tokenize("(SELECT 1 FROM sqlite_master WHERE name = @n UNION ALL SELECT 1 FROM sqlite_temp_master WHERE name = @n)".Replace("@n", "'" & n.Replace("'", "''") & "'"))
                ElseIf Renamed.ContainsKey(u) Then
                    call_ = FnCall(Renamed(u), args)
                End If
                If call_ IsNot Nothing Then
                    o.AddRange(call_) : i = close + 1 : Continue While
                End If
            End If
            o.Add(t)
            i += 1
        End While
        Return o
    End Function

    Private Function FnCall(ByVal name As String, ByVal args As List(Of List(Of TSqlToken))) As List(Of TSqlToken)
        Dim o As New List(Of TSqlToken) From {W(name), P("(")}
        For k = 0 To args.Count - 1
            If k > 0 Then o.Add(P(","))
            o.AddRange(Rewrite(args(k)))
        Next
        o.Add(P(")"))
        Return o
    End Function

    ''' <summary>SELECT TOP n ... becomes SELECT ... LIMIT n at the end of that SELECT.</summary>
    Private Sub Top(ByVal t As List(Of TSqlToken))
        For i = t.Count - 2 To 0 Step -1
            If t(i).Upper = "SELECT" AndAlso t(i + 1).Upper = "TOP" Then
                Dim n As List(Of TSqlToken)
                Dim len = 3
                If t(i + 2).Text = "(" Then
                    Dim close = CloseOf(t, i + 2)
                    n = t.GetRange(i + 2, close - i - 1) : len = close - i + 1
                Else
                    n = New List(Of TSqlToken) From {t(i + 2)}
                End If
                Dim percent = i + len < t.Count AndAlso t(i + len).Upper = "PERCENT"
                ' TOP n PERCENT removes the TOP clause and adds no LIMIT, so every row is
                ' returned.
                If percent Then len += 1
                Dim depth = 0, j = i + len
                While j < t.Count
                    If t(j).Text = "(" Then depth += 1
                    If t(j).Text = ")" Then depth -= 1 : If depth < 0 Then Exit While
                    j += 1
                End While
                If Not percent Then t.InsertRange(j, {W("LIMIT")}.Concat(n))
                t.RemoveRange(i + 1, len - 1)
            End If
        Next
    End Sub

    ''' <summary>SELECT ... INTO t FROM ... becomes CREATE [TEMP] TABLE t AS SELECT ... FROM ...</summary>
    Private Sub SelectInto(ByVal t As List(Of TSqlToken))
        Dim depth = 0
        For i = 1 To t.Count - 2
            If t(i).Text = "(" Then depth += 1
            If t(i).Text = ")" Then depth -= 1
            If depth = 0 AndAlso t(i).Upper = "INTO" Then
                Dim name = t(i + 1)
                t.RemoveRange(i, 2)
                t.InsertRange(0, If(name.Text.StartsWith("[#"), {W("CREATE"), W("TEMP"), W("TABLE"), name, W("AS")}, {W("CREATE"), W("TABLE"), name, W("AS")}))
                Return
            End If
        Next
    End Sub

    ''' <summary>CREATE TABLE: #t is a temp table, IDENTITY a rowid key, SQL Server's storage options go.</summary>
    Private Sub CreateTable(ByVal t As List(Of TSqlToken))
        If t.Count < 3 OrElse t(1).Upper <> "TABLE" Then
            t.RemoveAll(Function(x) x.Upper = "CLUSTERED" OrElse x.Upper = "NONCLUSTERED")
            Return
        End If
        If t(2).Text.StartsWith("[#") Then t.Insert(1, W("TEMP"))
        Dim open = t.FindIndex(Function(x) x.Text = "(")
        Dim close = CloseOf(t, open)
        Dim defs = SplitTop(t.GetRange(open + 1, close - open - 1), ",")
        Dim identCol = defs.FirstOrDefault(Function(d) d.Any(Function(x) x.Upper = "IDENTITY"))
        Dim pkCols = defs.Where(Function(d) d.Any(Function(x) x.Upper = "PRIMARY")).ToList()
        Dim out As New List(Of TSqlToken), seed As Long = 1
        For Each d In defs
            Dim isTableConstraint = d(0).Upper = "CONSTRAINT" OrElse d(0).Upper = "PRIMARY" OrElse d(0).Upper = "FOREIGN" OrElse d(0).Upper = "UNIQUE" OrElse d(0).Upper = "CHECK"
            If identCol IsNot Nothing AndAlso isTableConstraint AndAlso pkCols.Count = 1 AndAlso pkCols(0) Is d AndAlso IsKeyOf(d, identCol(0).Name) Then Continue For
            Dim col As New List(Of TSqlToken)
            Dim k = 0
            While k < d.Count
                Dim x = d(k)
                Dim u = x.Upper
                If u = "IDENTITY" Then
                    ' Only the seed of IDENTITY(seed, increment) is read and the increment is
                    ' dropped, so IDENTITY(1, 10) numbers rows 1, 2, 3 here rather than 1, 11, 21.
                    If k + 1 < d.Count AndAlso d(k + 1).Text = "(" Then Long.TryParse(d(k + 2).Text, seed) : k = CloseOf(d, k + 1)
                    If Not isTableConstraint AndAlso (pkCols.Count = 0 OrElse pkCols.Contains(d) OrElse (pkCols.Count = 1 AndAlso IsKeyOf(pkCols(0), d(0).Name))) Then
                        col(1) = W("INTEGER")
                        col.RemoveRange(2, col.Count - 2)
                        col.AddRange({W("PRIMARY"), W("KEY"), W("AUTOINCREMENT")})
                    End If
                ElseIf u = "PRIMARY" AndAlso col.Any(Function(y) y.Upper = "AUTOINCREMENT") Then
                    k += 1
                ElseIf u = "CLUSTERED" OrElse u = "NONCLUSTERED" OrElse u = "ROWGUIDCOL" OrElse u = "ASC" AndAlso Not isTableConstraint Then
                ElseIf u = "COLLATE" Then
                    k += 1
                ElseIf x.Text = "(" AndAlso k + 1 < d.Count AndAlso d(k + 1).Upper = "MAX" Then
                    k += 2
                ElseIf u = "DEFAULT" AndAlso k + 1 < d.Count AndAlso d(k + 1).Text <> "(" AndAlso d(k + 1).Kind = "W"c Then
                    ' DEFAULT getdate() -> DEFAULT (getdate())
                    Dim e = If(k + 2 < d.Count AndAlso d(k + 2).Text = "(", CloseOf(d, k + 2), k + 1)
                    col.Add(x) : col.Add(P("(")) : col.AddRange(d.GetRange(k + 1, e - k)) : col.Add(P(")"))
                    k = e
                ElseIf u = "WITH" AndAlso k + 1 < d.Count AndAlso d(k + 1).Text = "(" Then
                    k = CloseOf(d, k + 1)
                ElseIf u = "ON" AndAlso k + 1 < d.Count AndAlso d(k + 1).Name.ToUpperInvariant() = "PRIMARY" Then
                    k += 1
                ElseIf col.Count = 1 AndAlso x.Kind = "Q"c Then
                    col.Add(W(x.Name))
                Else
                    col.Add(x)
                End If
                k += 1
            End While
            If Not isTableConstraint AndAlso col.Count > 1 AndAlso {"NVARCHAR", "VARCHAR", "NCHAR", "CHAR", "NTEXT", "TEXT", "UNIQUEIDENTIFIER"}.Contains(col(1).Upper) Then
                col.InsertRange(2 + If(col.Count > 2 AndAlso col(2).Text = "(", CloseOf(col, 2) - 1, 0), {W("COLLATE"), W("NOCASE")})
            End If
            If out.Count > 0 Then out.Add(P(","))
            out.AddRange(col)
        Next
        t.RemoveRange(open + 1, t.Count - open - 1)
        t.AddRange(out)
        t.Add(P(")"))
        ' IDENTITY(seed, ...): the first row's id is seed
        If seed > 1 Then t.AddRange({P(";"), W("INSERT"), W("INTO"), W("sqlite_sequence"), W("VALUES"), P("("), S(t(2).Name), P(","), W((seed - 1).ToString()), P(")")})
    End Sub

    ''' <summary>Whether a PRIMARY KEY (...) table constraint keys on this one column alone.</summary>
    Private Function IsKeyOf(ByVal d As List(Of TSqlToken), ByVal column As String) As Boolean
        Dim cols = d.SkipWhile(Function(x) x.Text <> "(").Where(Function(x) (x.Kind = "W"c OrElse x.Kind = "Q"c) AndAlso x.Upper <> "ASC" AndAlso x.Upper <> "DESC").ToList()
        Return cols.Count = 1 AndAlso cols(0).Name.Equals(column, StringComparison.OrdinalIgnoreCase)
    End Function

    Private ReadOnly StringFns As New HashSet(Of String) From {"TSQL_LEFT", "TSQL_RIGHT", "SUBSTR", "UPPER", "LOWER", "REPLACE", "LTRIM", "RTRIM", "TRIM", "TSQL_NEWID"}

    ''' <summary>a + b is string concatenation when a string stands beside the + in its chain.</summary>
    Private Sub Concat(ByVal t As List(Of TSqlToken), ByVal isStringVar As Func(Of String, Boolean))
        ' A column is never taken as a string, so a + b over two text columns stays numeric
        ' addition in SQLite, where SQL Server concatenates; only string literals, variables that
        ' isStringVar accepts, CONVERT to a CHAR type and the listed string functions make a chain
        ' string.
        Dim isStr = Function(k As Integer) k >= 0 AndAlso k < t.Count AndAlso (t(k).Kind = "S"c OrElse
            (t(k).Kind = "V"c AndAlso isStringVar IsNot Nothing AndAlso isStringVar(t(k).Text)) OrElse
            (t(k).Upper = "TSQL_CONVERT" AndAlso t(k + 2).Text.Contains("CHAR")) OrElse StringFns.Contains(t(k).Upper))
        For i = 0 To t.Count - 1
            If t(i).Text <> "+" Then Continue For
            ' the operands: the atom to the left and to the right of each + of the chain
            Dim chain As New List(Of Integer) From {i}
            Dim stringy = False
            Dim a = AtomStart(t, i - 1)
            stringy = isStr(a)
            Dim k = i
            Do
                Dim e = AtomEnd(t, k + 1)
                stringy = stringy OrElse isStr(k + 1)
                If e + 1 < t.Count AndAlso t(e + 1).Text = "+" Then k = e + 1 : chain.Add(k) Else Exit Do
            Loop
            If stringy Then
                For Each c In chain : t(c) = P("||") : Next
            End If
        Next
    End Sub

    Private Function AtomEnd(ByVal t As List(Of TSqlToken), ByVal k As Integer) As Integer
        If k >= t.Count Then Return t.Count - 1
        If t(k).Text = "(" Then Return CloseOf(t, k)
        If k + 1 < t.Count AndAlso t(k + 1).Text = "(" AndAlso t(k).Kind = "W"c Then Return CloseOf(t, k + 1)
        If k + 2 < t.Count AndAlso t(k + 1).Text = "." Then Return AtomEnd(t, k + 2)
        Return k
    End Function

    Private Function AtomStart(ByVal t As List(Of TSqlToken), ByVal k As Integer) As Integer
        If k < 0 Then Return 0
        If t(k).Text = ")" Then
            Dim depth = 0
            For j = k To 0 Step -1
                If t(j).Text = ")" Then depth += 1
                If t(j).Text = "(" Then depth -= 1 : If depth = 0 Then Return If(j > 0 AndAlso t(j - 1).Kind = "W"c, j - 1, j)
            Next
        End If
        If k >= 2 AndAlso t(k - 1).Text = "." Then Return AtomStart(t, k - 2)
        Return k
    End Function
#End Region

#Region " Errors "
    ''' <summary>SQLite's error as the SQL Server error the programs test for.</summary>
    Public Function MapError(ByVal ex As SqliteException) As SqlError
        Dim lines = ex.Message.Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Dim m = lines(lines.Length - 1).Trim()
        Dim after = Function(p As String) m.Substring(m.IndexOf(p) + p.Length).Trim()
        If m.Contains("UNIQUE constraint failed") Then
            Return New SqlError(2627, "Violation of UNIQUE KEY constraint. Cannot insert duplicate key in object '" & after(":").Split("."c)(0) & "'. (" & after(":") & ")", 14)
        ElseIf m.Contains("FOREIGN KEY constraint failed") Then
            ' The message names no constraint, table or column, unlike SQL Server's error 547 for
            ' the same case.
            Return New SqlError(547, "The statement conflicted with the FOREIGN KEY / REFERENCE constraint.")
        ElseIf m.Contains("CHECK constraint failed") Then
            Return New SqlError(547, "The statement conflicted with the CHECK constraint " & after(":") & ".")
        ElseIf m.Contains("NOT NULL constraint failed") Then
            Dim parts = after(":").Split("."c)
            Return New SqlError(515, "Cannot insert the value NULL into column '" & parts(parts.Length - 1) & "', table '" & parts(0) & "'; column does not allow nulls.")
        ElseIf m.Contains("no such table") Then
            Return New SqlError(208, "Invalid object name '" & after(":") & "'.")
        ElseIf m.Contains("no such column") Then
            Return New SqlError(207, "Invalid column name '" & after(":") & "'.")
        ElseIf m.Contains("already exists") Then
            Return New SqlError(2714, "There is already an object named '" & m.Split(" "c)(1) & "' in the database.")
        ElseIf m.Contains("database is locked") OrElse m.Contains("database table is locked") Then
            Return New SqlError(1222, "Lock request time out period exceeded.")
        ElseIf m.Contains("syntax error") Then
            ' Every SQLite syntax error becomes 102, whichever syntax error number SQL Server
            ' would raise for the same text.
            Return New SqlError(102, "Incorrect syntax: " & m, 15)
        End If
        ' Any SQLite error not matched above comes back as number 50000 with SQLite's own message,
        ' not the number SQL Server would raise.
        Return New SqlError(50000, m)
    End Function
#End Region

End Module
