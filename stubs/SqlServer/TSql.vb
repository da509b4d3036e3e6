' Stand-in for SQL Server (not the real server): a thin translation of T-SQL into SQLite's dialect.
Imports System.Text.RegularExpressions

Friend Enum TK
    Word
    QIdent
    Str
    Num
    Param
    Op
    Raw
End Enum

Friend Class Tok
    Public Kind As TK, Text As String
    Public Sub New(kind As TK, text As String)
        Me.Kind = kind : Me.Text = text
    End Sub
    Public Function IsWord(ParamArray words As String()) As Boolean
        Return Kind = TK.Word AndAlso words.Any(Function(w) w.Equals(Text, StringComparison.OrdinalIgnoreCase))
    End Function
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.QIdent
        End Get
    End Property
    Public Function Render() As String
        Select Case Kind
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case TK.QIdent : Return """" & Text.Replace("""", """""") & """"
            Case Else : Return Text
        End Select
    End Function
End Class

''' <summary>What the executor needs from a translated statement.</summary>
Friend Class Translated
    Public Sql As String, Kind As String, Target As String
    Public Toks As List(Of Tok)
End Class

''' <summary>Per-batch facts the translation needs.</summary>
Friend Class TranslateContext
    Public TextColumns As HashSet(Of String)
    Public StringParams As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
End Class

