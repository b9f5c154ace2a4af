' Stands in for SQL Server's built-in functions and type conversions: T-SQL functions SQLite
' lacks, registered on each SQLite connection, and the value conversions used for
' variables, parameters and results (session date format mdy, us_english names).
Imports System.Globalization
Imports Microsoft.Data.Sqlite

Public Module Conv
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public ReadOnly US As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    Public Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Public Function DateText(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
    End Function

    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyyMMdd", "yyyy-MM-dd HH:mm", "M/d/yyyy", "M/d/yyyy H:mm:ss",
        "M/d/yyyy h:mm:ss tt", "M-d-yyyy", "MMM d yyyy", "MMM d yyyy h:mmtt", "d MMM yyyy", "MMMM d, yyyy"}

    Public Function ToDate(v As Object) As Date?
        If IsNull(v) Then Return Nothing
        If TypeOf v Is Date Then Return CType(v, Date)
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer Then Return New Date(1900, 1, 1).AddDays(CDbl(v))
        Dim s = System.Text.RegularExpressions.Regex.Replace(v.ToString().Trim(), "\s+", " ")
        Dim d As Date
        Dim ts As TimeSpan
        If System.Text.RegularExpressions.Regex.IsMatch(s, "^\d{1,2}:\d\d(:\d\d(\.\d+)?)?$") AndAlso TimeSpan.TryParse(s, Inv, ts) Then Return New Date(1900, 1, 1).Add(ts)
        If Date.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If Date.TryParse(s, US, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Return Nothing
    End Function

    Public Function ToNum(v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return v
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CDbl(v)
        Dim s = v.ToString().Trim()
        If s = "" Then Return 0L
        Dim l As Long, d As Double
        If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then Return l
        If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
        If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1L
        If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0L
        Throw New SqlError(245, "Conversion failed when converting the varchar value '" & s & "' to data type int.")
    End Function

    Public Function NumText(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.###############", Inv)
        Return Convert.ToString(v, Inv)
    End Function

    ''' <summary>Base name, precision/length and scale of a T-SQL type name.</summary>
    Public Function ParseType(typeName As String, ByRef p As Integer, ByRef s As Integer) As String
        Dim t = typeName.Trim().ToLowerInvariant().Replace("[", "").Replace("]", "")
        p = -1 : s = 0
        Dim m = System.Text.RegularExpressions.Regex.Match(t, "^([a-z0-9_ ]+?)\s*(?:\(\s*(max|-?\d+)\s*(?:,\s*(\d+)\s*)?\))?$")
        If Not m.Success Then Return t
        Dim b = m.Groups(1).Value.Trim()
        If m.Groups(2).Success Then p = If(m.Groups(2).Value = "max", -1, CInt(m.Groups(2).Value))
        If m.Groups(3).Success Then s = CInt(m.Groups(3).Value)
        Dim u = System.Text.RegularExpressions.Regex.Match(b, "^(decimal|numeric)_(\d+)_(\d+)$")
        If u.Success Then b = u.Groups(1).Value : p = CInt(u.Groups(2).Value) : s = CInt(u.Groups(3).Value)
        If (b = "decimal" OrElse b = "numeric") AndAlso p < 0 Then p = 18
        If b = "money" OrElse b = "smallmoney" Then s = 4
        Return b
    End Function

    Public Function IsCharType(b As String) As Boolean
        Return b.Contains("char") OrElse b = "text" OrElse b = "ntext" OrElse b = "sysname" OrElse b = "uniqueidentifier" OrElse b = "xml"
    End Function

    Public Function IsDateType(b As String) As Boolean
        Return b.StartsWith("date") OrElse b = "smalldatetime" OrElse b = "time"
    End Function

    ''' <summary>Converts a value to a T-SQL type, as SQLite-storable .NET value.</summary>
    Public Function Coerce(v As Object, typeName As String, Optional style As Integer = -1) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim p, s As Integer
        Dim b = ParseType(typeName, p, s)
        If TypeOf v Is Date Then v = DateText(CType(v, Date))
        If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then v = CDbl(v)
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then v = CLng(v)
        Select Case b
            Case "int", "integer", "bigint", "smallint", "tinyint"
                ' In SQL Server, CAST('1.5' AS int) and CAST('true' AS int) raise error 245; here
                ' ToNum accepts both, and this case truncates 1.5 to 1 and gives 1 for 'true'.
                Dim n = ToNum(v)
                Return If(TypeOf n Is Double, CLng(Math.Truncate(CDbl(n))), n)
            Case "bit"
                Dim n = ToNum(v)
                Return If(CDbl(n) <> 0, 1L, 0L)
            Case "decimal", "numeric", "money", "smallmoney"
                ' Stored as a Double with no precision check, whereas SQL Server's decimal keeps
                ' up to 38 exact digits and raises an arithmetic overflow when a value exceeds the
                ' precision.
                Return Math.Round(CDbl(ToNum(v)), Math.Min(s, 15), MidpointRounding.AwayFromZero)
            Case "float", "real", "double"
                Return CDbl(ToNum(v))
            Case "time"
                Dim d = ToDate(v)
                If d Is Nothing Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
                ' Fractional seconds are dropped here, whereas SQL Server's time type keeps up to
                ' seven fractional digits.
                Return d.Value.ToString("HH:mm:ss", Inv)
            Case "datetime", "date", "smalldatetime", "datetime2", "datetimeoffset"
                Dim d = ToDate(v)
                If d Is Nothing Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
                ' The text has whole seconds only, so datetime loses the milliseconds SQL Server
                ' keeps, and smalldatetime is not rounded to the minute.
                Return DateText(If(b = "date", d.Value.Date, d.Value))
            Case "varbinary", "binary", "image"
                If TypeOf v Is Byte() Then Return v
                ' Always UTF-16 here, whereas SQL Server converts varchar to single-byte code-page
                ' bytes and only nvarchar to UTF-16.
                Return System.Text.Encoding.Unicode.GetBytes(v.ToString())
            Case Else
                Dim txt As String
                If TypeOf v Is String Then
                    txt = CStr(v)
                    If style >= 0 Then
                        Dim d = ToDate(txt)
                        If d IsNot Nothing Then txt = DateStyle(d.Value, style)
                    End If
                ElseIf TypeOf v Is Byte() Then
                    txt = System.Text.Encoding.Unicode.GetString(CType(v, Byte()))
                Else
                    txt = NumText(v)
                End If
                ' char(n) is not padded with spaces here, and a type given no length is not cut at
                ' 30 characters as SQL Server's CONVERT does.
                If IsCharType(b) AndAlso p > 0 AndAlso txt.Length > p Then txt = txt.Substring(0, p)
                Return txt
        End Select
    End Function

    Public Function DateStyle(d As Date, style As Integer) As String
        Select Case style
            Case 101 : Return d.ToString("MM/dd/yyyy", Inv)
            Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
            Case 104 : Return d.ToString("dd.MM.yyyy", Inv)
            Case 105 : Return d.ToString("dd-MM-yyyy", Inv)
            Case 106 : Return d.ToString("dd MMM yyyy", Inv)
            Case 107 : Return d.ToString("MMM dd, yyyy", Inv)
            Case 108 : Return d.ToString("HH:mm:ss", Inv)
            Case 110 : Return d.ToString("MM-dd-yyyy", Inv)
            Case 111 : Return d.ToString("yyyy/MM/dd", Inv)
            Case 112 : Return d.ToString("yyyyMMdd", Inv)
            Case 120, 20 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 121, 21, 126 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 1 : Return d.ToString("MM/dd/yy", Inv)
            Case 3 : Return d.ToString("dd/MM/yy", Inv)
            ' The day and hour get no padding here ("Jan 1 2020 1:00AM"), whereas SQL Server's
            ' default style pads each to two characters ("Jan  1 2020  1:00AM"); unlisted styles
            ' such as 102 also land here.
            Case Else : Return d.ToString("MMM d yyyy h:mmtt", Inv).Replace(" ", "  ").Replace("  ", " ")
        End Select
    End Function

    Private Function Part(p As Object) As String
        Select Case p.ToString().Trim().ToLowerInvariant()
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
            ' An unknown date part falls back to milliseconds, whereas SQL Server rejects it.
            Case Else : Return "ms"
        End Select
    End Function

    Public Function DatePart(p As Object, d As Date) As Long
        Select Case Part(p)
            Case "y" : Return d.Year
            Case "q" : Return (d.Month + 2) \ 3
            Case "m" : Return d.Month
            Case "dy" : Return d.DayOfYear
            Case "d" : Return d.Day
            Case "wk" : Return US.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
            Case "dw" : Return CInt(d.DayOfWeek) + 1
            Case "h" : Return d.Hour
            Case "n" : Return d.Minute
            Case "s" : Return d.Second
            Case Else : Return d.Millisecond
        End Select
    End Function

    Public Function DateAdd(p As Object, n As Double, d As Date) As Date
        Select Case Part(p)
            Case "y" : Return d.AddYears(CInt(n))
            Case "q" : Return d.AddMonths(CInt(n) * 3)
            Case "m" : Return d.AddMonths(CInt(n))
            Case "d", "dy", "dw" : Return d.AddDays(CInt(n))
            Case "wk" : Return d.AddDays(CInt(n) * 7)
            Case "h" : Return d.AddHours(CInt(n))
            Case "n" : Return d.AddMinutes(CInt(n))
            Case "s" : Return d.AddSeconds(CInt(n))
            Case Else : Return d.AddMilliseconds(n)
        End Select
    End Function

    Public Function DateDiff(p As Object, a As Date, b As Date) As Long
        Select Case Part(p)
            Case "y" : Return b.Year - a.Year
            Case "q" : Return (b.Year - a.Year) * 4 + (b.Month + 2) \ 3 - (a.Month + 2) \ 3
            Case "m" : Return (b.Year - a.Year) * 12 + b.Month - a.Month
            Case "d", "dy", "dw" : Return CLng((b.Date - a.Date).TotalDays)
            Case "wk" : Return CLng(Math.Floor((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays / 7))
            ' This counts elapsed hours, rounded, whereas SQL Server counts the boundaries
            ' crossed, so 10:59 to 11:01 gives 1 there and 0 here; minutes, seconds and
            ' milliseconds behave the same way.
            Case "h" : Return CLng((b - a).TotalHours)
            Case "n" : Return CLng((b - a).TotalMinutes)
            Case "s" : Return CLng((b - a).TotalSeconds)
            Case Else : Return CLng((b - a).TotalMilliseconds)
        End Select
    End Function
End Module

Public Module Builtins
    Private Sub F(c As SqliteConnection, name As String, fn As Func(Of Object(), Object), Optional det As Boolean = True)
        c.CreateFunction(Of Object)(name, fn, det)
    End Sub

    Private Function D(a As Object(), i As Integer) As Date?
        Return If(i < a.Length, ToDate(a(i)), Nothing)
    End Function

    ''' <summary>Registers the T-SQL built-ins on a connection of the engine.</summary>
    Public Sub Register(c As SqliteConnection, e As Engine)
        F(c, "tsql_add", Function(a)
                             Dim x = a(0), y = a(1)
                             If IsNull(x) OrElse IsNull(y) Then Return DBNull.Value
                             If TypeOf x Is Byte() AndAlso TypeOf y Is Byte() Then Return CType(x, Byte()).Concat(CType(y, Byte())).ToArray()
                             Dim xs = TypeOf x Is String, ys = TypeOf y Is String
                             If xs AndAlso ys Then Return CStr(x) & CStr(y)
                             If xs OrElse ys Then
                                 Dim sv = CStr(If(xs, x, y))
                                 Dim dd As Double
                                 ' SQL Server raises a conversion error for 'abc' + 1; here the
                                 ' number is appended as text, giving "abc1".
                                 If Not Double.TryParse(sv.Trim(), NumberStyles.Float, Inv, dd) Then Return If(xs, sv & NumText(y), NumText(x) & sv)
                             End If
                             Dim nx = ToNum(x), ny = ToNum(y)
                             If TypeOf nx Is Long AndAlso TypeOf ny Is Long Then Return CLng(nx) + CLng(ny)
                             Return CDbl(nx) + CDbl(ny)
                         End Function)
        F(c, "tsql_convert", Function(a) Coerce(a(1), CStr(a(0)), If(a.Length > 2 AndAlso Not IsNull(a(2)), CInt(ToNum(a(2))), -1)))
        F(c, "tsql_len", Function(a) If(IsNull(a(0)), CObj(DBNull.Value), CLng(If(TypeOf a(0) Is String, CStr(a(0)), NumText(a(0))).TrimEnd(" "c).Length)))
        F(c, "tsql_charindex", Function(a)
                                   If IsNull(a(0)) OrElse IsNull(a(1)) Then Return DBNull.Value
                                   Dim st = If(a.Length > 2, Math.Max(0, CInt(ToNum(a(2))) - 1), 0)
                                   Dim hay = a(1).ToString()
                                   If st > hay.Length Then Return 0L
                                   Return CLng(hay.IndexOf(a(0).ToString(), st, StringComparison.OrdinalIgnoreCase) + 1)
                               End Function)
        F(c, "tsql_getdate", Function(a) DateText(Date.Now), False)
        F(c, "tsql_newid", Function(a) Guid.NewGuid().ToString().ToUpperInvariant(), False)
        F(c, "tsql_left", Function(a) If(IsNull(a(0)), CObj(DBNull.Value), Convert.ToString(a(0), Inv).Substring(0, Math.Min(CInt(ToNum(a(1))), Convert.ToString(a(0), Inv).Length))))
        F(c, "tsql_right", Function(a)
                               If IsNull(a(0)) Then Return DBNull.Value
                               Dim s = Convert.ToString(a(0), Inv), n = Math.Min(CInt(ToNum(a(1))), s.Length)
                               Return s.Substring(s.Length - n)
                           End Function)
        F(c, "tsql_space", Function(a) New String(" "c, CInt(ToNum(a(0)))))
        F(c, "tsql_replicate", Function(a) If(IsNull(a(0)), CObj(DBNull.Value), String.Concat(Enumerable.Repeat(a(0).ToString(), CInt(ToNum(a(1)))))))
        F(c, "tsql_ceiling", Function(a) If(IsNull(a(0)), CObj(DBNull.Value), Math.Ceiling(CDbl(ToNum(a(0))))))
        F(c, "tsql_floor", Function(a) If(IsNull(a(0)), CObj(DBNull.Value), Math.Floor(CDbl(ToNum(a(0))))))
        F(c, "tsql_round", Function(a)
                               If IsNull(a(0)) Then Return DBNull.Value
                               Dim n = ToNum(a(0)), dg = If(a.Length > 1, CInt(ToNum(a(1))), 0)
                               If a.Length > 2 AndAlso CDbl(ToNum(a(2))) <> 0 Then
                                   Dim f = Math.Pow(10, dg)
                                   Return Math.Truncate(CDbl(n) * f) / f
                               End If
                               If TypeOf n Is Long AndAlso dg >= 0 Then Return n
                               If dg >= 0 Then Return Math.Round(CDbl(n), Math.Min(dg, 15), MidpointRounding.AwayFromZero)
                               Dim p = Math.Pow(10, -dg)
                               Return Math.Round(CDbl(n) / p, MidpointRounding.AwayFromZero) * p
                           End Function)
        F(c, "STR", Function(a)
                        If IsNull(a(0)) Then Return DBNull.Value
                        Dim ln = If(a.Length > 1, CInt(ToNum(a(1))), 10), dc = If(a.Length > 2, CInt(ToNum(a(2))), 0)
                        Dim s = Math.Round(CDbl(ToNum(a(0))), dc, MidpointRounding.AwayFromZero).ToString("F" & dc, Inv)
                        Return If(s.Length > ln, New String("*"c, ln), s.PadLeft(ln))
                    End Function)
        F(c, "DATENAME", Function(a)
                             Dim d0 = D(a, 1)
                             If d0 Is Nothing Then Return DBNull.Value
                             Select Case a(0).ToString().ToLowerInvariant()
                                 Case "month", "mm", "m" : Return d0.Value.ToString("MMMM", US)
                                 Case "weekday", "dw" : Return d0.Value.ToString("dddd", US)
                                 Case Else : Return DatePart(a(0), d0.Value).ToString(Inv)
                             End Select
                         End Function)
        F(c, "DATEPART", Function(a) If(D(a, 1) Is Nothing, CObj(DBNull.Value), DatePart(a(0), D(a, 1).Value)))
        F(c, "YEAR", Function(a) If(D(a, 0) Is Nothing, CObj(DBNull.Value), CLng(D(a, 0).Value.Year)))
        F(c, "MONTH", Function(a) If(D(a, 0) Is Nothing, CObj(DBNull.Value), CLng(D(a, 0).Value.Month)))
        F(c, "DAY", Function(a) If(D(a, 0) Is Nothing, CObj(DBNull.Value), CLng(D(a, 0).Value.Day)))
        F(c, "EOMONTH", Function(a)
                            Dim d0 = D(a, 0)
                            If d0 Is Nothing Then Return DBNull.Value
                            Dim m = New Date(d0.Value.Year, d0.Value.Month, 1).AddMonths(1 + If(a.Length > 1, CInt(ToNum(a(1))), 0)).AddDays(-1)
                            ' Returns date-and-time text ending in 00:00:00, whereas SQL Server's
                            ' EOMONTH returns a date.
                            Return DateText(m)
                        End Function)
        F(c, "DATEADD", Function(a) If(D(a, 2) Is Nothing OrElse IsNull(a(1)), CObj(DBNull.Value), DateText(DateAdd(a(0), CDbl(ToNum(a(1))), D(a, 2).Value))))
        F(c, "DATEDIFF", Function(a) If(D(a, 1) Is Nothing OrElse D(a, 2) Is Nothing, CObj(DBNull.Value), DateDiff(a(0), D(a, 1).Value, D(a, 2).Value)))
        F(c, "ISNUMERIC", Function(a)
                              Dim dd As Double
                              ' Stricter than SQL Server, where ISNUMERIC also gives 1 for strings
                              ' such as '$' or '1,000'.
                              Return If(Not IsNull(a(0)) AndAlso Double.TryParse(Convert.ToString(a(0), Inv).Trim(), NumberStyles.Float, Inv, dd), 1L, 0L)
                          End Function)
        ' Always "dbo" here, whatever schema id is passed.
        F(c, "SCHEMA_NAME", Function(a) "dbo")
        F(c, "DB_NAME", Function(a) e.DbName, False)
        F(c, "OBJECT_ID", Function(a) e.ObjectId(If(IsNull(a(0)), Nothing, CStr(a(0))), If(a.Length > 1 AndAlso Not IsNull(a(1)), CStr(a(1)), Nothing)), False)
        F(c, "tsql_typename", Function(a)
                                  Dim p, s As Integer
                                  Dim b = ParseType(If(IsNull(a(0)), "", a(0).ToString()), p, s)
                                  Return If(b = "integer", "int", b)
                              End Function)
    End Sub
End Module
