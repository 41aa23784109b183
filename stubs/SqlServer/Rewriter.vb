' SQL Server stand-in: T-SQL to SQLite. A tokenizer and an expression rewriter for the forms the
' program's SQL uses: TOP n, ISNULL, GETDATE(), table hints (NOLOCK), [names], + on strings,
' CAST/CONVERT, DATEADD/DATEDIFF/YEAR/MONTH/DAY, LEN, STR, LEFT/RIGHT, CHARINDEX, SUBSTRING,
' db.dbo.table names, sysobjects / syscolumns / INFORMATION_SCHEMA.COLUMNS, date literals
' compared with date columns. Statement-level forms are handled in Engine.
Public Enum TK
    Ident
    QIdent
    Str
    Num
    Var
    Op
    LP
    RP
    Comma
    Dot
    Semi
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Sub New(k As TK, t As String)
        Kind = k : Text = t
    End Sub
    Public Function IsKw(ParamArray w As String()) As Boolean
        If Kind <> TK.Ident Then Return False
        Dim u = Text.ToUpperInvariant()
        For Each x In w
            If x = u Then Return True
        Next
        Return False
    End Function
    Public Overrides Function ToString() As String
        Select Case Kind
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case TK.QIdent : Return """" & Text.Replace("""", """""") & """"
            Case Else : Return Text
        End Select
    End Function
End Class

