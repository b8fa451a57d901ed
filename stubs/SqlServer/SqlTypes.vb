' Stand-in for Microsoft SQL Server: SQL Server data types, value conversions and date handling.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Models SQL Server column types and turns values held in SQLite into what SQL Server's CAST and
''' CONVERT would give. SqlType parses type names and picks the result type of mixed expressions by
''' precedence. The Conv module reads and formats numbers, dates and text, and ConvertTo dispatches
''' on the target type to them. Several cases below behave otherwise than SQL Server.
''' </summary>
Public Enum TK
  Unknown
  Null
  Bit
  TinyInt
  SmallInt
  Int
  BigInt
  [Decimal]
  Money
  SmallMoney
  Float
  Real
  DateTime
  SmallDateTime
  [Date]
  Time
  [Char]
  VarChar
  NChar
  NVarChar
  Text
  NText
  Binary
  VarBinary
  Image
  Guid
End Enum

Public Class SqlError
  Inherits Exception
  Public Number As Integer
  Sub New(num As Integer, msg As String)
    MyBase.New(msg) : Number = num
  End Sub
End Class

Public Class SqlType
  Public K As TK, Len As Integer, Prec As Integer, Scale As Integer
  Public Shared ReadOnly Unknown As New SqlType(TK.Unknown), NullT As New SqlType(TK.Null), IntT As New SqlType(TK.Int)
  Public Shared ReadOnly DateTimeT As New SqlType(TK.DateTime), FloatT As New SqlType(TK.Float), BitT As New SqlType(TK.Bit)
  Sub New(k As TK, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0)
    Me.K = k : Me.Len = len : Me.Prec = prec : Me.Scale = scale
  End Sub
  Shared Function Str(n As Integer) As SqlType
    Return New SqlType(TK.VarChar, n)
  End Function
  Shared Function Dec(p As Integer, s As Integer) As SqlType
    Return New SqlType(TK.Decimal, 0, Math.Min(38, Math.Max(1, p)), Math.Min(s, 38))
  End Function

  ' Parses "numeric(18,2)", "REAL DECIMAL(18,2)", "varchar(50)", "nvarchar(max)", "INTEGER"; defLen is the length of a bare char type.
  Shared Function Parse(s As String, Optional defLen As Integer = 1) As SqlType
    If String.IsNullOrWhiteSpace(s) Then Return Unknown
    Dim m = Regex.Match(s.Trim().ToLowerInvariant(), "^(?:real\s+)?([a-z_ ]+?)\s*(?:\(\s*(max|-?\d+)\s*(?:,\s*(\d+)\s*)?\))?(?:\s+identity.*)?$")
    If Not m.Success Then Return Unknown
    Dim a1 = If(m.Groups(2).Success, If(m.Groups(2).Value = "max", -1, CInt(m.Groups(2).Value)), Integer.MinValue)
    Dim a2 = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
    Dim L = If(a1 = Integer.MinValue, defLen, a1)
    Select Case m.Groups(1).Value.Trim()
      Case "int", "integer" : Return New SqlType(TK.Int)
      Case "bigint" : Return New SqlType(TK.BigInt)
      Case "smallint" : Return New SqlType(TK.SmallInt)
      Case "tinyint" : Return New SqlType(TK.TinyInt)
      Case "bit", "boolean" : Return New SqlType(TK.Bit)
      Case "decimal", "numeric", "dec" : Return Dec(If(a1 = Integer.MinValue, 18, a1), a2)
      Case "money" : Return New SqlType(TK.Money, 0, 19, 4)
      Case "smallmoney" : Return New SqlType(TK.SmallMoney, 0, 10, 4)
      Case "float", "double", "double precision" : Return New SqlType(If(a1 <> Integer.MinValue AndAlso a1 <= 24, TK.Real, TK.Float))
      Case "real" : Return New SqlType(TK.Real)
      ' timestamp, datetime2 and datetimeoffset all become datetime here, but in SQL Server
      ' timestamp is a binary row version, and datetime2 and datetimeoffset keep up to seven
      ' fractional digits, datetimeoffset with an offset as well.
      Case "datetime", "datetime2", "datetimeoffset", "timestamp" : Return New SqlType(TK.DateTime)
      Case "smalldatetime" : Return New SqlType(TK.SmallDateTime)
      Case "date" : Return New SqlType(TK.Date)
      Case "time" : Return New SqlType(TK.Time)
      Case "char", "character" : Return New SqlType(TK.Char, L)
      Case "varchar", "character varying" : Return New SqlType(TK.VarChar, L)
      Case "nchar" : Return New SqlType(TK.NChar, L)
      Case "nvarchar" : Return New SqlType(TK.NVarChar, L)
      Case "sysname" : Return New SqlType(TK.NVarChar, 128)
      Case "text", "clob" : Return New SqlType(TK.Text, -1)
      Case "ntext", "xml" : Return New SqlType(TK.NText, -1)
      Case "binary" : Return New SqlType(TK.Binary, L)
      Case "varbinary" : Return New SqlType(TK.VarBinary, L)
      Case "image", "blob" : Return New SqlType(TK.Image, -1)
      Case "uniqueidentifier" : Return New SqlType(TK.Guid)
    End Select
    Return Unknown
  End Function

  Function IsInt() As Boolean
    Return K = TK.Bit OrElse K = TK.TinyInt OrElse K = TK.SmallInt OrElse K = TK.Int OrElse K = TK.BigInt
  End Function
  Function IsNum() As Boolean
    Return IsInt() OrElse K = TK.Decimal OrElse K = TK.Money OrElse K = TK.SmallMoney OrElse K = TK.Float OrElse K = TK.Real
  End Function
  Function IsStr() As Boolean
    Return K >= TK.Char AndAlso K <= TK.NText
  End Function
  Function IsDate() As Boolean
    Return K = TK.DateTime OrElse K = TK.SmallDateTime OrElse K = TK.Date
  End Function
  Function IsKnown() As Boolean
    Return K <> TK.Unknown AndAlso K <> TK.Null
  End Function

  ' The SQL Server name, e.g. decimal(18,2), varchar(50), nvarchar(max).
  Function SqlName() As String
    Dim n = K.ToString().ToLowerInvariant()
    Select Case K
      Case TK.Decimal : Return $"decimal({Prec},{Scale})"
      Case TK.Char, TK.VarChar, TK.NChar, TK.NVarChar, TK.Binary, TK.VarBinary : Return n & "(" & If(Len < 0, "max", Len.ToString()) & ")"
      Case TK.Guid : Return "uniqueidentifier"
      Case TK.Unknown, TK.Null : Return "sql_variant"
    End Select
    Return n
  End Function

  ' The declared type of an SQLite column: exact numbers get REAL affinity so that 10.00/4 stays 2.5.
  Function StoreDecl() As String
    Select Case K
      Case TK.Decimal, TK.Money, TK.SmallMoney : Return "REAL " & SqlName()
      Case TK.Char, TK.VarChar, TK.NChar, TK.NVarChar, TK.Binary, TK.VarBinary : Return K.ToString().ToLowerInvariant() & "(" & Len & ")"
      Case TK.Unknown, TK.Null : Return ""
    End Select
    Return SqlName()
  End Function

  Public Overrides Function ToString() As String
    Return SqlName()
  End Function

  ' Data type precedence, as SQL Server uses it to pick the type of mixed expressions.
  Function Rank() As Integer
    Select Case K
      Case TK.DateTime, TK.SmallDateTime, TK.Date, TK.Time : Return 90
      ' float and real share a rank here, so Higher keeps whichever argument comes first, while
      ' SQL Server ranks float above real. uniqueidentifier and the binary types fall to the
      ' default rank of 10, though SQL Server ranks uniqueidentifier above every string type.
      Case TK.Float, TK.Real : Return 80
      Case TK.Decimal : Return 70
      Case TK.Money, TK.SmallMoney : Return 65
      Case TK.BigInt : Return 60
      Case TK.Int : Return 55
      Case TK.SmallInt, TK.TinyInt : Return 50
      Case TK.Bit : Return 45
      Case TK.NText, TK.Text : Return 30
      Case TK.NVarChar, TK.NChar : Return 25
      Case TK.VarChar, TK.Char : Return 20
      Case TK.Unknown : Return -1
      Case TK.Null : Return 0
    End Select
    Return 10
  End Function

  Shared Function Higher(a As SqlType, b As SqlType) As SqlType
    If a Is Nothing OrElse a.K = TK.Null Then Return If(b, Unknown)
    If b Is Nothing OrElse b.K = TK.Null Then Return a
    If a.K = TK.Unknown OrElse b.K = TK.Unknown Then Return Unknown
    If a.IsStr() AndAlso b.IsStr() Then Return New SqlType(If(a.Rank() >= b.Rank(), a.K, b.K), If(a.Len < 0 OrElse b.Len < 0, -1, Math.Max(a.Len, b.Len)))
    If a.K = TK.Decimal AndAlso b.K = TK.Decimal Then
      Dim s = Math.Max(a.Scale, b.Scale)
      Return Dec(Math.Max(a.Prec - a.Scale, b.Prec - b.Scale) + s, s)
    End If
    Return If(a.Rank() >= b.Rank(), a, b)
  End Function
