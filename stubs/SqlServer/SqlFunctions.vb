' SQL Server stand-in: the T-SQL functions that SQLite lacks, registered with SQLite as
' tsql('<name>', args...), and the date handling (dates are stored as 'yyyy-MM-dd HH:mm:ss.fff').
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Module SqlFunctions
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly IsoRx As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$", RegexOptions.Compiled)
    Private ReadOnly DateFormats As String()

    Sub New()
        Dim dates = {"yyyy-MM-dd", "yyyy/MM/dd", "yyyyMMdd", "d/MMM/yyyy", "d-MMM-yyyy", "d MMM yyyy", "MMM d yyyy", "MMM d, yyyy",
                     "d/MMMM/yyyy", "d-MMMM-yyyy", "d MMMM yyyy", "MMMM d yyyy", "MMMM d, yyyy", "d/MMM/yy", "d-MMM-yy", "d MMM yy",
                     "M/d/yyyy", "M-d-yyyy", "M.d.yyyy", "d/M/yyyy", "d-M-yyyy", "d.M.yyyy"}
        ' minutes and seconds of one or two digits, as SQL Server takes them ('10:5:3', the program's Now.Hour & ":" & Now.Minute ...)
        Dim times = {"", " H:m", " H:m:s", " H:m:s.FFFFFFF", " H:m:s:FFF", " h:m tt", " h:m:s tt", " h:mtt", " h:m:stt", " h:m:s.FFF tt", " h tt", " htt",
                     "THH:mm:ss", "THH:mm:ss.FFFFFFF"}
        Dim l As New List(Of String)
        For Each d In dates
            For Each t In times
                l.Add(d & t)
            Next
        Next
        l.Add("H:m:s") : l.Add("H:m") : l.Add("h:m:s tt") : l.Add("h:m tt")
        DateFormats = l.ToArray()
    End Sub

    Public Function Iso(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function IsIso(s As String) As Boolean
        Return s IsNot Nothing AndAlso s.Length = 23 AndAlso IsoRx.IsMatch(s)
    End Function

    ' a date in the forms the program writes; Nothing when it is not one
    Public Function ParseDate(v As Object) As DateTime?
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double Then
            Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
        End If
        Dim s = CStr(v).Trim()
        If s = "" Then Return New DateTime(1900, 1, 1)
        If IsIso(s) Then
            Return DateTime.ParseExact(s, "yyyy-MM-dd HH:mm:ss.fff", Inv)
        End If
        s = Regex.Replace(s, "\s+", " ")
        s = Regex.Replace(s, "(?i)(\d)\s*(am|pm)$", "$1 $2").ToUpperInvariant()
        s = Regex.Replace(s, "([A-Z])([A-Z]+)", Function(m) m.Groups(1).Value & m.Groups(2).Value.ToLowerInvariant())
        s = s.Replace(" Am", " AM").Replace(" Pm", " PM")
        Dim d As DateTime
        If DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault, d) Then
            If d.Year < 2 AndAlso d.Month = 1 AndAlso d.Day = 1 Then d = New DateTime(1900, 1, 1).Add(d.TimeOfDay)
            Return d
        End If
        Return Nothing
    End Function

    ' a date with a CONVERT style (103 = dd/mm/yyyy, 101 = mm/dd/yyyy ...)
    Public Function ParseDateStyle(v As Object, style As Integer) As DateTime?
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim()
            Dim f As String() = Nothing
            Select Case style Mod 100
                Case 3 : f = {"d/M/yyyy", "d/M/yy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm"}
                Case 4 : f = {"d.M.yyyy", "d.M.yy"}
                Case 5 : f = {"d-M-yyyy", "d-M-yy"}
                Case 1 : f = {"M/d/yyyy", "M/d/yy"}
                Case 10 : f = {"M-d-yyyy", "M-d-yy"}
                Case 12 : f = {"yyyyMMdd", "yyMMdd"}
                Case 11 : f = {"yyyy/MM/dd", "yy/MM/dd"}
            End Select
            Dim d As DateTime
            If f IsNot Nothing AndAlso DateTime.TryParseExact(s, f, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        End If
        Return ParseDate(v)
    End Function

    Public Function FormatDate(d As DateTime, style As Integer) As String
        Dim cent = style >= 100 OrElse style = 0 OrElse style = 9 OrElse style = 13 OrElse style = 20 OrElse style = 21 OrElse style = 23
        Dim y = If(cent, "yyyy", "yy")
        Select Case style Mod 100
            Case 0 : Return DefStyle(d, False)
            Case 1 : Return d.ToString("MM/dd/" & y, Inv)
            Case 2 : Return d.ToString(y & ".MM.dd", Inv)
            Case 3 : Return d.ToString("dd/MM/" & y, Inv)
            Case 4 : Return d.ToString("dd.MM." & y, Inv)
            Case 5 : Return d.ToString("dd-MM-" & y, Inv)
            Case 6 : Return d.ToString("dd MMM " & y, Inv)
            Case 7 : Return d.ToString("MMM dd, " & y, Inv)
            Case 8 : Return d.ToString("HH:mm:ss", Inv)
            Case 9 : Return DefStyle(d, True)
            Case 10 : Return d.ToString("MM-dd-" & y, Inv)
            Case 11 : Return d.ToString(y & "/MM/dd", Inv)
            Case 12 : Return d.ToString(y & "MMdd", Inv)
            Case 13 : Return d.ToString("dd MMM yyyy HH:mm:ss:fff", Inv)
            Case 14 : Return d.ToString("HH:mm:ss:fff", Inv)
            Case 20 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 23 : Return d.ToString("yyyy-MM-dd", Inv)
            Case 26 : Return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
            Case Else : Return DefStyle(d, False)
        End Select
    End Function

    Private Function DefStyle(d As DateTime, secs As Boolean) As String
        Dim h = d.Hour Mod 12
        If h = 0 Then h = 12
        Dim s = d.ToString("MMM", Inv) & " " & d.Day.ToString().PadLeft(2) & " " & d.Year & " " & h.ToString().PadLeft(2) & ":" & d.ToString("mm", Inv)
        If secs Then s &= ":" & d.ToString("ss", Inv) & ":" & d.ToString("fff", Inv)
        Return s & If(d.Hour < 12, "AM", "PM")
    End Function

    Public Function IsNum(v As Object) As Boolean
        Return TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Short OrElse TypeOf v Is Single
    End Function

    Public Function ToNum(v As Object) As Object
        If TypeOf v Is Long Then Return v
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        If TypeOf v Is Double Then Return v
        If IsNum(v) Then Return CDbl(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        Dim s = CStr(v).Trim()
        If s = "" Then Return 0L
        Dim l As Long
        If Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
        Dim d As Double
        If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
        Return Nothing
    End Function

    Public Function NumToString(v As Object) As String
        If TypeOf v Is Double Then
            Dim d = CDbl(v)
            If d = Math.Floor(d) AndAlso Math.Abs(d) < 1.0E+15 Then Return CLng(d).ToString(Inv)
            Return d.ToString("0.##############", Inv)
        End If
        Return Convert.ToString(v, Inv)
    End Function

    Private Function S(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return NumToString(v)
    End Function

    Private Function Nul(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Private Function DatePartName(p As String) As String
        Select Case p.ToLowerInvariant().Trim("'"c)
            Case "year", "yy", "yyyy" : Return "y"
            Case "quarter", "qq", "q" : Return "q"
            Case "month", "mm", "m" : Return "m"
            Case "dayofyear", "dy", "y" : Return "dy"
            Case "day", "dd", "d" : Return "d"
            Case "week", "wk", "ww" : Return "wk"
            Case "weekday", "dw", "w" : Return "dw"
            Case "hour", "hh" : Return "h"
            Case "minute", "mi", "n" : Return "n"
            Case "second", "ss", "s" : Return "s"
            Case "millisecond", "ms" : Return "ms"
        End Select
        Return p.ToLowerInvariant()
    End Function

    ' the body of tsql('name', args...)
    Public Function Evaluate(name As String, a As Object()) As Object
        Select Case name
            Case "add"
                Dim x = a(0), y = a(1)
                If Nul(x) OrElse Nul(y) Then Return DBNull.Value
                Dim xs = TypeOf x Is String, ys = TypeOf y Is String
                If TypeOf x Is Byte() AndAlso TypeOf y Is Byte() Then
                    Dim bx = CType(x, Byte()), by = CType(y, Byte())
                    Dim r(bx.Length + by.Length - 1) As Byte
                    bx.CopyTo(r, 0) : by.CopyTo(r, bx.Length)
                    Return r
                End If
                If xs AndAlso ys Then Return CStr(x) & CStr(y)
                If xs AndAlso IsIso(CStr(x)) AndAlso IsNum(y) Then Return Iso(ParseDate(x).Value.AddDays(CDbl(y)))
                If ys AndAlso IsIso(CStr(y)) AndAlso IsNum(x) Then Return Iso(ParseDate(y).Value.AddDays(CDbl(x)))
                Dim nx = ToNum(x), ny = ToNum(y)
                ' A string that is not a number, added to a number, is joined as text here
                ' (tsql('add', 'abc', 1) gives 'abc1'). SQL Server instead tries to convert the
                ' string to the number's type and raises a conversion error.
                If nx Is Nothing OrElse ny Is Nothing Then Return S(x) & S(y)
                If TypeOf nx Is Long AndAlso TypeOf ny Is Long Then Return CLng(nx) + CLng(ny)
                Return CDbl(nx) + CDbl(ny)
            Case "len"
                Dim s1 = S(a(0))
                If s1 Is Nothing Then Return DBNull.Value
                Return CLng(s1.TrimEnd(" "c).Length)
            Case "left", "right"
                Dim s1 = S(a(0))
                If s1 Is Nothing OrElse Nul(a(1)) Then Return DBNull.Value
                ' A negative length is clamped to 0 and gives an empty string, where SQL Server's
                ' LEFT and RIGHT raise an invalid-length error.
                Dim n = CInt(Math.Max(0, Math.Min(CDbl(ToNum(a(1))), s1.Length)))
                Return If(name = "left", s1.Substring(0, n), s1.Substring(s1.Length - n))
            Case "charindex"
                Dim needle = S(a(0)), hay = S(a(1))
                If needle Is Nothing OrElse hay Is Nothing Then Return DBNull.Value
                Dim st = 0
                If a.Length > 2 AndAlso Not Nul(a(2)) Then st = Math.Max(0, CInt(ToNum(a(2))) - 1)
                If st > hay.Length Then Return 0L
                Return CLng(hay.IndexOf(needle, st, StringComparison.OrdinalIgnoreCase) + 1)
            Case "str"
                If Nul(a(0)) Then Return DBNull.Value
                Dim v = CDbl(ToNum(a(0)))
                Dim ln = If(a.Length > 1, CInt(ToNum(a(1))), 10)
                Dim dec = If(a.Length > 2, CInt(ToNum(a(2))), 0)
                Dim r = Math.Round(v, Math.Min(Math.Max(dec, 0), 15), MidpointRounding.AwayFromZero).ToString("F" & Math.Max(dec, 0), Inv)
                If r.Length > ln Then Return New String("*"c, ln)
                Return r.PadLeft(ln)
            Case "space"
                If Nul(a(0)) Then Return DBNull.Value
                ' A negative count gives an empty string here, where SQL Server's SPACE returns
                ' NULL.
                Return New String(" "c, Math.Max(0, CInt(ToNum(a(0)))))
            Case "replicate"
                If Nul(a(0)) OrElse Nul(a(1)) Then Return DBNull.Value
                Dim sb As New StringBuilder
                ' A negative count gives an empty string here, since the loop never runs, where
                ' SQL Server's REPLICATE returns NULL.
                For i = 1 To CInt(ToNum(a(1))) : sb.Append(S(a(0))) : Next
                Return sb.ToString()
            Case "round"
                If Nul(a(0)) Then Return DBNull.Value
                Dim v = CDbl(ToNum(a(0)))
                Dim n = If(a.Length > 1, CInt(ToNum(a(1))), 0)
                Dim trunc = a.Length > 2 AndAlso Not Nul(a(2)) AndAlso CDbl(ToNum(a(2))) <> 0
                Dim f = Math.Pow(10, n)
                Dim r = If(trunc, Math.Truncate(v * f) / f, Math.Round(v * f, MidpointRounding.AwayFromZero) / f)
                If TypeOf a(0) Is Long Then Return CLng(r)
                Return r
            Case "floor", "ceiling"
                If Nul(a(0)) Then Return DBNull.Value
                Dim v = ToNum(a(0))
                If TypeOf v Is Long Then Return v
                Return If(name = "floor", Math.Floor(CDbl(v)), Math.Ceiling(CDbl(v)))
            Case "datepart", "datename"
                Dim d = ParseDate(a(1))
                If Not d.HasValue Then Return DBNull.Value
                Dim dv = d.Value
                Dim p = DatePartName(S(a(0)))
                If name = "datename" Then
                    If p = "m" Then Return dv.ToString("MMMM", Inv)
                    If p = "dw" Then Return dv.ToString("dddd", Inv)
                End If
                Dim r As Long
                Select Case p
                    Case "y" : r = dv.Year
                    Case "q" : r = (dv.Month - 1) \ 3 + 1
                    Case "m" : r = dv.Month
                    Case "dy" : r = dv.DayOfYear
                    Case "d" : r = dv.Day
                    Case "wk" : r = (dv.DayOfYear + CInt(New DateTime(dv.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1
                    Case "dw" : r = CInt(dv.DayOfWeek) + 1
                    Case "h" : r = dv.Hour
                    Case "n" : r = dv.Minute
                    Case "s" : r = dv.Second
                    Case "ms" : r = dv.Millisecond
                End Select
                If name = "datename" Then Return r.ToString()
                Return r
            Case "dateadd"
                Dim d = ParseDate(a(2))
                If Not d.HasValue OrElse Nul(a(1)) Then Return DBNull.Value
                Dim n = CDbl(ToNum(a(1)))
                Dim dv = d.Value
                Select Case DatePartName(S(a(0)))
                    Case "y" : dv = dv.AddYears(CInt(n))
                    Case "q" : dv = dv.AddMonths(CInt(n) * 3)
                    Case "m" : dv = dv.AddMonths(CInt(n))
                    Case "wk" : dv = dv.AddDays(7 * CInt(n))
                    Case "h" : dv = dv.AddHours(CInt(n))
                    Case "n" : dv = dv.AddMinutes(CInt(n))
                    Case "s" : dv = dv.AddSeconds(CInt(n))
                    Case "ms" : dv = dv.AddMilliseconds(CInt(n))
                    Case Else : dv = dv.AddDays(CInt(Math.Truncate(n)))
                End Select
                Return Iso(dv)
            Case "datediff"
                Dim d1 = ParseDate(a(1)), d2 = ParseDate(a(2))
                If Not d1.HasValue OrElse Not d2.HasValue Then Return DBNull.Value
                Dim x = d1.Value, y = d2.Value
                Select Case DatePartName(S(a(0)))
                    Case "y" : Return CLng(y.Year - x.Year)
                    Case "q" : Return CLng((y.Year * 4 + (y.Month - 1) \ 3) - (x.Year * 4 + (x.Month - 1) \ 3))
                    Case "m" : Return CLng((y.Year * 12 + y.Month) - (x.Year * 12 + x.Month))
                    Case "wk" : Return CLng(Math.Floor((y.Date.AddDays(-CInt(y.DayOfWeek)) - x.Date.AddDays(-CInt(x.DayOfWeek))).TotalDays / 7))
                    Case "h" : Return CLng((New DateTime(y.Year, y.Month, y.Day, y.Hour, 0, 0) - New DateTime(x.Year, x.Month, x.Day, x.Hour, 0, 0)).TotalHours)
                    Case "n" : Return CLng((New DateTime(y.Year, y.Month, y.Day, y.Hour, y.Minute, 0) - New DateTime(x.Year, x.Month, x.Day, x.Hour, x.Minute, 0)).TotalMinutes)
                    ' Whole elapsed seconds are counted, not the second boundaries that SQL
                    ' Server's DATEDIFF counts. From 10:00:00.900 to 10:00:01.100, TotalSeconds is
                    ' 0.2, so this gives 0 where SQL Server gives 1.
                    Case "s" : Return CLng(Math.Floor((y - x).TotalSeconds))
                    Case "ms" : Return CLng((y - x).TotalMilliseconds)
                    Case Else : Return CLng((y.Date - x.Date).TotalDays)
                End Select
            Case "todate"
                ' CONVERT(datetime, x [, style]); tsql('todate', x, style, dateonly)
                If Nul(a(0)) Then Return DBNull.Value
                Dim st = If(a.Length > 1 AndAlso Not Nul(a(1)), CInt(ToNum(a(1))), 0)
                Dim d = If(st <> 0, ParseDateStyle(a(0), st), ParseDate(a(0)))
                ' A string that no format here can read gives NULL, where SQL Server's CONVERT to
                ' datetime raises a conversion error.
                If Not d.HasValue Then Return DBNull.Value
                Dim dv = d.Value
                If a.Length > 2 AndAlso Not Nul(a(2)) AndAlso CDbl(ToNum(a(2))) <> 0 Then dv = dv.Date
                Return Iso(dv)
            Case "isdate"
                If Nul(a(0)) Then Return 0L
                Return If(ParseDate(a(0)).HasValue, 1L, 0L)
            Case "varchar"
                ' CONVERT(varchar(n), x [, style]); tsql('varchar', x, style, n)
                If Nul(a(0)) Then Return DBNull.Value
                Dim st = If(a.Length > 1 AndAlso Not Nul(a(1)), CInt(ToNum(a(1))), -1)
                Dim n = If(a.Length > 2 AndAlso Not Nul(a(2)), CInt(ToNum(a(2))), 30)
                Dim r As String
                If TypeOf a(0) Is String AndAlso IsIso(CStr(a(0))) Then
                    r = FormatDate(ParseDate(a(0)).Value, If(st < 0, 0, st))
                ElseIf a.Length > 3 AndAlso Not Nul(a(3)) AndAlso ToNum(a(0)) IsNot Nothing Then
                    ' a decimal: as many places as its scale
                    r = CDec(CDbl(ToNum(a(0)))).ToString("F" & CInt(ToNum(a(3))), Inv)
                Else
                    r = S(a(0))
                End If
                If n > 0 AndAlso r.Length > n Then r = r.Substring(0, n)
                Return r
            Case "int"
                If Nul(a(0)) Then Return DBNull.Value
                If TypeOf a(0) Is String AndAlso IsIso(CStr(a(0))) Then Return CLng(Math.Floor((ParseDate(a(0)).Value - New DateTime(1900, 1, 1)).TotalDays))
                Dim v = ToNum(a(0))
                ' A string that is not a number gives NULL here, and in the numeric, float and bit
                ' cases below, where SQL Server's CONVERT raises a conversion error.
                If v Is Nothing Then Return DBNull.Value
                If TypeOf v Is Long Then Return v
                Return CLng(Math.Truncate(CDbl(v)))
            Case "numeric"
                If Nul(a(0)) Then Return DBNull.Value
                Dim v = ToNum(a(0))
                If v Is Nothing Then Return DBNull.Value
                Dim sc = If(a.Length > 1 AndAlso Not Nul(a(1)), CInt(ToNum(a(1))), 0)
                Dim r = Math.Round(CDbl(v), sc, MidpointRounding.AwayFromZero)
                If sc = 0 Then Return CLng(r)
                Return r
            Case "float"
                If Nul(a(0)) Then Return DBNull.Value
                Dim v = ToNum(a(0))
                If v Is Nothing Then Return DBNull.Value
                Return CDbl(v)
            Case "bit"
                If Nul(a(0)) Then Return DBNull.Value
                Dim sv = S(a(0)).Trim().ToLowerInvariant()
                If sv = "true" Then Return 1L
                If sv = "false" Then Return 0L
                Dim v = ToNum(a(0))
                If v Is Nothing Then Return DBNull.Value
                Return If(CDbl(v) <> 0, 1L, 0L)
            Case "isnumeric"
                If Nul(a(0)) Then Return 0L
                If IsNum(a(0)) Then Return 1L
                ' Strings such as '$' or '1,000' give 0 here, because ToNum parses only plain
                ' integers and floats, while SQL Server's ISNUMERIC returns 1 for them.
                Return If(ToNum(a(0)) IsNot Nothing AndAlso S(a(0)).Trim() <> "", 1L, 0L)
            Case "readfile"
                Dim p = S(a(0))
                If p Is Nothing Then Return DBNull.Value
                p = p.Replace("\", "/")
                If Not File.Exists(p) Then Return DBNull.Value
                Return File.ReadAllBytes(p)
            Case "rulebad"
                ' tsql('rulebad', value, item1, item2 ...): 1 when the value is outside the list
                If Nul(a(0)) Then Return 0L
                Dim v = S(a(0)).TrimEnd(" "c)
                For i = 1 To a.Length - 1
                    If Not Nul(a(i)) AndAlso String.Equals(v, S(a(i)).TrimEnd(" "c), StringComparison.OrdinalIgnoreCase) Then Return 0L
                Next
                Return 1L
        End Select
        Return DBNull.Value
    End Function
End Module

<SqliteFunction(Name:="tsql", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class TsqlFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Try
            Dim rest(Math.Max(0, args.Length - 2)) As Object
            If args.Length > 1 Then Array.Copy(args, 1, rest, 0, args.Length - 1)
            Return SqlFunctions.Evaluate(CStr(args(0)), rest)
        Catch ex As Exception
            Return DBNull.Value
        End Try
    End Function
End Class

' NOCASE, as SQL Server's default collation compares: case-insensitive (ASCII letters, as SQLite's own NOCASE)
' and blind to trailing spaces ('TRANS ' = 'trans'); it replaces SQLite's NOCASE on every connection.
<SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
Public Class TsqlCollation
    Inherits SqliteFunction
    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        Return String.CompareOrdinal(Fold(param1), Fold(param2))
    End Function
    Private Shared Function Fold(s As String) As String
        If s Is Nothing Then Return ""
        Dim b As New StringBuilder(s.TrimEnd(" "c))
        For i = 0 To b.Length - 1
            ' Only A to Z are folded, so 'É' and 'é' stay different, while SQL Server's
            ' case-insensitive collations also fold accented and other non-ASCII letters.
            If b(i) >= "A"c AndAlso b(i) <= "Z"c Then b(i) = ChrW(AscW(b(i)) + 32)
        Next
        Return b.ToString()
    End Function
End Class