Friend Module TSql
    Public Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
    Private ReadOnly Boundary As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "AS", "THEN", "ELSE", "WHEN", "END", "CASE", "SET", "VALUES",
        "ORDER", "BY", "GROUP", "HAVING", "UNION", "ALL", "IS", "IN", "LIKE", "BETWEEN", "JOIN", "INNER", "LEFT", "RIGHT",
        "OUTER", "CROSS", "RETURNING", "LIMIT", "DISTINCT", "INTO", "ASC", "DESC", "COLLATE", "ESCAPE", "EXISTS", "OUTPUT"}
    Private ReadOnly NumFns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "COUNT", "COUNT_BIG", "SUM", "AVG", "LENGTH", "LEN", "ABS", "ROUND", "CHARINDEX", "INSTR", "DATEDIFF", "YEAR", "MONTH", "DAY", "UNICODE", "ASCII"}

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            Dim nx = If(i + 1 < n, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                r.Add(New Tok(TK.Str, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                r.Add(New Tok(TK.QIdent, sb.ToString()))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                Dim j = i + 2
                While j < n AndAlso Uri.IsHexDigit(sql(j)) : j += 1 : End While
                Dim hex = sql.Substring(i + 2, j - i - 2)
                r.Add(New Tok(TK.Raw, "X'" & If(hex.Length Mod 2 = 1, "0", "") & hex & "'"))
                i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim m = Regex.Match(sql.Substring(i), "^(\d*\.?\d*([eE][-+]?\d+)?)")
                r.Add(New Tok(TK.Num, m.Value)) : i += m.Length
            ElseIf c = "@"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_$#@".Contains(sql(j))) : j += 1 : End While
                r.Add(New Tok(TK.Param, sql.Substring(i, j - i))) : i = j
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_$#@".Contains(sql(j))) : j += 1 : End While
                r.Add(New Tok(TK.Word, sql.Substring(i, j - i))) : i = j
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If {"<>", "!=", "<=", ">=", "||", "!<", "!>"}.Contains(two) Then
                    r.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Public Function Render(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder, prev As Tok = Nothing
        For Each t In toks
            If prev IsNot Nothing AndAlso Not t.IsOp(".") AndAlso Not prev.IsOp(".") AndAlso Not (t.IsOp("(") AndAlso prev.Kind = TK.Word) Then sb.Append(" "c)
            sb.Append(t.Render()) : prev = t
        Next
        Return sb.ToString()
    End Function

    Public Function MatchParen(toks As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For i = open To toks.Count - 1
            If toks(i).IsOp("(") Then d += 1
            If toks(i).IsOp(")") Then d -= 1 : If d = 0 Then Return i
        Next
        Return toks.Count - 1
    End Function

    ''' <summary>Splits a batch into statements (T-SQL needs no semicolons between them).</summary>
    Public Function Split(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        For Each t In toks
            If depth = 0 AndAlso t.IsOp(";") Then
                If cur.Count > 0 Then res.Add(cur)
                cur = New List(Of Tok) : Continue For
            End If
            If depth = 0 AndAlso cur.Count > 0 AndAlso StartsStatement(cur, t) Then res.Add(cur) : cur = New List(Of Tok)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            cur.Add(t)
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    Private Function StartsStatement(cur As List(Of Tok), t As Tok) As Boolean
        If t.Kind <> TK.Word Then Return False
        Dim first = cur(0).Text.ToUpperInvariant(), prev = cur(cur.Count - 1)
        Select Case t.Text.ToUpperInvariant()
            Case "INSERT", "CREATE", "PRINT", "DECLARE", "EXEC", "EXECUTE", "ALTER", "DROP", "GO"
                Return True
            Case "DELETE", "UPDATE" : Return Not prev.IsWord("ON")
            Case "SET" : Return first <> "UPDATE" AndAlso first <> "ALTER" AndAlso Not prev.IsWord("DELETE", "UPDATE")
            Case "SELECT"
                If prev.IsOp("(") OrElse prev.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse first = "CREATE" OrElse first = "WITH" Then Return False
                Return Not (first = "INSERT" AndAlso Not cur.Any(Function(x) x.IsWord("SELECT", "VALUES")))
        End Select
        Return False
    End Function

    ''' <summary>Translates one T-SQL statement for SQLite.</summary>
    Public Function Translate(src As List(Of Tok), ctx As TranslateContext) As Translated
        Dim t As New List(Of Tok)(src)
        Dim res As New Translated With {.Kind = t(0).Text.ToUpperInvariant()}
        ' dbo. prefixes (and db.dbo.) go; SQLite has one schema.
        Dim i = 0
        While i < t.Count - 1
            If t(i).IsName AndAlso t(i).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso t(i + 1).IsOp(".") Then
                t.RemoveRange(i, 2)
                If i >= 2 AndAlso t(i - 1).IsOp(".") AndAlso t(i - 2).IsName Then t.RemoveRange(i - 2, 2) : i -= 2
                Continue While
            End If
            i += 1
        End While
        i = 0
        While i < t.Count
            Dim k = t(i), nx = If(i + 1 < t.Count, t(i + 1), Nothing), pv = If(i > 0, t(i - 1), Nothing)
            Dim isCall = nx IsNot Nothing AndAlso nx.IsOp("(") AndAlso i + 2 < t.Count AndAlso t(i + 2).IsOp(")")
            If k.IsWord("INFORMATION_SCHEMA") AndAlso nx IsNot Nothing AndAlso nx.IsOp(".") AndAlso i + 2 < t.Count AndAlso t(i + 2).IsWord("TABLES") Then
                t.RemoveRange(i + 1, 2)
                ' TABLE_CATALOG is always 'master', whatever database is open, and only tables are
                ' listed. SQL Server reports the current database and also lists views with
                ' TABLE_TYPE 'VIEW'.
                t(i) = New Tok(TK.Raw, "(SELECT 'master' COLLATE NOCASE AS TABLE_CATALOG, 'dbo' COLLATE NOCASE AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, " &
                               "'BASE TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')")
            ElseIf k.IsWord("GETDATE") AndAlso isCall Then
                t.RemoveRange(i + 1, 2) : t(i) = New Tok(TK.Raw, NowSql)
            ElseIf k.IsWord("ISNULL") AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then
                ' SQLite's IFNULL returns the chosen argument unchanged, while SQL Server's ISNULL
                ' converts the result to the type of its first argument, which truncates a longer
                ' replacement string.
                t(i) = New Tok(TK.Word, "IFNULL")
            ElseIf k.Kind = TK.Str AndAlso pv IsNot Nothing AndAlso (pv.IsOp("=") OrElse pv.IsOp("<>") OrElse pv.IsOp("!=")) AndAlso
                   (k.Text.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse k.Text.Equals("false", StringComparison.OrdinalIgnoreCase)) Then
                ' 'true' and 'false' become 1 and 0 after any =, <> or != whatever the other
                ' operand is. SQL Server converts them this way only when the other side is a bit,
                ' and against a text column it compares the strings.
                t(i) = New Tok(TK.Num, If(k.Text.Equals("true", StringComparison.OrdinalIgnoreCase), "1", "0"))
            ElseIf k.IsWord("MAX") AndAlso pv IsNot Nothing AndAlso pv.IsOp("(") AndAlso nx IsNot Nothing AndAlso nx.IsOp(")") AndAlso i >= 2 AndAlso t(i - 2).Kind = TK.Word AndAlso
                   Regex.IsMatch(t(i - 2).Text, "char|binary", RegexOptions.IgnoreCase) Then
                t(i) = New Tok(TK.Num, "2147483647")
            End If
            i += 1
        End While
        TopToLimit(t)
        OutputToReturning(t, res)
        FixConcat(t, 0, t.Count, ctx)
        If res.Kind = "CREATE" Then CreateStatement(t)
        If res.Kind = "INSERT" OrElse res.Kind = "UPDATE" OrElse res.Kind = "DELETE" Then
            Dim j = 1
            While j < t.Count AndAlso t(j).IsWord("INTO", "FROM", "TOP") : j += 1 : End While
            If j < t.Count Then res.Target = t(j).Text
        End If
        res.Toks = t
        res.Sql = Render(t)
        Return res
    End Function

    ''' <summary>SELECT [DISTINCT] TOP n ... becomes SELECT [DISTINCT] ... LIMIT n.</summary>
    Private Sub TopToLimit(t As List(Of Tok))
        For s = 0 To t.Count - 3
            If Not t(s).IsWord("SELECT") Then Continue For
            Dim p = s + 1
            If t(p).IsWord("DISTINCT", "ALL") Then p += 1
            If p >= t.Count OrElse Not t(p).IsWord("TOP") Then Continue For
            Dim limit As List(Of Tok), e As Integer
            If t(p + 1).IsOp("(") Then
                e = MatchParen(t, p + 1) : limit = t.GetRange(p + 1, e - p)
            Else
                e = p + 1 : limit = New List(Of Tok) From {t(p + 1)}
            End If
            t.RemoveRange(p, e - p + 1)
            Dim d = 0, k = s
            While k < t.Count
                If t(k).IsOp("(") Then d += 1
                If t(k).IsOp(")") Then d -= 1 : If d < 0 Then Exit While
                If d = 0 AndAlso k > s AndAlso t(k).IsWord("UNION", "EXCEPT", "INTERSECT") Then Exit While
                k += 1
            End While
            t.Insert(k, New Tok(TK.Word, "LIMIT"))
            t.InsertRange(k + 1, limit)
        Next
    End Sub

    ''' <summary>OUTPUT INSERTED.x (between the target and VALUES/WHERE) becomes RETURNING x at the end.</summary>
    Private Sub OutputToReturning(t As List(Of Tok), res As Translated)
        If res.Kind <> "INSERT" AndAlso res.Kind <> "UPDATE" AndAlso res.Kind <> "DELETE" Then Return
        Dim o = t.FindIndex(Function(x) x.IsWord("OUTPUT"))
        If o < 0 Then Return
        Dim e = o + 1, d = 0
        While e < t.Count
            If t(e).IsOp("(") Then d += 1
            If t(e).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(e).IsWord("VALUES", "SELECT", "WHERE", "FROM", "DEFAULT") Then Exit While
            e += 1
        End While
        Dim cols = t.GetRange(o + 1, e - o - 1)
        ' INSERTED. and DELETED. are dropped alike, and RETURNING yields each row as it is after
        ' the change. So DELETED.x in an UPDATE gives the new value here rather than the old value
        ' SQL Server returns.
        For j = cols.Count - 2 To 0 Step -1
            If cols(j).IsWord("INSERTED", "DELETED") AndAlso cols(j + 1).IsOp(".") Then cols.RemoveRange(j, 2)
        Next
        t.RemoveRange(o, e - o)
        t.Add(New Tok(TK.Word, "RETURNING"))
        t.AddRange(cols)
    End Sub

    Private Function IsTextName(t As List(Of Tok), i As Integer, ctx As TranslateContext) As Boolean
        Dim k = t(i)
        If k.Kind = TK.Str Then Return True
        If k.Kind = TK.Param Then Return ctx.StringParams.Contains(k.Text)
        If Not k.IsName OrElse ctx.TextColumns Is Nothing Then Return False
        If i + 1 < t.Count AndAlso (t(i + 1).IsOp(".") OrElse t(i + 1).IsOp("(")) Then Return False
        ' A name counts as text when any table has a text column of that name, whichever table the
        ' name actually belongs to. SQL Server types each operand by its own column.
        Return ctx.TextColumns.Contains(k.Text)
    End Function

    ''' <summary>+ between strings becomes ||: a chain of + is text when one of its operands is.</summary>
    Private Sub FixConcat(t As List(Of Tok), a As Integer, b As Integer, ctx As TranslateContext)
        Dim pluses As New List(Of Integer), stringy = False, opLen = 0
        Dim flush = Sub()
                        If stringy Then pluses.ForEach(Sub(p) t(p) = New Tok(TK.Op, "||"))
                        pluses.Clear() : stringy = False : opLen = 0
                    End Sub
        Dim i = a
        While i < b
            Dim k = t(i)
            If k.IsOp("(") Then
                Dim j = Math.Min(MatchParen(t, i), b - 1)
                FixConcat(t, i + 1, j, ctx)
                Dim fn = If(i > a, t(i - 1), Nothing)
                If fn Is Nothing OrElse Not (fn.Kind = TK.Word AndAlso NumFns.Contains(fn.Text)) Then
                    For q = i + 1 To j - 1
                        If IsTextName(t, q, ctx) OrElse (fn IsNot Nothing AndAlso fn.IsWord("CAST", "CONVERT") AndAlso t(q).Kind = TK.Word AndAlso Regex.IsMatch(t(q).Text, "char|text", RegexOptions.IgnoreCase)) Then stringy = True : Exit For
                    Next
                End If
                opLen += 1 : i = j + 1 : Continue While
            End If
            If k.IsOp("+") AndAlso opLen > 0 Then
                pluses.Add(i) : opLen = 0
            ElseIf (k.Kind = TK.Word AndAlso Boundary.Contains(k.Text)) OrElse (k.Kind = TK.Op AndAlso {",", ";", "=", "<>", "!=", "<", ">", "<=", ">=", ")"}.Contains(k.Text)) Then
                flush()
            Else
                opLen += 1
                If IsTextName(t, i, ctx) Then stringy = True
            End If
            i += 1
        End While
        flush()
    End Sub

    ''' <summary>Segments of a parenthesised list split at top-level commas.</summary>
    Private Function Segments(t As List(Of Tok), open As Integer, close As Integer) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For i = open + 1 To close - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsOp(",") Then res.Add(cur) : cur = New List(Of Tok) : Continue For
            cur.Add(t(i))
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    ''' <summary>A column definition: identity becomes SQLite's rowid alias, text columns compare case-insensitively.</summary>
    Private Function ColumnDef(seg As List(Of Tok)) As List(Of Tok)
        Dim idn = seg.FindIndex(Function(x) x.IsWord("IDENTITY"))
        If idn > 0 Then
            ' The IDENTITY seed and increment are discarded, so AUTOINCREMENT numbers from 1 in
            ' steps of 1, whereas SQL Server honours IDENTITY(seed, increment).
            If idn + 1 < seg.Count AndAlso seg(idn + 1).IsOp("(") Then seg.RemoveRange(idn, MatchParen(seg, idn + 1) - idn + 1) Else seg.RemoveAt(idn)
            Dim pk = seg.FindIndex(Function(x) x.IsWord("PRIMARY"))
            If pk > 0 Then
                Dim from = If(pk >= 2 AndAlso seg(pk - 2).IsWord("CONSTRAINT"), pk - 2, pk)
                Dim upto = pk + 2
                While upto < seg.Count AndAlso seg(upto).IsWord("ASC", "DESC") : upto += 1 : End While
                seg.RemoveRange(from, upto - from)
            End If
            Dim typeEnd = If(seg.Count > 2 AndAlso seg(2).IsOp("("), MatchParen(seg, 2), 1)
            seg.RemoveRange(1, typeEnd)
            seg.InsertRange(1, Tokenize("INTEGER PRIMARY KEY AUTOINCREMENT"))
            Return seg
        End If
        If seg.Count > 1 AndAlso seg(1).Kind = TK.Word AndAlso TdsType.IsTextType(seg(1).Text) Then seg.AddRange(Tokenize("COLLATE NOCASE"))
        Return seg
    End Function

    ''' <summary>CREATE TABLE: the column definitions are rewritten one by one.</summary>
    Private Sub CreateStatement(t As List(Of Tok))
        If t.FindIndex(Function(x) x.IsWord("TABLE")) <> 1 Then Return
        Dim open = t.FindIndex(Function(x) x.IsOp("(")), close = MatchParen(t, open)
        Dim body As New List(Of Tok)
        For Each s In Segments(t, open, close)
            If body.Count > 0 Then body.Add(New Tok(TK.Op, ","))
            body.AddRange(ColumnDef(s))
        Next
        t.RemoveRange(open + 1, t.Count - open - 1)
        t.AddRange(body) : t.Add(New Tok(TK.Op, ")"))
    End Sub

    ''' <summary>
    ''' SQL Server resolves ORDER BY names against the select list first (e.g. ORDER BY Id with gzl.* in a join);
    ''' SQLite calls them ambiguous. The names are replaced by the select-list position.
    ''' </summary>
    Public Function OrderByToOrdinals(t As List(Of Tok), columnNames As List(Of String)) As String
        Dim ob = -1, d = 0
        For i = 0 To t.Count - 2
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsWord("ORDER") AndAlso t(i + 1).IsWord("BY") Then ob = i
        Next
        If ob < 0 Then Return Nothing
        Dim r As New List(Of Tok)(t)
        For i = ob + 2 To r.Count - 1
            If r(i).IsWord("LIMIT", "RETURNING") Then Exit For
            Dim k = r(i)
            If k.IsName AndAlso Not k.IsWord("ASC", "DESC", "COLLATE", "NOCASE") AndAlso (r(i - 1).IsOp(",") OrElse i = ob + 2) AndAlso (i + 1 = r.Count OrElse Not r(i + 1).IsOp(".")) Then
                Dim hits = columnNames.Select(Function(n, ix) New With {n, ix}).Where(Function(x) x.n.Equals(k.Text, StringComparison.OrdinalIgnoreCase)).ToList()
                If hits.Count = 1 Then r(i) = New Tok(TK.Num, (hits(0).ix + 1).ToString())
            End If
        Next
        Return Render(r)
    End Function

    ''' <summary>The statement without its final ORDER BY (to learn the select list's names).</summary>
    Public Function WithoutOrderBy(t As List(Of Tok)) As String
        Dim d = 0, ob = -1
        For i = 0 To t.Count - 2
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsWord("ORDER") AndAlso t(i + 1).IsWord("BY") Then ob = i
        Next
        Return If(ob < 0, Nothing, Render(t.Take(ob)))
    End Function
End Module