Public Class Rewriter
    Public Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "IN", "IS", "LIKE", "BETWEEN", "AS", "ON", "JOIN", "INNER", "LEFT", "RIGHT",
        "OUTER", "CROSS", "FULL", "GROUP", "BY", "ORDER", "HAVING", "UNION", "ALL", "DISTINCT", "TOP", "INTO", "VALUES", "SET",
        "UPDATE", "DELETE", "INSERT", "WHEN", "THEN", "ELSE", "END", "ASC", "DESC", "EXISTS", "WITH", "CREATE", "TABLE", "VIEW",
        "DROP", "ALTER", "ADD", "IF", "EXEC", "EXECUTE", "PRIMARY", "KEY", "DEFAULT", "IDENTITY", "ESCAPE", "EXCEPT", "INTERSECT",
        "PERCENT", "USE", "BEGIN", "COMMIT", "ROLLBACK", "TRAN", "TRANSACTION", "RETURN", "PRINT", "DECLARE", "TRUNCATE", "COLLATE",
        "OVER", "PARTITION", "APPLY", "OUTPUT", "RULE", "DATABASE", "ANY", "SOME"}
    Private Shared ReadOnly Hints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "NOWAIT", "READUNCOMMITTED", "PAGLOCK", "XLOCK", "READCOMMITTED", "SERIALIZABLE"}
    Private Shared ReadOnly CmpOps As New HashSet(Of String) From {"=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"}

    Public ReadOnly Eng As Engine
    Public DateCols As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    ' column -> scale of the statement's tables' columns (Engine.TypeScale: n for numeric(p,n), -1 integers, -2 other)
    Public ColScale As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(e As Engine)
        Eng = e
    End Sub

    ' ---------------- tokenizer ----------------
    Public Shared Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
                Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim j = sql.IndexOf("*/", i + 2)
                i = If(j < 0, n, j + 2)
                Continue While
            End If
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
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
                ' A string with no closing quote runs to the end of the text and still becomes a
                ' token here, where SQL Server rejects the batch for an unclosed quotation mark.
                i += 1
                r.Add(New Tok(TK.Str, sb.ToString()))
                Continue While
            End If
            If c = "["c Then
                ' The name ends at the first ], so a doubled ]] inside brackets is not read as one
                ' ], as SQL Server reads it, and an unclosed bracket takes the rest of the text
                ' instead of raising an error.
                Dim j = sql.IndexOf("]"c, i + 1)
                If j < 0 Then j = n
                r.Add(New Tok(TK.QIdent, sql.Substring(i + 1, j - i - 1)))
                i = j + 1
                Continue While
            End If
            If c = """"c Then
                ' A doubled "" inside a quoted name is not read as one quote here, as SQL Server
                ' reads it with QUOTED_IDENTIFIER ON; with that setting OFF SQL Server takes "..."
                ' as a string, which this stub never does.
                Dim j = sql.IndexOf(""""c, i + 1)
                If j < 0 Then j = n
                r.Add(New Tok(TK.QIdent, sql.Substring(i + 1, j - i - 1)))
                i = j + 1
                Continue While
            End If
            ' Only decimal digits, dots and an exponent are read, so a binary literal such as 0x1F
            ' splits into the number 0 and the name x1F, where SQL Server reads one varbinary
            ' constant.
            If Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim j = i
                While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) Then
                    j += 2
                    While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                End If
                r.Add(New Tok(TK.Num, sql.Substring(i, j - i)))
                i = j
                Continue While
            End If
            If Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "#"c OrElse sql(j) = "@"c OrElse sql(j) = "$"c) : j += 1 : End While
                Dim w = sql.Substring(i, j - i)
                r.Add(New Tok(If(c = "@"c, TK.Var, TK.Ident), w))
                i = j
                Continue While
            End If
            Select Case c
                Case "("c : r.Add(New Tok(TK.LP, "(")) : i += 1
                Case ")"c : r.Add(New Tok(TK.RP, ")")) : i += 1
                Case ","c : r.Add(New Tok(TK.Comma, ",")) : i += 1
                Case "."c : r.Add(New Tok(TK.Dot, ".")) : i += 1
                Case ";"c : r.Add(New Tok(TK.Semi, ";")) : i += 1
                Case Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                        r.Add(New Tok(TK.Op, two)) : i += 2
                    Else
                        r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                    End If
            End Select
        End While
        Return r
    End Function

    ' ---------------- structure helpers ----------------
    Public Shared Function MatchParen(t As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To t.Count - 1
            If t(j).Kind = TK.LP Then d += 1
            If t(j).Kind = TK.RP Then
                d -= 1
                If d = 0 Then Return j
            End If
        Next
        ' An unmatched ( gives the last token's index here instead of the syntax error SQL Server
        ' raises for unbalanced parentheses.
        Return t.Count - 1
    End Function

    Public Shared Function CaseEnd(t As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        Dim j = i
        While j < t.Count
            If t(j).Kind = TK.LP Then
                j = MatchParen(t, j) + 1 : Continue While
            End If
            If t(j).IsKw("CASE") Then d += 1
            If t(j).IsKw("END") Then
                d -= 1
                If d = 0 Then Return j
            End If
            j += 1
        End While
        Return t.Count - 1
    End Function

    ' next index at the same level (skips a parenthesised group)
    Public Shared Function NextAt(t As List(Of Tok), i As Integer) As Integer
        If t(i).Kind = TK.LP Then Return MatchParen(t, i) + 1
        Return i + 1
    End Function

    ' index of the first keyword (any of w) at this level in [s,e), or -1
    Public Shared Function FindKw(t As List(Of Tok), s As Integer, e As Integer, ParamArray w As String()) As Integer
        Dim i = s
        While i < e
            If t(i).IsKw(w) Then Return i
            i = NextAt(t, i)
        End While
        Return -1
    End Function

    ' splits [s,e) at commas of this level
    Public Shared Function SplitCommas(t As List(Of Tok), s As Integer, e As Integer) As List(Of Integer())
        Dim r As New List(Of Integer())
        Dim st = s, i = s
        While i < e
            If t(i).Kind = TK.Comma Then r.Add({st, i}) : st = i + 1
            i = NextAt(t, i)
        End While
        If e > s Then r.Add({st, e})
        Return r
    End Function

    Private Function IsUnitStart(t As List(Of Tok), i As Integer, e As Integer) As Boolean
        If i >= e Then Return False
        Dim k = t(i)
        Select Case k.Kind
            Case TK.Str, TK.Num, TK.Var, TK.QIdent, TK.LP : Return True
            Case TK.Ident
                If k.IsKw("CASE", "NULL") Then Return True
                If k.IsKw("LEFT", "RIGHT") AndAlso i + 1 < e AndAlso t(i + 1).Kind = TK.LP Then Return True
                Return Not Keywords.Contains(k.Text)
        End Select
        Return False
    End Function

    Private Function UnitEnd(t As List(Of Tok), i As Integer, e As Integer) As Integer
        Dim k = t(i)
        If k.Kind = TK.LP Then Return MatchParen(t, i) + 1
        If k.IsKw("CASE") Then Return CaseEnd(t, i) + 1
        If k.Kind = TK.Ident OrElse k.Kind = TK.QIdent Then
            Dim j = i + 1
            While j < e AndAlso t(j).Kind = TK.Dot
                j += 1
                If j < e AndAlso (t(j).Kind = TK.Ident OrElse t(j).Kind = TK.QIdent OrElse (t(j).Kind = TK.Op AndAlso t(j).Text = "*")) Then j += 1
            End While
            If j < e AndAlso t(j).Kind = TK.LP AndAlso Not (t(i).IsKw("IN", "EXISTS", "VALUES")) Then j = MatchParen(t, j) + 1
            Return j
        End If
        Return i + 1
    End Function

    Private Shared Function IsUnitEndTok(k As Tok) As Boolean
        Select Case k.Kind
            Case TK.Str, TK.Num, TK.Var, TK.QIdent, TK.RP : Return True
            Case TK.Ident : Return k.IsKw("END", "NULL") OrElse Not Keywords.Contains(k.Text)
        End Select
        Return False
    End Function

    ' ---------------- expressions ----------------
    ' rewrites [s,e) of one level: compound members, TOP, then the token run
    Public Function Expr(t As List(Of Tok), s As Integer, e As Integer) As String
        OrderByPositions(t, s, e)
        ' members of a compound select
        Dim seps As New List(Of Integer())
        Dim i = s
        While i < e
            If t(i).IsKw("UNION", "EXCEPT", "INTERSECT") Then
                Dim j = i + 1
                If j < e AndAlso t(j).IsKw("ALL") Then j += 1
                seps.Add({i, j})
                i = j : Continue While
            End If
            i = NextAt(t, i)
        End While
        If seps.Count = 0 Then Return Member(t, s, e, False)
        Dim sb As New StringBuilder
        Dim st = s
        For Each sp In seps
            sb.Append(Member(t, st, sp(0), True)).Append(" ")
            For k = sp(0) To sp(1) - 1 : sb.Append(t(k).Text.ToUpperInvariant()).Append(" ") : Next
            st = sp(1)
        Next
        ' the ORDER BY after the last member sorts the whole compound (not that member, which a TOP wraps)
        Dim ob = FindKw(t, st, e, "ORDER")
        If ob >= 0 AndAlso ob + 1 < e AndAlso t(ob + 1).IsKw("BY") Then
            sb.Append(Member(t, st, ob, True)).Append(" ").Append(Seq(t, ob, e))
        Else
            sb.Append(Member(t, st, e, True))
        End If
        Return sb.ToString()
    End Function

    ' ORDER BY name: SQL Server takes a select-list column of that name (S.SubCode) before the tables' columns
    ' (SQLite finds SubCode ambiguous in S, V and T): the name becomes the column's position
    Private Sub OrderByPositions(t As List(Of Tok), s As Integer, e As Integer)
        Dim ob = FindKw(t, s, e, "ORDER")
        If ob < 0 OrElse ob + 1 >= e OrElse Not t(ob + 1).IsKw("BY") Then Return
        Dim sel = FindKw(t, s, ob, "SELECT")
        If sel < 0 Then Return
        Dim a = sel + 1
        If a < ob AndAlso t(a).IsKw("DISTINCT", "ALL") Then a += 1
        If a < ob AndAlso t(a).IsKw("TOP") Then
            a = NextAt(t, a + 1)
            If a < ob AndAlso t(a).IsKw("PERCENT") Then a += 1
            If a + 1 < ob AndAlso t(a).IsKw("WITH") AndAlso t(a + 1).IsKw("TIES") Then a += 2
        End If
        Dim b = FindKw(t, a, ob, "FROM", "INTO", "WHERE", "GROUP", "UNION", "EXCEPT", "INTERSECT")
        If b < 0 Then b = ob
        Dim names As New List(Of String)
        For Each it In SplitCommas(t, a, b)
            Dim x = it(0), y = it(1)
            If y <= x Then Return
            If t(y - 1).Kind = TK.Op AndAlso t(y - 1).Text = "*" Then Return
            Dim nm As String = Nothing
            If y - x >= 2 AndAlso (t(y - 1).Kind = TK.Ident OrElse t(y - 1).Kind = TK.QIdent OrElse t(y - 1).Kind = TK.Str) AndAlso t(y - 2).Kind <> TK.Dot AndAlso t(y - 2).Kind <> TK.Op AndAlso Not (t(y - 1).Kind = TK.Ident AndAlso Keywords.Contains(t(y - 1).Text)) Then
                nm = t(y - 1).Text
            ElseIf (t(y - 1).Kind = TK.Ident OrElse t(y - 1).Kind = TK.QIdent) AndAlso (y - x = 1 OrElse t(y - 2).Kind = TK.Dot) Then
                nm = t(y - 1).Text
            End If
            names.Add(nm)
        Next
        For Each it In SplitCommas(t, ob + 2, e)
            Dim x = it(0), y = it(1)
            If y > x AndAlso t(y - 1).IsKw("ASC", "DESC") Then y -= 1
            If y - x <> 1 OrElse Not (t(x).Kind = TK.Ident OrElse t(x).Kind = TK.QIdent) OrElse (t(x).Kind = TK.Ident AndAlso Keywords.Contains(t(x).Text)) Then Continue For
            Dim hits = Enumerable.Range(0, names.Count).Where(Function(k) names(k) IsNot Nothing AndAlso names(k).Equals(t(x).Text, StringComparison.OrdinalIgnoreCase)).ToList()
            If hits.Count = 1 Then t(x) = New Tok(TK.Num, (hits(0) + 1).ToString())
        Next
    End Sub

    Private Shared Function IsPlainName(t As List(Of Tok), x As Integer, y As Integer) As Boolean
        If y <= x OrElse (y - x) Mod 2 = 0 Then Return False
        For k = x To y - 1
            If (k - x) Mod 2 = 1 Then
                If t(k).Kind <> TK.Dot Then Return False
            ElseIf t(k).Kind = TK.Ident Then
                If Keywords.Contains(t(k).Text) OrElse t(k).IsKw("NULL") Then Return False
            ElseIf t(k).Kind <> TK.QIdent Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Function Member(t As List(Of Tok), s As Integer, e As Integer, compound As Boolean) As String
        Dim skip As New HashSet(Of Integer)
        Dim names As New Dictionary(Of Integer, String)
        Dim limit As String = Nothing
        Dim sel = FindKw(t, s, e, "SELECT")
        If sel >= 0 Then
            Dim j = sel + 1
            If j < e AndAlso t(j).IsKw("DISTINCT", "ALL") Then j += 1
            If j < e AndAlso t(j).IsKw("TOP") Then
                skip.Add(j)
                Dim k = j + 1
                Dim nTxt As String
                If t(k).Kind = TK.LP Then
                    Dim m = MatchParen(t, k)
                    nTxt = Expr(t, k + 1, m)
                    For x = k To m : skip.Add(x) : Next
                    k = m + 1
                Else
                    nTxt = t(k).Text : skip.Add(k) : k += 1
                End If
                ' Any TOP n PERCENT drops the limit and returns every row, while SQL Server
                ' returns that percentage of the rows, all of them only for 100.
                If k < e AndAlso t(k).IsKw("PERCENT") Then
                    skip.Add(k) : k += 1
                    nTxt = Nothing ' TOP 100 PERCENT: all rows
                End If
                ' WITH TIES is only skipped, so the LIMIT cuts off rows that tie with the last
                ' one, which SQL Server would also return.
                If k < e AndAlso t(k).IsKw("WITH") AndAlso k + 1 < e AndAlso t(k + 1).IsKw("TIES") Then skip.Add(k) : skip.Add(k + 1)
                limit = nTxt
                j = k
            End If
            ' a plain column in the select list is named as written (select km: "km"), SQLite would name it as declared
            Dim b = FindKw(t, j, e, "FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING")
            If b < 0 Then b = e
            For Each it In SplitCommas(t, j, b)
                If IsPlainName(t, it(0), it(1)) Then names(it(1) - 1) = t(it(1) - 1).Text
            Next
        End If
        Dim body = Seq(t, s, e, skip, names)
        If limit Is Nothing Then Return body
        If compound Then Return "SELECT * FROM (" & body & " LIMIT " & limit & ")"
        Return body & " LIMIT " & limit
    End Function

    Public Function Seq(t As List(Of Tok), s As Integer, e As Integer, Optional skip As HashSet(Of Integer) = Nothing, Optional names As Dictionary(Of Integer, String) = Nothing) As String
        Dim sb As New StringBuilder
        Dim i = s
        Dim prevUnit = False
        While i < e
            If skip IsNot Nothing AndAlso skip.Contains(i) Then i += 1 : Continue While
            Dim k = t(i)
            ' table hints: WITH (NOLOCK) / (NOLOCK)
            If k.IsKw("WITH") AndAlso i + 1 < e AndAlso t(i + 1).Kind = TK.LP AndAlso IsHintGroup(t, i + 1) Then
                i = MatchParen(t, i + 1) + 1 : Continue While
            End If
            If k.Kind = TK.LP AndAlso IsHintGroup(t, i) Then
                i = MatchParen(t, i) + 1 : Continue While
            End If
            ' COLLATE <SQL Server collation>: case-insensitive ones (_CI_) are NOCASE, the others BINARY
            If k.IsKw("COLLATE") AndAlso i + 1 < e AndAlso (t(i + 1).Kind = TK.Ident OrElse t(i + 1).Kind = TK.QIdent) Then
                Dim cn = t(i + 1).Text.ToUpperInvariant()
                sb.Append(If(cn.Contains("_CS") OrElse cn.Contains("_BIN") OrElse cn = "BINARY", "COLLATE BINARY ", "COLLATE NOCASE "))
                i += 2
                prevUnit = True
                Continue While
            End If
            Dim startChain = IsUnitStart(t, i, e) OrElse (k.Kind = TK.Op AndAlso (k.Text = "-" OrElse k.Text = "+") AndAlso Not prevUnit AndAlso IsUnitStart(t, i + 1, e))
            If startChain Then
                Dim j As Integer
                sb.Append(Chain(t, i, e, j)).Append(" ")
                If names IsNot Nothing AndAlso names.ContainsKey(j - 1) Then sb.Append("AS ").Append(Q(names(j - 1))).Append(" ")
                i = j
                prevUnit = True
                Continue While
            End If
            sb.Append(Plain(k)).Append(" ")
            prevUnit = IsUnitEndTok(k)
            i += 1
        End While
        Return sb.ToString().TrimEnd()
    End Function

    Private Function Plain(k As Tok) As String
        If k.Kind = TK.Op AndAlso k.Text = "!=" Then Return "<>"
        If k.Kind = TK.Op AndAlso k.Text = "!<" Then Return ">="
        If k.Kind = TK.Op AndAlso k.Text = "!>" Then Return "<="
        Return k.ToString()
    End Function

    Private Function IsHintGroup(t As List(Of Tok), lp As Integer) As Boolean
        Dim m = MatchParen(t, lp)
        If m = lp + 1 Then Return False
        For x = lp + 1 To m - 1
            If t(x).Kind = TK.Comma Then Continue For
            If Not (t(x).Kind = TK.Ident AndAlso Hints.Contains(t(x).Text)) Then Return False
        Next
        Return True
    End Function

    ' an additive chain: term (+|- term)*, a term being unary* unit (*|/|% unary* unit)*
    Private Function Chain(t As List(Of Tok), i As Integer, e As Integer, ByRef j As Integer) As String
        Dim terms As New List(Of Integer())
        Dim ops As New List(Of String)
        Dim p = i
        Do
            Dim ts = p
            While p < e AndAlso t(p).Kind = TK.Op AndAlso (t(p).Text = "-" OrElse t(p).Text = "+" OrElse t(p).Text = "~") : p += 1 : End While
            If Not IsUnitStart(t, p, e) Then
                p = ts
                If ops.Count > 0 Then ops.RemoveAt(ops.Count - 1) : p -= 1
                Exit Do
            End If
            p = UnitEnd(t, p, e)
            While p < e AndAlso t(p).Kind = TK.Op AndAlso (t(p).Text = "*" OrElse t(p).Text = "/" OrElse t(p).Text = "%" OrElse t(p).Text = "&" OrElse t(p).Text = "|")
                Dim q = p + 1
                While q < e AndAlso t(q).Kind = TK.Op AndAlso (t(q).Text = "-" OrElse t(q).Text = "+") : q += 1 : End While
                If Not IsUnitStart(t, q, e) Then Exit While
                p = UnitEnd(t, q, e)
            End While
            terms.Add({ts, p})
            If p < e AndAlso t(p).Kind = TK.Op AndAlso (t(p).Text = "+" OrElse t(p).Text = "-" OrElse t(p).Text = "||") Then
                ops.Add(t(p).Text) : p += 1
            Else
                Exit Do
            End If
        Loop
        j = p
        If terms.Count = 0 Then
            j = i + 1
            Return Plain(t(i))
        End If
        Dim allNum = terms.All(Function(x) x(1) - x(0) = 1 AndAlso t(x(0)).Kind = TK.Num)
        Dim acc = Term(t, terms(0)(0), terms(0)(1))
        For k = 1 To terms.Count - 1
            Dim tt = Term(t, terms(k)(0), terms(k)(1))
            If ops(k - 1) = "+" AndAlso Not allNum Then
                acc = "tsql('add', " & acc & ", " & tt & ")"
            Else
                acc = acc & " " & ops(k - 1) & " " & tt
            End If
        Next
        ' decimals are kept as binary floats: + and - of them round to their scale, as SQL Server's exact sums
        ' (100.10 - 100.10 is 0, not 1E-14)
        If terms.Count > 1 Then
            Dim sc = DecScale(t, i, j)
            If sc.HasValue AndAlso sc.Value > 0 Then acc = "round(" & acc & ", " & sc.Value & ")"
        End If
        Return acc
    End Function

    Private Function Term(t As List(Of Tok), s As Integer, e As Integer) As String
        Dim sb As New StringBuilder
        Dim i = s
        While i < e
            If IsUnitStart(t, i, e) Then
                Dim j = UnitEnd(t, i, e)
                sb.Append(Unit(t, i, j))
                i = j
            Else
                sb.Append(Plain(t(i)))
                i += 1
            End If
            If i < e Then sb.Append(" ")
        End While
        Return sb.ToString()
    End Function

    ' one unit [s,e): group, CASE, literal, name or function call
    Private Function Unit(t As List(Of Tok), s As Integer, e As Integer) As String
        Dim k = t(s)
        Select Case k.Kind
            Case TK.LP
                Return "(" & Expr(t, s + 1, e - 1) & ")"
            Case TK.Str
                If DateContext(t, s) Then
                    Dim d = ParseDate(k.Text)
                    If d.HasValue Then Return "'" & Iso(d.Value) & "'"
                End If
                ' compared, a string is case-insensitive as under SQL Server's default collation (also against
                ' ISNULL(...) or a view's expression, which carry no collation in SQLite)
                If (s > 0 AndAlso t(s - 1).Kind = TK.Op AndAlso CmpOps.Contains(t(s - 1).Text)) OrElse
                   (s + 1 < t.Count AndAlso t(s + 1).Kind = TK.Op AndAlso CmpOps.Contains(t(s + 1).Text)) Then Return k.ToString() & " COLLATE NOCASE"
                Return k.ToString()
            Case TK.Num
                Return k.Text
            Case TK.Var
                If k.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then Return "last_insert_rowid()"
                ' Every other @@ variable becomes NULL in this stub, whereas SQL Server gives
                ' values for ones such as @@ROWCOUNT, @@ERROR or @@VERSION.
                If k.Text.StartsWith("@@") Then Return "NULL"
                ' a string parameter compared with a datetime column is a date, as SQL Server converts it
                If DateContext(t, s) Then Return "tsql('todate', " & k.Text & ")"
                Return k.Text
        End Select
        If k.IsKw("CASE") Then
            Return "CASE " & Seq(t, s + 1, e - 1) & " END"
        End If
        If k.IsKw("NULL") Then Return "NULL"
        ' names
        Dim parts As New List(Of Tok)
        Dim i = s
        parts.Add(t(i)) : i += 1
        While i < e AndAlso t(i).Kind = TK.Dot
            i += 1
            If i < e AndAlso t(i).Kind <> TK.Dot AndAlso t(i).Kind <> TK.LP Then
                parts.Add(t(i)) : i += 1
            Else
                parts.Add(New Tok(TK.Ident, ""))
            End If
        End While
        ' INSERT [INTO] db.dbo.Table(cols): a table and its column list, not a function call
        If i < e AndAlso t(i).Kind = TK.LP AndAlso s > 0 AndAlso t(s - 1).IsKw("INTO", "INSERT") Then
            Dim rp = MatchParen(t, i)
            Return Name(parts, t, i) & " (" & Expr(t, i + 1, rp) & ")"
        End If
        If i < e AndAlso t(i).Kind = TK.LP Then
            Return FuncCall(parts(parts.Count - 1).Text, t, i, MatchParen(t, i))
        End If
        ' a float before LIKE is the text SQL Server makes of it (style 0, six digits: 501 is '501', not SQLite's '501.0')
        Dim nm = Name(parts, t, e)
        If i < t.Count AndAlso t(i).IsKw("LIKE") Then Return "(CASE WHEN typeof(" & nm & ") = 'real' THEN printf('%g', " & nm & ") ELSE " & nm & " END)"
        Return nm
    End Function

    Private Function DateContext(t As List(Of Tok), i As Integer) As Boolean
        If DateCols.Count = 0 Then Return False
        ' col op 'x'
        If i >= 2 AndAlso t(i - 1).Kind = TK.Op AndAlso CmpOps.Contains(t(i - 1).Text) AndAlso IsDateName(t(i - 2)) Then Return True
        ' 'x' op col
        If i + 2 < t.Count AndAlso t(i + 1).Kind = TK.Op AndAlso CmpOps.Contains(t(i + 1).Text) Then
            Dim j = i + 2
            While j + 2 < t.Count AndAlso t(j + 1).Kind = TK.Dot : j += 2 : End While
            If IsDateName(t(j)) Then Return True
        End If
        ' col BETWEEN 'x' AND 'y'
        If i >= 2 AndAlso t(i - 1).IsKw("BETWEEN") AndAlso IsDateName(t(i - 2)) Then Return True
        If i >= 4 AndAlso t(i - 1).IsKw("AND") AndAlso t(i - 3).IsKw("BETWEEN") AndAlso IsDateName(t(i - 4)) Then Return True
        ' 'x' BETWEEN col AND col
        If i + 2 < t.Count AndAlso t(i + 1).IsKw("BETWEEN") Then
            Dim j = i + 2
            While j + 2 < t.Count AndAlso t(j + 1).Kind = TK.Dot : j += 2 : End While
            If IsDateName(t(j)) Then Return True
        End If
        Return False
    End Function

    Private Function IsDateName(k As Tok) As Boolean
        Return (k.Kind = TK.Ident OrElse k.Kind = TK.QIdent) AndAlso DateCols.Contains(k.Text)
    End Function

    Private Shared Function IsDbo(k As Tok) As Boolean
        Return k.Text = "" OrElse k.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ' a (multi-part) name: [server].db.dbo.obj, db..obj, db.dbo.obj.col, dbo.obj, alias.col ...
    Private Function Name(parts As List(Of Tok), t As List(Of Tok), e As Integer) As String
        Dim db As String = Nothing
        Dim rest As New List(Of Tok)
        Dim n = parts.Count
        If n >= 4 AndAlso IsDbo(parts(n - 2)) AndAlso Not IsDbo(parts(n - 3)) Then
            db = parts(n - 3).Text : rest.Add(parts(n - 1))
        ElseIf n >= 4 AndAlso IsDbo(parts(n - 3)) Then
            db = parts(n - 4).Text : rest.Add(parts(n - 2)) : rest.Add(parts(n - 1))
        ElseIf n = 3 AndAlso IsDbo(parts(1)) Then
            db = parts(0).Text : rest.Add(parts(2))
        ElseIf n = 3 AndAlso parts(1).Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) Then
            db = parts(0).Text : rest.Add(parts(1)) : rest.Add(parts(2))
        ElseIf n >= 2 AndAlso parts(0).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
            rest.AddRange(parts.Skip(1))
        Else
            rest.AddRange(parts)
        End If
        Dim schema As String = Nothing
        If db IsNot Nothing Then schema = Eng.SchemaFor(db)
        ' system views
        Dim obj = rest(0).Text.ToLowerInvariant()
        Dim sys As String = Nothing
        If rest.Count = 1 AndAlso (obj = "sysobjects" OrElse obj = "syscolumns") Then
            sys = If(obj = "sysobjects", Eng.SysObjectsSql(If(schema, "main")), Eng.SysColumnsSql(If(schema, "main")))
        ElseIf rest.Count = 2 AndAlso obj = "information_schema" Then
            Dim v = rest(1).Text.ToLowerInvariant()
            If v = "columns" Then sys = Eng.InfoColumnsSql(If(schema, "main"), If(db, Eng.CurrentDb))
            If v = "tables" Then sys = Eng.InfoTablesSql(If(schema, "main"), If(db, Eng.CurrentDb))
            obj = rest(1).Text
        End If
        If sys IsNot Nothing Then
            ' alias: keep the user's, else name it after the view
            Dim hasAlias = e < t.Count AndAlso ((t(e).Kind = TK.Ident AndAlso (Not Keywords.Contains(t(e).Text) OrElse t(e).IsKw("AS"))) OrElse t(e).Kind = TK.QIdent)
            Return "(" & sys & ")" & If(hasAlias, "", " " & Q(obj))
        End If
        Dim sb As New StringBuilder
        If schema IsNot Nothing AndAlso schema <> "main" Then sb.Append(schema).Append(".")
        For x = 0 To rest.Count - 1
            If x > 0 Then sb.Append(".")
            Dim p = rest(x)
            If p.Kind = TK.QIdent Then sb.Append(Q(p.Text)) Else sb.Append(p.Text)
        Next
        Return sb.ToString()
    End Function

    Private Function Args(t As List(Of Tok), lp As Integer, rp As Integer) As List(Of String)
        Dim r As New List(Of String)
        For Each a In SplitCommas(t, lp + 1, rp)
            r.Add(Expr(t, a(0), a(1)))
        Next
        Return r
    End Function

    Private Function FuncCall(fname As String, t As List(Of Tok), lp As Integer, rp As Integer) As String
        Dim f = fname.ToLowerInvariant()
        Select Case f
            Case "convert"
                Dim parts = SplitCommas(t, lp + 1, rp)
                Dim ty = TypeSpec(t, parts(0)(0), parts(0)(1))
                Dim ex = Expr(t, parts(1)(0), parts(1)(1))
                Dim style = If(parts.Count > 2, Expr(t, parts(2)(0), parts(2)(1)), "NULL")
                Return Conv(ty, ex, style, DecScale(t, parts(1)(0), parts(1)(1)))
            Case "cast"
                Dim asI = FindKw(t, lp + 1, rp, "AS")
                Dim ty = TypeSpec(t, asI + 1, rp)
                Return Conv(ty, Expr(t, lp + 1, asI), "NULL", DecScale(t, lp + 1, asI))
            Case "dateadd", "datediff", "datepart", "datename"
                Dim parts = SplitCommas(t, lp + 1, rp)
                Dim p = "'" & t(parts(0)(0)).Text.Trim("'"c) & "'"
                Dim rest = parts.Skip(1).Select(Function(x) Expr(t, x(0), x(1)))
                Return "tsql('" & f & "', " & p & ", " & String.Join(", ", rest) & ")"
        End Select
        Dim a = Args(t, lp, rp)
        Select Case f
            Case "isnull" : Return "(ifnull(" & String.Join(", ", a) & ") COLLATE NOCASE)"
            Case "getdate", "sysdatetime", "current_timestamp" : Return "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
            Case "getutcdate" : Return "strftime('%Y-%m-%d %H:%M:%f','now')"
            Case "len" : Return "tsql('len', " & a(0) & ")"
            ' SQLite's length counts the characters of a text value, so DATALENGTH(N'abc') gives 3
            ' here but 6 under SQL Server, which counts bytes.
            Case "datalength" : Return "length(" & a(0) & ")"
            Case "substring" : Return "substr(" & String.Join(", ", a) & ")"
            Case "left", "right", "charindex", "str", "space", "replicate", "round", "floor", "ceiling", "isdate", "isnumeric"
                Return "tsql('" & f & "', " & String.Join(", ", a) & ")"
            Case "year" : Return "tsql('datepart', 'yy', " & a(0) & ")"
            Case "month" : Return "tsql('datepart', 'mm', " & a(0) & ")"
            Case "day" : Return "tsql('datepart', 'dd', " & a(0) & ")"
            ' The value is 32 lowercase hex digits with no hyphens, unlike SQL Server's NEWID,
            ' which returns a uniqueidentifier shown in the 8-4-4-4-12 form.
            Case "newid" : Return "lower(hex(randomblob(16)))"
            ' The argument is ignored, so IDENT_CURRENT('T') gives this connection's last inserted
            ' rowid from whatever table it came from, while SQL Server returns the last identity
            ' value of table T from any session.
            Case "scope_identity", "ident_current" : Return "last_insert_rowid()"
            ' The argument is ignored: DB_NAME(id) gives the current database in this stub, while
            ' SQL Server gives the name of the database with that id.
            Case "db_name" : Return "'" & Eng.CurrentDb & "'"
            Case "object_id"
                ' The name is matched exactly as written against sqlite_master, and any type
                ' argument is ignored, so OBJECT_ID('dbo.T') finds nothing here, while SQL Server
                ' resolves the schema-qualified name.
                Return "(SELECT rowid FROM sqlite_master WHERE name = " & a(0) & " COLLATE NOCASE)"
            Case "nchar", "char" : Return "char(" & a(0) & ")"
            Case "ascii" : Return "unicode(" & a(0) & ")"
            Case "openrowset"
                ' OPENROWSET(BULK 'file', SINGLE_BLOB): one row, BulkColumn
                Dim fileTok = t.Skip(lp + 1).Take(rp - lp - 1).FirstOrDefault(Function(x) x.Kind = TK.Str)
                Dim fileName = If(fileTok Is Nothing, "", fileTok.Text)
                Return "(SELECT tsql('readfile', '" & fileName.Replace("'", "''") & "') AS BulkColumn)"
        End Select
        If f = "sum" AndAlso Not (rp + 1 < t.Count AndAlso t(rp + 1).IsKw("OVER")) Then
            Dim sc = DecScale(t, lp + 1, rp)
            If sc.HasValue AndAlso sc.Value > 0 Then Return "round(" & fname & "(" & String.Join(", ", a) & "), " & sc.Value & ")"
        End If
        Return fname & "(" & String.Join(", ", a) & ")"
    End Function

    ' the scale SQL Server gives an expression of exact numerics: numeric/decimal/money columns and literals,
    ' + and -, SUM/MIN/MAX/ISNULL/ABS, CASE branches, CAST/CONVERT to numeric; Nothing when it is no decimal
    Public Function DecScale(t As List(Of Tok), s As Integer, e As Integer) As Integer?
        Dim res = -1, flt = False
        If Not DecWalk(t, s, e, res, flt) OrElse flt OrElse res < 0 Then Return Nothing
        Return res
    End Function

    ' as DecScale, -1 for an expression of integers, -3 for one with floats
    Public Function ExactScale(t As List(Of Tok), s As Integer, e As Integer) As Integer?
        Dim res = -1, flt = False
        If Not DecWalk(t, s, e, res, flt) Then Return Nothing
        Return If(flt, -3, res)
    End Function

    Private Function DecWalk(t As List(Of Tok), s As Integer, e As Integer, ByRef res As Integer, ByRef flt As Boolean) As Boolean
        Dim i = s
        While i < e
            Dim k = t(i)
            Select Case k.Kind
                Case TK.Num
                    If k.Text.IndexOfAny({"e"c, "E"c}) >= 0 Then flt = True : i += 1 : Continue While
                    Dim p = k.Text.IndexOf("."c)
                    If p >= 0 Then res = Math.Max(res, k.Text.Length - p - 1)
                    i += 1
                Case TK.Op
                    If k.Text <> "+" AndAlso k.Text <> "-" Then Return False
                    i += 1
                Case TK.LP, TK.RP, TK.Comma
                    i += 1
                Case TK.Ident, TK.QIdent
                    If k.IsKw("NULL") Then i += 1 : Continue While
                    If k.IsKw("CASE") Then
                        Dim ce = CaseEnd(t, i)
                        Dim j = i + 1, vs = -1
                        While j < ce
                            If t(j).IsKw("THEN", "ELSE", "WHEN") Then
                                If vs >= 0 AndAlso Not DecWalk(t, vs, j, res, flt) Then Return False
                                vs = If(t(j).IsKw("WHEN"), -1, j + 1)
                            End If
                            j = If(t(j).IsKw("CASE"), CaseEnd(t, j) + 1, NextAt(t, j))
                        End While
                        If vs >= 0 AndAlso Not DecWalk(t, vs, ce, res, flt) Then Return False
                        i = ce + 1 : Continue While
                    End If
                    If k.Kind = TK.Ident AndAlso i + 1 < e AndAlso t(i + 1).Kind = TK.LP Then
                        Dim rp = MatchParen(t, i + 1)
                        Select Case k.Text.ToLowerInvariant()
                            Case "sum", "min", "max", "isnull", "abs", "coalesce"
                                If Not DecWalk(t, i + 2, rp, res, flt) Then Return False
                            Case "cast", "convert"
                                Dim ts As Integer, te As Integer
                                If k.IsKw("CAST") Then
                                    ts = FindKw(t, i + 2, rp, "AS") + 1 : te = rp
                                Else
                                    Dim parts = SplitCommas(t, i + 2, rp)
                                    ts = parts(0)(0) : te = parts(0)(1)
                                End If
                                If ts <= 0 OrElse ts >= te Then Return False
                                Dim ty = TypeSpec(t, ts, te)
                                Dim sc = Engine.TypeScale(ty(0) & If(ty(1) <> "", "(" & ty(1) & If(ty(2) <> "", "," & ty(2), "") & ")", ""))
                                If sc = -2 Then Return False
                                If sc = -3 Then flt = True Else res = Math.Max(res, sc)
                            Case Else
                                Return False
                        End Select
                        i = rp + 1 : Continue While
                    End If
                    ' a column, maybe qualified: its last part names it
                    Dim j2 = i
                    While j2 + 2 < e AndAlso t(j2 + 1).Kind = TK.Dot : j2 += 2 : End While
                    Dim cs As Integer
                    If Not ColScale.TryGetValue(t(j2).Text, cs) OrElse cs = -2 Then Return False
                    If cs = -3 Then flt = True Else res = Math.Max(res, cs)
                    i = j2 + 1
                Case Else
                    Return False
            End Select
        End While
        Return True
    End Function

    ' a type: name [(n [, m])] -> {name, n, m}
    Public Shared Function TypeSpec(t As List(Of Tok), s As Integer, e As Integer) As String()
        Dim nm = t(s).Text.ToLowerInvariant()
        Dim n1 As String = "", n2 As String = ""
        If s + 1 < e AndAlso t(s + 1).Kind = TK.LP Then
            n1 = t(s + 2).Text
            If s + 3 < e AndAlso t(s + 3).Kind = TK.Comma Then n2 = t(s + 4).Text
        End If
        Return {nm, n1, n2}
    End Function

    Private Function Conv(ty As String(), ex As String, style As String, Optional scale As Integer? = Nothing) As String
        Select Case ty(0)
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname"
                Dim n = If(ty(1) = "", "30", If(ty(1).ToLowerInvariant() = "max", "0", ty(1)))
                ' a decimal keeps its scale as text: 1500.50
                If scale.HasValue Then Return "tsql('varchar', " & ex & ", " & style & ", " & n & ", " & scale.Value & ")"
                Return "tsql('varchar', " & ex & ", " & style & ", " & n & ")"
            Case "int", "integer", "bigint", "smallint", "tinyint"
                Return "tsql('int', " & ex & ")"
            Case "numeric", "decimal"
                Return "tsql('numeric', " & ex & ", " & If(ty(2) = "", "0", ty(2)) & ")"
            Case "money", "smallmoney"
                Return "tsql('numeric', " & ex & ", 4)"
            Case "float", "real"
                Return "tsql('float', " & ex & ")"
            Case "datetime", "smalldatetime", "datetime2"
                Return "tsql('todate', " & ex & ", " & style & ", 0)"
            Case "date"
                Return "tsql('todate', " & ex & ", " & style & ", 1)"
            Case "bit"
                Return "tsql('bit', " & ex & ")"
        End Select
        ' Any other target type, such as uniqueidentifier, varbinary or time, leaves the
        ' expression unconverted, while SQL Server converts the value or raises a conversion
        ' error.
        Return ex
    End Function
End Class