End Class

' Conversions between the values SQLite holds (Long, Double, String, Byte(), Nothing) and SQL Server's types.
Public Module Conv
  Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
  Public Const IsoFmt As String = "yyyy-MM-dd HH:mm:ss.fff"
  <ThreadStatic> Public DayFirst As Boolean   ' SET DATEFORMAT dmy
  ReadOnly IsoRx As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$", RegexOptions.Compiled)
  ReadOnly Months As String() = {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}
  ReadOnly TimeRx As New Regex("^(\d{1,2})(?::(\d{1,2}))?(?::(\d{1,2}))?(?:[.:](\d{1,7}))?\s*([ap]m?)?$", RegexOptions.Compiled Or RegexOptions.IgnoreCase)
  ReadOnly DateRx As New Regex("^([a-z]+|\d+)[\s/\-.,]+([a-z]+|\d+)[\s/\-.,]+(\d+)(?:(?:\s+|T)(.*))?$", RegexOptions.Compiled Or RegexOptions.IgnoreCase)

  Function IsIso(s As String) As Boolean
    Return s IsNot Nothing AndAlso s.Length = 23 AndAlso IsoRx.IsMatch(s)
  End Function

  Function Iso(d As DateTime) As String
    Return d.ToString(IsoFmt, Inv)
  End Function

  Function ConvError(v As Object, t As String) As SqlError
    If t.Contains("date") OrElse t.Contains("time") Then Return New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    Return New SqlError(245, $"Conversion failed when converting the varchar value '{v}' to data type {t}.")
  End Function

  Function MonthOf(s As String) As Integer
    If s.Length < 3 Then Return 0
    Dim i = Array.IndexOf(Months, s.Substring(0, 3).ToLowerInvariant())
    Return If(i < 0, 0, i + 1)
  End Function

  ' A string as SQL Server reads it into datetime (us_english, DATEFORMAT mdy unless set to dmy); style 103/3/104/105 read day first.
  Function TryParseDate(s0 As String, ByRef d As DateTime, Optional style As Integer = 0) As Boolean
    Dim s = If(s0, "").Trim()
    If s = "" Then d = New DateTime(1900, 1, 1) : Return True
    If IsIso(s) Then d = DateTime.ParseExact(s, IsoFmt, Inv) : Return True
    Dim fmts = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm"}
    If DateTime.TryParseExact(s, fmts, Inv, DateTimeStyles.None, d) Then Return True
    Dim t As TimeSpan
    If TryParseTime(s, t) Then d = New DateTime(1900, 1, 1).Add(t) : Return True
    Dim m = DateRx.Match(s)
    If Not m.Success Then Return False
    Dim a = m.Groups(1).Value, b = m.Groups(2).Value, c = m.Groups(3).Value
    Dim dd, mm, yy As Integer
    If Char.IsLetter(b(0)) Then
      mm = MonthOf(b) : If Not Integer.TryParse(a, dd) Then Return False
      yy = CInt(c)
    ElseIf Char.IsLetter(a(0)) Then
      mm = MonthOf(a) : dd = CInt(b) : yy = CInt(c)
    ElseIf a.Length = 4 Then
      yy = CInt(a) : mm = CInt(b) : dd = CInt(c)
    Else
      Dim dayFirst = Conv.DayFirst OrElse style = 3 OrElse style = 103 OrElse style = 4 OrElse style = 104 OrElse style = 5 OrElse style = 105
      If dayFirst Then dd = CInt(a) : mm = CInt(b) Else mm = CInt(a) : dd = CInt(b)
      yy = CInt(c)
    End If
    If c.Length <= 2 Then yy += If(yy < 50, 2000, 1900)
    ' The 1753 floor also applies when the target is date, though SQL Server's date type accepts
    ' years from 1.
    If mm < 1 OrElse mm > 12 OrElse dd < 1 OrElse yy < 1753 OrElse yy > 9999 OrElse dd > DateTime.DaysInMonth(yy, mm) Then Return False
    d = New DateTime(yy, mm, dd)
    If m.Groups(4).Success AndAlso m.Groups(4).Value.Trim() <> "" Then
      If Not TryParseTime(m.Groups(4).Value.Trim(), t) Then Return False
      d = d.Add(t)
    End If
    Return True
  End Function

  Function TryParseTime(s As String, ByRef t As TimeSpan) As Boolean
    Dim m = TimeRx.Match(s)
    If Not m.Success OrElse (Not m.Groups(2).Success AndAlso Not m.Groups(5).Success) Then Return False
    Dim h = CInt(m.Groups(1).Value), mi = If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0), se = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
    Dim ms = If(m.Groups(4).Success, CInt(Math.Round(Double.Parse("0." & m.Groups(4).Value, Inv) * 1000)), 0)
    If m.Groups(5).Success Then
      If h > 12 Then Return False
      If h = 12 Then h = 0
      If Char.ToLowerInvariant(m.Groups(5).Value(0)) = "p"c Then h += 12
    End If
    If h > 23 OrElse mi > 59 OrElse se > 59 Then Return False
    t = New TimeSpan(0, h, mi, se, Math.Min(ms, 999))
    Return True
  End Function

  ' Any value read as a datetime (Nothing for NULL); raises conversion error 241 when it can't be read.
  Function ToDate(v As Object, Optional style As Integer = 0) As DateTime?
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
    If TypeOf v Is DateTime Then Return CType(v, DateTime)
    If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer Then Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
    Dim d As DateTime
    If TryParseDate(CStr(v), d, style) Then Return d
    Throw ConvError(v, "datetime")
  End Function

  Function ToDbl(v As Object) As Double?
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
    If TypeOf v Is Long Then Return CLng(v)
    If TypeOf v Is Double Then Return CDbl(v)
    If TypeOf v Is String Then
      Dim s = CStr(v).Trim(), r As Double
      If s = "" Then Return 0
      ' An ISO date string becomes a day count here, where SQL Server fails to convert such a
      ' varchar to float or numeric. SQL Server reports those failures as error 8114, not the 245
      ' thrown below.
      If IsIso(s) Then Return (ToDate(s).Value - New DateTime(1900, 1, 1)).TotalDays
      If Double.TryParse(s, NumberStyles.Float, Inv, r) Then Return r
      If s.StartsWith("$") AndAlso Double.TryParse(s.Substring(1), NumberStyles.Float Or NumberStyles.AllowThousands, Inv, r) Then Return r
      Throw ConvError(v, "numeric")
    End If
    If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
    Return Convert.ToDouble(v, Inv)
  End Function

  ' A number for arithmetic: Long when the text is an integer, else Double.
  Function ToNum(v As Object) As Object
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
    If TypeOf v Is Long OrElse TypeOf v Is Double Then Return v
    Dim l As Long
    If TypeOf v Is String AndAlso Long.TryParse(CStr(v).Trim(), NumberStyles.AllowLeadingSign Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, Inv, l) Then Return l
    Return ToDbl(v).Value
  End Function

  Function RoundDec(x As Double, s As Integer) As Double
    If Double.IsNaN(x) OrElse Double.IsInfinity(x) OrElse Math.Abs(x) > 1.0E+28 Then Return x
    If s < 0 Then Return CDbl(Math.Round(CDec(x) / CDec(Math.Pow(10, -s)), 0, MidpointRounding.AwayFromZero) * CDec(Math.Pow(10, -s)))
    Return CDbl(Math.Round(CDec(x), Math.Min(s, 28), MidpointRounding.AwayFromZero))
  End Function

  ' Text of a value as SQL Server's CAST/CONVERT to a string type gives it; src is the source's type where known.
  Function ToText(v As Object, src As SqlType, Optional style As Integer = 0) As String
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
    If TypeOf v Is Long Then Return CLng(v).ToString(Inv)
    If TypeOf v Is Double Then
      Dim x = CDbl(v)
      If src IsNot Nothing Then
        Select Case src.K
          Case TK.Decimal : Return RoundDec(x, src.Scale).ToString("F" & src.Scale, Inv)
          Case TK.Money, TK.SmallMoney : Return RoundDec(x, 2).ToString("F2", Inv)
          Case TK.Float, TK.Real : Return FloatText(x)
          Case TK.Int, TK.BigInt, TK.SmallInt, TK.TinyInt, TK.Bit : Return Math.Truncate(x).ToString(Inv)
        End Select
      End If
      Return x.ToString("0.############", Inv)
    End If
    If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
    Dim s = CStr(v)
    If (src IsNot Nothing AndAlso src.IsDate()) OrElse (style <> 0 AndAlso IsIso(s)) Then
      Dim d As DateTime
      If TryParseDate(s, d) Then Return DateText(d, style, If(src Is Nothing, TK.DateTime, src.K))
    End If
    Return s
  End Function

  Function FloatText(x As Double) As String
    If x = 0 Then Return "0"
    Dim e = CInt(Math.Floor(Math.Log10(Math.Abs(x))))
    If e >= 6 OrElse e < -4 Then Return x.ToString("0.#####e+000", Inv)
    Return Math.Round(x, Math.Max(0, 5 - e)).ToString("0.######", Inv)
  End Function

  ' CONVERT(varchar, datetime, style).
  Function DateText(d As DateTime, style As Integer, Optional k As TK = TK.DateTime) As String
    Dim y2 = style < 100
    Dim yy = If(y2 AndAlso style > 0 AndAlso style <> 8 AndAlso style <> 20 AndAlso style <> 21 AndAlso style <> 23, "yy", "yyyy")
    Select Case style Mod 100
      Case 1 : Return d.ToString("MM/dd/" & yy, Inv)
      Case 2 : Return d.ToString(yy & ".MM.dd", Inv)
      Case 3 : Return d.ToString("dd/MM/" & yy, Inv)
      Case 4 : Return d.ToString("dd.MM." & yy, Inv)
      Case 5 : Return d.ToString("dd-MM-" & yy, Inv)
      Case 6 : Return d.ToString("dd MMM " & yy, Inv)
      Case 7 : Return d.ToString("MMM dd, " & yy, Inv)
      Case 8 : Return d.ToString("HH:mm:ss", Inv)
      Case 10 : Return d.ToString("MM-dd-" & yy, Inv)
      Case 11 : Return d.ToString(yy & "/MM/dd", Inv)
      Case 12 : Return d.ToString(yy & "MMdd", Inv)
      Case 13 : Return d.ToString("dd MMM yyyy HH:mm:ss:fff", Inv)
      Case 14 : Return d.ToString("HH:mm:ss:fff", Inv)
      Case 20 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
      Case 21 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
      Case 23 : Return d.ToString("yyyy-MM-dd", Inv)
      Case 26 : Return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
      Case 9 : Return d.ToString("MMM ", Inv) & d.Day.ToString().PadLeft(2) & d.ToString(" yyyy h:mm:ss:ffftt", Inv)
    End Select
    If k = TK.Date Then Return d.ToString("yyyy-MM-dd", Inv)
    Return d.ToString("MMM ", Inv) & d.Day.ToString().PadLeft(2) & d.ToString(" yyyy ", Inv) & d.ToString("h:mmtt", Inv).PadLeft(7)
  End Function

  ' CAST/CONVERT of a stored value to an SQL Server type, giving the value SQLite keeps for that type.
  Function ConvertTo(v As Object, t As SqlType, Optional style As Integer = 0, Optional src As SqlType = Nothing) As Object
    If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
    Select Case t.K
      Case TK.Bit
        If TypeOf v Is String Then
          Dim s = CStr(v).Trim().ToLowerInvariant()
          If s = "true" Then Return 1L
          If s = "false" Then Return 0L
        End If
        Return If(ToDbl(v).Value <> 0, 1L, 0L)
      ' There is no range check, so CAST(300 AS tinyint) gives 300 here, where SQL Server raises
      ' an arithmetic overflow error.
      Case TK.TinyInt, TK.SmallInt, TK.Int, TK.BigInt
        If TypeOf v Is String Then
          Dim s = CStr(v).Trim(), l As Long
          If s = "" Then Return 0L
          If Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
          ' An ISO date string cast to an integer type gives its day count here, where SQL Server
          ' fails with error 245.
          If IsIso(s) Then Return CLng(Math.Floor(ToDbl(s).Value))
          Throw ConvError(v, t.SqlName())
        End If
        Return CLng(Math.Truncate(ToDbl(v).Value))
      ' The value is only rounded to the scale, with no check against the precision, which SQL
      ' Server enforces with an overflow error.
      Case TK.Decimal : Return RoundDec(ToDbl(v).Value, t.Scale)
      Case TK.Money, TK.SmallMoney : Return RoundDec(ToDbl(v).Value, 4)
      Case TK.Float, TK.Real : Return ToDbl(v).Value
      Case TK.DateTime, TK.SmallDateTime, TK.Date
        ' Whole milliseconds are kept, while SQL Server rounds datetime to .000, .003 or .007
        ' seconds.
        Dim d = ToDate(v, style).Value
        If t.K = TK.Date Then d = d.Date
        If t.K = TK.SmallDateTime Then d = New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(If(d.Second >= 30, 1, 0))
        Return Iso(d)
      Case TK.Time
        Dim t2 As TimeSpan
        ' SQL Server shows time with seven fractional digits by default, as 10:00:00.0000000,
        ' where this drops the fraction.
        If TypeOf v Is String AndAlso TryParseTime(CStr(v), t2) Then Return t2.ToString("hh\:mm\:ss")
        Return ToDate(v, style).Value.ToString("HH:mm:ss", Inv)
      Case TK.Char, TK.VarChar, TK.NChar, TK.NVarChar, TK.Text, TK.NText
        Dim s = ToText(v, src, style)
        If t.Len > 0 AndAlso s.Length > t.Len Then s = s.Substring(0, t.Len)
        If (t.K = TK.Char OrElse t.K = TK.NChar) AndAlso t.Len > 0 Then s = s.PadRight(t.Len)
        Return s
      Case TK.Binary, TK.VarBinary, TK.Image
        If TypeOf v Is Byte() Then Return v
        Return Encoding.UTF8.GetBytes(ToText(v, src))
    End Select
    Return v
  End Function
End Module
