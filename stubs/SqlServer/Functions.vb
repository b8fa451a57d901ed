' Stand-in for Microsoft SQL Server: the T-SQL built-in functions, served as SQLite functions.
Imports System.Globalization
Imports Microsoft.Data.Sqlite

' One T-SQL function: the SQLite function that serves it and the rule for its result type
' (a type name, or arg1/arg2 = the type of that argument, num = numeric type of arg1).
Public Class FnDef
  Public Target As String, Result As String
  Sub New(target As String, result As String)
    Me.Target = target : Me.Result = result
  End Sub
End Class

''' <summary>
''' In Map, SYSDATETIME is typed datetime, not datetime2 as in SQL Server. IDENT_CURRENT goes to
''' last_insert_rowid, so it gives this connection's last inserted rowid whatever table it names,
''' while SQL Server gives that table's last identity from any session.
''' </summary>
Public Module Functions
  ' T-SQL name -> SQLite function. Add a line here (and a Reg below when it is not an SQLite built-in) to grow it.
  Public ReadOnly Map As New Dictionary(Of String, FnDef)(StringComparer.OrdinalIgnoreCase) From {
    {"isnull", New FnDef("ifnull", "arg1")}, {"coalesce", New FnDef("coalesce", "arg1")},
    {"len", New FnDef("t_len", "int")}, {"datalength", New FnDef("t_datalength", "int")},
    {"getdate", New FnDef("t_getdate", "datetime")}, {"sysdatetime", New FnDef("t_getdate", "datetime")},
    {"getutcdate", New FnDef("t_getutcdate", "datetime")}, {"current_timestamp", New FnDef("t_getdate", "datetime")},
    {"isnumeric", New FnDef("t_isnumeric", "int")}, {"isdate", New FnDef("t_isdate", "int")},
    {"round", New FnDef("t_round", "num")}, {"floor", New FnDef("t_floor", "num0")}, {"ceiling", New FnDef("t_ceiling", "num0")},
    {"abs", New FnDef("t_abs", "num")}, {"sign", New FnDef("t_sign", "num")}, {"power", New FnDef("t_power", "num")},
    {"sqrt", New FnDef("t_sqrt", "float")}, {"square", New FnDef("t_square", "float")}, {"exp", New FnDef("t_exp", "float")},
    {"log", New FnDef("t_log", "float")}, {"log10", New FnDef("t_log10", "float")}, {"pi", New FnDef("t_pi", "float")},
    {"rand", New FnDef("t_rand", "float")}, {"newid", New FnDef("t_newid", "uniqueidentifier")},
    {"charindex", New FnDef("t_charindex", "int")}, {"patindex", New FnDef("t_patindex", "int")},
    {"substring", New FnDef("t_substring", "str1")}, {"left", New FnDef("t_left", "str1")}, {"right", New FnDef("t_right", "str1")},
    {"ltrim", New FnDef("t_ltrim", "str1")}, {"rtrim", New FnDef("t_rtrim", "str1")}, {"trim", New FnDef("t_trim", "str1")},
    {"upper", New FnDef("t_upper", "str1")}, {"lower", New FnDef("t_lower", "str1")}, {"replace", New FnDef("t_replace", "varchar(8000)")},
    {"replicate", New FnDef("t_replicate", "varchar(8000)")}, {"space", New FnDef("t_space", "varchar(8000)")},
    {"reverse", New FnDef("t_reverse", "str1")}, {"stuff", New FnDef("t_stuff", "varchar(8000)")},
    {"char", New FnDef("t_char", "char(1)")}, {"nchar", New FnDef("t_char", "nchar(1)")}, {"ascii", New FnDef("t_ascii", "int")},
    {"unicode", New FnDef("t_ascii", "int")}, {"str", New FnDef("t_str", "varchar(10)")}, {"concat", New FnDef("t_concat", "varchar(8000)")},
    {"datediff", New FnDef("t_datediff", "int")}, {"dateadd", New FnDef("t_dateadd", "datetime")},
    {"datepart", New FnDef("t_datepart", "int")}, {"datename", New FnDef("t_datename", "nvarchar(30)")},
    {"year", New FnDef("t_year", "int")}, {"month", New FnDef("t_month", "int")}, {"day", New FnDef("t_day", "int")},
    {"eomonth", New FnDef("t_eomonth", "date")},
    {"scope_identity", New FnDef("last_insert_rowid", "decimal(38,0)")}, {"ident_current", New FnDef("last_insert_rowid", "decimal(38,0)")},
    {"count", New FnDef("count", "int")}, {"count_big", New FnDef("count", "bigint")}, {"sum", New FnDef("sum", "sum")},
    {"avg", New FnDef("avg", "avg")}, {"min", New FnDef("min", "arg1")}, {"max", New FnDef("max", "arg1")},
    {"row_number", New FnDef("row_number", "bigint")}, {"rank", New FnDef("rank", "bigint")}, {"dense_rank", New FnDef("dense_rank", "bigint")}
  }

  ReadOnly TypeCache As New Concurrent.ConcurrentDictionary(Of String, SqlType)
  Function TypeOfName(s As String) As SqlType
    Return TypeCache.GetOrAdd(If(s, ""), Function(x) SqlType.Parse(x, 30))
  End Function

  Function Nul(v As Object) As Boolean
    Return v Is Nothing OrElse TypeOf v Is DBNull
  End Function
  Function Txt(v As Object) As String
    Return If(Nul(v), Nothing, Conv.ToText(v, Nothing))
  End Function
  Function Int(v As Object) As Integer
    Return CInt(Math.Truncate(Conv.ToDbl(v).Value))
  End Function

  ' SQL Server's default collation: case-insensitive, trailing spaces ignored.
  Function Collate(a As String, b As String) As Integer
    Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), Conv.Inv, CompareOptions.IgnoreCase)
  End Function

  Sub Reg(c As SqliteConnection, name As String, f As Func(Of Object(), Object), Optional det As Boolean = True)
    c.CreateFunction(Of Object)(name, Function(a As Object()) f(a), det)
  End Sub

  ' A function that gives NULL when its first argument is NULL.
  Sub Reg1(c As SqliteConnection, name As String, f As Func(Of Object(), Object))
    Reg(c, name, Function(a) If(a.Length > 0 AndAlso Nul(a(0)), Nothing, f(a)))
  End Sub

  Function Part(p As Object) As String
    Select Case CStr(p).Trim("'"c, " "c).ToLowerInvariant()
      Case "year", "yy", "yyyy" : Return "y"
      Case "quarter", "qq", "q" : Return "q"
      Case "month", "mm", "m" : Return "m"
      Case "dayofyear", "dy", "y" : Return "dy"
      Case "day", "dd", "d" : Return "d"
      Case "week", "wk", "ww" : Return "wk"
      Case "weekday", "dw", "w" : Return "dw"
      Case "hour", "hh" : Return "h"
      Case "minute", "mi", "n" : Return "mi"
      Case "second", "ss", "s" : Return "s"
      Case "millisecond", "ms" : Return "ms"
    End Select
    ' Microsecond, nanosecond, iso_week and the time-zone parts, which SQL Server accepts, are not
    ' mapped here, so they end in error 155.
    Throw New SqlError(155, $"'{p}' is not a recognized datepart option.")
  End Function

  Function DatePart(p As String, d As DateTime) As Long
    Select Case p
      Case "y" : Return d.Year
      Case "q" : Return (d.Month - 1) \ 3 + 1
      Case "m" : Return d.Month
      Case "dy" : Return d.DayOfYear
      Case "d" : Return d.Day
      ' Weeks always start on Sunday. SQL Server follows SET DATEFIRST, and this matches only its
      ' us_english default of 7. The same holds for "dw", where Sunday is 1.
      Case "wk" : Return (d.DayOfYear + CInt(New DateTime(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1
      Case "dw" : Return CInt(d.DayOfWeek) + 1
      Case "h" : Return d.Hour
      Case "mi" : Return d.Minute
      Case "s" : Return d.Second
    End Select
    Return d.Millisecond
  End Function

  Function DateDiff(p As String, a As DateTime, b As DateTime) As Long
    Select Case p
      Case "y" : Return b.Year - a.Year
      Case "q" : Return (b.Year * 4 + (b.Month - 1) \ 3) - (a.Year * 4 + (a.Month - 1) \ 3)
      Case "m" : Return (b.Year * 12 + b.Month) - (a.Year * 12 + a.Month)
      Case "d", "dy", "dw" : Return CLng((b.Date - a.Date).TotalDays)
      Case "wk"
        Dim sun = New DateTime(1899, 12, 31)
        Return CLng(Math.Floor((b.Date - sun).TotalDays / 7)) - CLng(Math.Floor((a.Date - sun).TotalDays / 7))
      Case "h" : Return CLng(Math.Floor((b - a.Date).TotalHours) - Math.Floor((a - a.Date).TotalHours))
      Case "mi" : Return CLng(Math.Floor((b - a.Date).TotalMinutes) - Math.Floor((a - a.Date).TotalMinutes))
      Case "s" : Return CLng(Math.Floor((b - a.Date).TotalSeconds) - Math.Floor((a - a.Date).TotalSeconds))
    End Select
    Return CLng((b - a).TotalMilliseconds)
  End Function

  Function DateAdd(p As String, n As Double, d As DateTime) As DateTime
    Dim k = CInt(Math.Truncate(n))
    Select Case p
      Case "y" : Return d.AddYears(k)
      Case "q" : Return d.AddMonths(3 * k)
      Case "m" : Return d.AddMonths(k)
      Case "d", "dy", "dw" : Return d.AddDays(k)
      Case "wk" : Return d.AddDays(7 * k)
      Case "h" : Return d.AddHours(k)
      Case "mi" : Return d.AddMinutes(k)
      Case "s" : Return d.AddSeconds(k)
    End Select
    Return d.AddMilliseconds(k)
  End Function

  Function IsNumeric(v As Object) As Long
    If Nul(v) Then Return 0
    If TypeOf v Is Long OrElse TypeOf v Is Double Then Return 1
    Dim s = CStr(v).Trim(), r As Double
    If s = "" OrElse s = "." OrElse s = "+" OrElse s = "-" Then Return If(s = "", 0, 1)
    If s.StartsWith("$") Then s = s.Substring(1)
    ' Money takes thousands separators and float an exponent, but neither takes both.
    Return If(Double.TryParse(s, NumberStyles.Float Or If(s.ToUpper().Contains("E"), NumberStyles.None, NumberStyles.AllowThousands), Conv.Inv, r), 1, 0)
  End Function

  Function DoRound(v As Object, n As Integer, trunc As Boolean) As Object
    If TypeOf v Is Long Then
      If n >= 0 Then Return v
      Dim m = CLng(Math.Pow(10, -n)), x = CLng(v)
      Return If(trunc, x \ m * m, CLng(Conv.RoundDec(x, n)))
    End If
    Dim d = Conv.ToDbl(v).Value
    If trunc Then
      Dim f = Math.Pow(10, n)
      Return Math.Truncate(d * f) / f
    End If
    Return Conv.RoundDec(d, n)
  End Function

  Function Add(a As Object, b As Object) As Object
    If Nul(a) OrElse Nul(b) Then Return Nothing
    If TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
    If TypeOf a Is String AndAlso Conv.IsIso(CStr(a)) AndAlso Not TypeOf b Is String Then Return Conv.Iso(Conv.ToDate(a).Value.AddDays(Conv.ToDbl(b).Value))
    Dim x = Conv.ToNum(a), y = Conv.ToNum(b)
    If TypeOf x Is Long AndAlso TypeOf y Is Long Then Return CLng(x) + CLng(y)
    Return CDbl(x) + CDbl(y)
  End Function

  Function Substr(s As String, start As Integer, len As Integer) As String
    If len < 0 Then Throw New SqlError(537, "Invalid length parameter passed to the LEFT or SUBSTRING function.")
    Dim e = start + len ' exclusive, 1-based
    Dim b = Math.Max(start, 1)
    If e <= b OrElse b > s.Length Then Return ""
    Return s.Substring(b - 1, Math.Min(e, s.Length + 1) - b)
  End Function

  Sub Register(c As SqliteConnection)
    c.CreateCollation("TSQL", AddressOf Collate)
    Reg1(c, "t_len", Function(a) CLng(Txt(a(0)).TrimEnd(" "c).Length))
    ' For strings this counts characters, while SQL Server counts bytes, which is twice as many
    ' for nvarchar. Numbers and dates give the length of their text, not their storage size (SQL
    ' Server gives 4 for an int).
    Reg1(c, "t_datalength", Function(a) CLng(If(TypeOf a(0) Is Byte(), CType(a(0), Byte()).Length, Txt(a(0)).Length)))
    Reg(c, "t_getdate", Function(a) Conv.Iso(DateTime.Now), False)
    Reg(c, "t_getutcdate", Function(a) Conv.Iso(DateTime.UtcNow), False)
    Reg(c, "t_isnumeric", Function(a) IsNumeric(a(0)))
    Reg(c, "t_isdate", Function(a)
                         Dim d As DateTime
                         Return If(Not Nul(a(0)) AndAlso TypeOf a(0) Is String AndAlso Conv.TryParseDate(CStr(a(0)), d) AndAlso CStr(a(0)).Trim() <> "", 1L, 0L)
                       End Function)
    Reg1(c, "t_round", Function(a) If(Nul(a(1)), Nothing, DoRound(a(0), Int(a(1)), a.Length > 2 AndAlso Not Nul(a(2)) AndAlso Conv.ToDbl(a(2)).Value <> 0)))
    Reg1(c, "t_floor", Function(a) If(TypeOf a(0) Is Long, a(0), CObj(Math.Floor(Conv.ToDbl(a(0)).Value))))
    Reg1(c, "t_ceiling", Function(a) If(TypeOf a(0) Is Long, a(0), CObj(Math.Ceiling(Conv.ToDbl(a(0)).Value))))
    Reg1(c, "t_abs", Function(a) If(TypeOf a(0) Is Long, CObj(Math.Abs(CLng(a(0)))), CObj(Math.Abs(Conv.ToDbl(a(0)).Value))))
    Reg1(c, "t_sign", Function(a) If(TypeOf a(0) Is Long, CObj(CLng(Math.Sign(CLng(a(0))))), CObj(CDbl(Math.Sign(Conv.ToDbl(a(0)).Value)))))
    Reg1(c, "t_power", Function(a) If(Nul(a(1)), Nothing, If(TypeOf a(0) Is Long AndAlso TypeOf a(1) Is Long AndAlso CLng(a(1)) >= 0, CObj(CLng(Math.Pow(CLng(a(0)), CLng(a(1))))), CObj(Math.Pow(Conv.ToDbl(a(0)).Value, Conv.ToDbl(a(1)).Value)))))
    Reg1(c, "t_sqrt", Function(a) Math.Sqrt(Conv.ToDbl(a(0)).Value))
    Reg1(c, "t_square", Function(a) Math.Pow(Conv.ToDbl(a(0)).Value, 2))
    Reg1(c, "t_exp", Function(a) Math.Exp(Conv.ToDbl(a(0)).Value))
    Reg1(c, "t_log", Function(a) If(a.Length > 1, Math.Log(Conv.ToDbl(a(0)).Value, Conv.ToDbl(a(1)).Value), Math.Log(Conv.ToDbl(a(0)).Value)))
    Reg1(c, "t_log10", Function(a) Math.Log10(Conv.ToDbl(a(0)).Value))
    Reg(c, "t_pi", Function(a) Math.PI)
    ' Any seed argument is ignored, so RAND(seed) does not repeat its value for the same seed as
    ' it does in SQL Server.
    Reg(c, "t_rand", Function(a) Random.Shared.NextDouble(), False)
    Reg(c, "t_newid", Function(a) Guid.NewGuid().ToString().ToUpperInvariant(), False)
    Reg(c, "t_charindex", Function(a)
                            If Nul(a(0)) OrElse Nul(a(1)) Then Return Nothing
                            Dim st = If(a.Length > 2 AndAlso Not Nul(a(2)), Math.Max(1, Int(a(2))), 1)
                            Dim s = Txt(a(1)), f = Txt(a(0))
                            If f = "" OrElse st > s.Length Then Return 0L
                            Return CLng(s.IndexOf(f, st - 1, StringComparison.OrdinalIgnoreCase) + 1)
                          End Function)
    Reg(c, "t_patindex", Function(a)
                           If Nul(a(0)) OrElse Nul(a(1)) Then Return Nothing
                           Dim p = Txt(a(0))
                           Dim rx = Text.RegularExpressions.Regex.Replace(p.Trim("%"c), "\[[^\]]*\]|[%_]|[^%_\[]+", Function(m) If(m.Value = "%", ".*?", If(m.Value = "_", ".", If(m.Value.StartsWith("["), m.Value, Text.RegularExpressions.Regex.Escape(m.Value)))))
                           If Not p.StartsWith("%") Then rx = "^" & rx
                           If Not p.EndsWith("%") Then rx &= "$"
                           Dim m2 = Text.RegularExpressions.Regex.Match(Txt(a(1)), rx, Text.RegularExpressions.RegexOptions.IgnoreCase)
                           Return CLng(If(m2.Success, m2.Index + 1, 0))
                         End Function)
    Reg1(c, "t_substring", Function(a) If(Nul(a(1)) OrElse Nul(a(2)), Nothing, Substr(Txt(a(0)), Int(a(1)), Int(a(2)))))
    Reg1(c, "t_left", Function(a) If(Nul(a(1)), Nothing, Substr(Txt(a(0)), 1, Int(a(1)))))
    Reg1(c, "t_right", Function(a)
                         If Nul(a(1)) Then Return Nothing
                         Dim s = Txt(a(0)), n = Int(a(1))
                         If n < 0 Then Throw New SqlError(536, "Invalid length parameter passed to the RIGHT function.")
                         Return If(n >= s.Length, s, s.Substring(s.Length - n))
                       End Function)
    Reg1(c, "t_ltrim", Function(a) Txt(a(0)).TrimStart(" "c))
    Reg1(c, "t_rtrim", Function(a) Txt(a(0)).TrimEnd(" "c))
    Reg1(c, "t_trim", Function(a) Txt(a(0)).Trim(" "c))
    Reg1(c, "t_upper", Function(a) Txt(a(0)).ToUpperInvariant())
    Reg1(c, "t_lower", Function(a) Txt(a(0)).ToLowerInvariant())
    Reg1(c, "t_replace", Function(a) If(Nul(a(1)) OrElse Nul(a(2)), Nothing, If(Txt(a(1)) = "", Txt(a(0)), Txt(a(0)).Replace(Txt(a(1)), Txt(a(2)), StringComparison.OrdinalIgnoreCase))))
    Reg1(c, "t_replicate", Function(a) If(Nul(a(1)) OrElse Int(a(1)) < 0, Nothing, String.Concat(Enumerable.Repeat(Txt(a(0)), Int(a(1))))))
    Reg1(c, "t_space", Function(a) If(Int(a(0)) < 0, Nothing, New String(" "c, Int(a(0)))))
    Reg1(c, "t_reverse", Function(a) New String(Txt(a(0)).Reverse().ToArray()))
    Reg1(c, "t_stuff", Function(a)
                         Dim s = Txt(a(0)), st = Int(a(1)), n = Int(a(2))
                         If st < 1 OrElse st > s.Length OrElse n < 0 Then Return Nothing
                         Return s.Substring(0, st - 1) & If(Txt(a(3)), "") & s.Substring(Math.Min(s.Length, st - 1 + n))
                       End Function)
    ' Codes outside 0–255 still give a character here, while SQL Server's CHAR returns NULL for
    ' them.
    Reg1(c, "t_char", Function(a) ChrW(Int(a(0))).ToString())
    ' This gives the UTF-16 code of the first character, also for ASCII on varchar, where SQL
    ' Server gives the code-page byte instead.
    Reg1(c, "t_ascii", Function(a) If(Txt(a(0)) = "", Nothing, CObj(CLng(AscW(Txt(a(0))(0))))))
    Reg1(c, "t_str", Function(a)
                       Dim n = If(a.Length > 1, Int(a(1)), 10), dp = If(a.Length > 2, Int(a(2)), 0)
                       Dim s = Conv.RoundDec(Conv.ToDbl(a(0)).Value, dp).ToString("F" & dp, Conv.Inv)
                       Return If(s.Length > n, New String("*"c, n), s.PadLeft(n))
                     End Function)
    Reg(c, "t_concat", Function(a) String.Concat(a.Select(Function(x) If(Txt(x), ""))))
    Reg(c, "t_add", Function(a) Add(a(0), a(1)))
    Reg(c, "t_num", Function(a) Conv.ToNum(a(0)))
    Reg(c, "t_todt", Function(a) If(Nul(a(0)), Nothing, Conv.Iso(Conv.ToDate(a(0)).Value)))
    Reg(c, "t_dtbad", Function(a) If(Not Nul(a(0)) AndAlso Not (TypeOf a(0) Is String AndAlso Conv.IsIso(CStr(a(0)))), 1L, 0L))
    Reg(c, "t_convert", Function(a) Conv.ConvertTo(a(1), TypeOfName(CStr(a(0))), If(a.Length > 2 AndAlso Not Nul(a(2)), Int(a(2)), 0), If(a.Length > 3, TypeOfName(CStr(a(3))), Nothing)))
    Reg(c, "t_datediff", Function(a) If(Nul(a(1)) OrElse Nul(a(2)), Nothing, CObj(DateDiff(Part(a(0)), Conv.ToDate(a(1)).Value, Conv.ToDate(a(2)).Value))))
    Reg(c, "t_dateadd", Function(a) If(Nul(a(1)) OrElse Nul(a(2)), Nothing, Conv.Iso(DateAdd(Part(a(0)), Conv.ToDbl(a(1)).Value, Conv.ToDate(a(2)).Value))))
    Reg(c, "t_datepart", Function(a) If(Nul(a(1)), Nothing, CObj(DatePart(Part(a(0)), Conv.ToDate(a(1)).Value))))
    Reg(c, "t_datename", Function(a)
                           If Nul(a(1)) Then Return Nothing
                           Dim p = Part(a(0)), d = Conv.ToDate(a(1)).Value
                           If p = "m" Then Return d.ToString("MMMM", Conv.Inv)
                           If p = "dw" Then Return d.ToString("dddd", Conv.Inv)
                           Return DatePart(p, d).ToString(Conv.Inv)
                         End Function)
    Reg1(c, "t_typename", Function(a) Text.RegularExpressions.Regex.Replace(SqlType.Parse(Txt(a(0))).SqlName(), "\(.*", ""))
    Reg1(c, "t_typelen", Function(a)
                           Dim tp = SqlType.Parse(Txt(a(0)))
                           Return If(tp.IsStr(), CObj(CLng(tp.Len)), Nothing)
                         End Function)
    Reg1(c, "t_year", Function(a) CLng(Conv.ToDate(a(0)).Value.Year))
    Reg1(c, "t_month", Function(a) CLng(Conv.ToDate(a(0)).Value.Month))
    Reg1(c, "t_day", Function(a) CLng(Conv.ToDate(a(0)).Value.Day))
    Reg1(c, "t_eomonth", Function(a)
                           Dim d = Conv.ToDate(a(0)).Value
                           If a.Length > 1 Then d = d.AddMonths(Int(a(1)))
                           Return Conv.Iso(New DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month)))
                         End Function)
  End Sub
End Module
