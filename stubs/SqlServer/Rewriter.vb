' Stand-in for Microsoft SQL Server: rewrites parsed T-SQL (ScriptDom) into SQLite's dialect and infers SQL Server types.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom

Public Class ColInfo
  Public Name As String, Type As SqlType, Identity As Boolean
  Sub New(name As String, type As SqlType, Optional identity As Boolean = False)
    Me.Name = name : Me.Type = If(type, SqlType.Unknown) : Me.Identity = identity
  End Sub
End Class

' A table in a FROM scope: its alias, SQLite schema (Nothing = main), table name and columns.
Public Class Source
  Public [Alias] As String, Schema As String, Table As String, Cols As List(Of ColInfo), Node As TableReference
End Class

Public Class Rewriter
  ReadOnly S As Session
  ReadOnly Types As New Dictionary(Of TSqlFragment, SqlType)(ReferenceEqualityComparer.Instance)
  ReadOnly QCols As New Dictionary(Of TSqlFragment, List(Of ColInfo))(ReferenceEqualityComparer.Instance)
  ReadOnly Frames As New List(Of List(Of Source))
  Shared ReadOnly Gen As New Sql160ScriptGenerator(New SqlScriptGeneratorOptions With {.IncludeSemicolons = False})
  Shared ReadOnly PropCache As New Concurrent.ConcurrentDictionary(Of Type, PropertyInfo())
  Shared Uniq As Integer

  Sub New(s As Session)
    Me.S = s
  End Sub

  ' ---------- generic walk: children first, then Post may replace the node ----------
  Shared Function Props(t As Type) As PropertyInfo()
    Return PropCache.GetOrAdd(t, Function(tt) tt.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(
      Function(p) p.GetIndexParameters().Length = 0 AndAlso (GetType(TSqlFragment).IsAssignableFrom(p.PropertyType) OrElse
        (p.PropertyType.IsGenericType AndAlso p.PropertyType.GetGenericTypeDefinition() Is GetType(IList(Of )) AndAlso
         GetType(TSqlFragment).IsAssignableFrom(p.PropertyType.GetGenericArguments()(0))))).ToArray())
  End Function

  Function Walk(Of T As TSqlFragment)(n As T) As T
    Return CType(WalkNode(n), T)
  End Function

  Function WalkNode(n As TSqlFragment) As TSqlFragment
    If n Is Nothing Then Return Nothing
    If TypeOf n Is QuerySpecification Then
      Dim q = CType(n, QuerySpecification)
      Frames.Add(New List(Of Source))
      q.FromClause = Walk(q.FromClause)
      Kids(q, "FromClause")
      QCols(q) = OutCols(q)
      Frames.RemoveAt(Frames.Count - 1)
    ElseIf TypeOf n Is JoinTableReference Then
      Dim j = CType(n, JoinTableReference)
      j.FirstTableReference = Walk(j.FirstTableReference)
      j.SecondTableReference = Walk(j.SecondTableReference)
      Kids(j, "FirstTableReference", "SecondTableReference")
    Else
      Kids(n)
    End If
    Dim r = Post(n)
    Dim pe = TryCast(r, PrimaryExpression)
    ' Any COLLATE clause is replaced by TSQL, whatever collation it names, whereas SQL Server
    ' compares by the collation named.
    If pe IsNot Nothing AndAlso pe.Collation IsNot Nothing Then pe.Collation = Id("TSQL", False)
    Return r
  End Function

  Sub Kids(n As TSqlFragment, ParamArray skip As String())
    For Each p In Props(n.GetType())
      If skip.Contains(p.Name) Then Continue For
      Dim v = p.GetValue(n)
      If v Is Nothing Then Continue For
      Dim f = TryCast(v, TSqlFragment)
      If f IsNot Nothing Then
        Dim nv = WalkNode(f)
        If nv IsNot f AndAlso p.CanWrite Then p.SetValue(n, nv)
      Else
        Dim l = CType(v, IList)
        For i = 0 To l.Count - 1
          Dim c = TryCast(l(i), TSqlFragment)
          Dim nc = WalkNode(c)
          If nc IsNot c Then l(i) = nc
        Next
      End If
    Next
  End Sub

  ' ---------- helpers ----------
  Function T(e As TSqlFragment) As SqlType
    Dim r As SqlType = Nothing
    If e IsNot Nothing AndAlso Types.TryGetValue(e, r) Then Return r
    Return SqlType.Unknown
  End Function
  Function Typed(Of X As TSqlFragment)(e As X, tp As SqlType) As X
    Types(e) = tp : Return e
  End Function
  Shared Function Id(v As String, Optional quote As Boolean = True) As Identifier
    Return New Identifier With {.Value = v, .QuoteType = If(quote, QuoteType.SquareBracket, QuoteType.NotQuoted)}
  End Function
  Function StrLit(v As String) As StringLiteral
    Return Typed(New StringLiteral With {.Value = v}, SqlType.Str(Math.Max(1, v.Length)))
  End Function
  Function Fn(name As String, tp As SqlType, ParamArray args As ScalarExpression()) As FunctionCall
    Dim f = New FunctionCall With {.FunctionName = Id(name, False)}
    For Each a In args : f.Parameters.Add(a) : Next
    Return Typed(f, tp)
  End Function
  Shared Function Eq(a As String, b As String) As Boolean
    Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
  End Function

  Shared Function TypeOfRef(d As DataTypeReference, defLen As Integer) As SqlType
    If d Is Nothing Then Return SqlType.Unknown
    Dim name As String
    Dim ps As IList(Of Literal) = Nothing
    If TypeOf d Is SqlDataTypeReference Then
      name = CType(d, SqlDataTypeReference).SqlDataTypeOption.ToString()
      ps = CType(d, SqlDataTypeReference).Parameters
    ElseIf TypeOf d Is ParameterizedDataTypeReference Then
      name = d.Name.BaseIdentifier.Value
      ps = CType(d, ParameterizedDataTypeReference).Parameters
    Else
      name = d.Name.BaseIdentifier.Value
    End If
    If ps IsNot Nothing AndAlso ps.Count > 0 Then name &= "(" & String.Join(",", ps.Select(Function(p) If(TypeOf p Is MaxLiteral, "max", p.Value))) & ")"
    Return SqlType.Parse(name, defLen)
  End Function

  ' SQL text of a fragment, with FETCH/OFFSET turned into SQLite's LIMIT.
  Shared Function Sql(f As TSqlFragment) As String
    Dim s As String = Nothing
    SyncLock Gen
      Gen.GenerateScript(f, s)
    End SyncLock
    s = Regex.Replace(s, "\bOFFSET\s+(.+?)\s+ROWS\s+FETCH\s+NEXT\s+(.+?)\s+ROWS\s+ONLY\b", "LIMIT $2 OFFSET $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    s = Regex.Replace(s, "\bFETCH\s+NEXT\s+(.+?)\s+ROWS\s+ONLY\b", "LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Return s
  End Function

  ' ---------- scopes ----------
  Sub AddSource(src As Source)
    If Frames.Count > 0 Then Frames(Frames.Count - 1).Add(src)
  End Sub

  Function FindCol(parts As IList(Of Identifier), ByRef src As Source) As ColInfo
    If parts.Count = 0 Then Return Nothing
    Dim col = parts(parts.Count - 1).Value
    Dim qual = If(parts.Count > 1, parts(parts.Count - 2).Value, Nothing)
    For i = Frames.Count - 1 To 0 Step -1
      For Each sr In Frames(i)
        If qual IsNot Nothing AndAlso Not Eq(sr.Alias, qual) AndAlso Not Eq(sr.Table, qual) Then Continue For
        Dim c = sr.Cols.FirstOrDefault(Function(x) Eq(x.Name, col))
        If c IsNot Nothing Then src = sr : Return c
      Next
    Next
    Return Nothing
  End Function

  Function OutCols(q As QuerySpecification) As List(Of ColInfo)
    Dim r As New List(Of ColInfo)
    Dim frame = Frames(Frames.Count - 1)
    For Each el In q.SelectElements
      If TypeOf el Is SelectScalarExpression Then
        Dim se = CType(el, SelectScalarExpression)
        Dim name = If(se.ColumnName IsNot Nothing, se.ColumnName.Value, If(TypeOf se.Expression Is ColumnReferenceExpression AndAlso CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing, CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value, ""))
        r.Add(New ColInfo(name, T(se.Expression)))
      ElseIf TypeOf el Is SelectStarExpression Then
        Dim qn = CType(el, SelectStarExpression).Qualifier
        Dim qual = If(qn Is Nothing, Nothing, qn.Identifiers.Last().Value)
        For Each sr In frame
          If qual IsNot Nothing AndAlso Not Eq(sr.Alias, qual) AndAlso Not Eq(sr.Table, qual) Then Continue For
          If sr.Cols.Count = 0 Then Return Nothing
          r.AddRange(sr.Cols)
        Next
      Else
        Return Nothing
      End If
    Next
    Return r
  End Function

  Public Function ColsOf(q As QueryExpression) As List(Of ColInfo)
    Dim r As List(Of ColInfo) = Nothing
    If q IsNot Nothing Then QCols.TryGetValue(q, r)
    Return r
  End Function

  ' ---------- type coercion, as SQL Server converts the lower-precedence side ----------
  Function CoerceTo(e As ScalarExpression, target As SqlType) As ScalarExpression
    Dim te = T(e)
    If target.IsDate() AndAlso (te.IsStr() OrElse (TypeOf e Is StringLiteral)) Then
      If TypeOf e Is StringLiteral Then
        Dim d As DateTime
        If Not Conv.TryParseDate(CType(e, StringLiteral).Value, d) Then Throw Conv.ConvError(CType(e, StringLiteral).Value, "datetime")
        Return Typed(StrLit(Conv.Iso(d)), target)
      End If
      Return Fn("t_todt", target, e)
    ElseIf target.IsNum() AndAlso te.IsStr() Then
      If TypeOf e Is StringLiteral Then
        Dim s = CType(e, StringLiteral).Value.Trim(), l As Long, x As Double
        If s = "" Then s = "0"
        If Long.TryParse(s, Globalization.NumberStyles.AllowLeadingSign, Conv.Inv, l) Then Return Typed(New IntegerLiteral With {.Value = l.ToString(Conv.Inv)}, SqlType.IntT)
        If Double.TryParse(s, Globalization.NumberStyles.Float, Conv.Inv, x) Then Return Typed(New NumericLiteral With {.Value = x.ToString("R", Conv.Inv)}, SqlType.FloatT)
        ' A string that parses as neither a whole number nor a float is left unconverted, where
        ' SQL Server raises a conversion error when comparing it with a number.
        Return e
      End If
      Return Fn("t_num", target, e)
    End If
    Return e
  End Function

  Function Collated(e As ScalarExpression) As ScalarExpression
    Dim p = TryCast(e, PrimaryExpression)
    If p Is Nothing Then p = Typed(New ParenthesisExpression With {.Expression = e}, T(e))
    If p.Collation Is Nothing Then p.Collation = Id("TSQL", False) Else p.Collation.Value = "TSQL"
    Return p
  End Function

  ' Makes a and b comparable; returns them in place.
  Shared ReadOnly MonthDate As New Regex("^\s*\d{1,2}[/\- ][a-z]{3,9}[/\- ]\d{2,4}(\s.*)?$", RegexOptions.IgnoreCase)

  ' A side of unknown type met with a 'dd/MMM/yyyy' literal is taken for a datetime.
  Function Guess(e As ScalarExpression, other As ScalarExpression) As SqlType
    Dim l = TryCast(other, StringLiteral)
    If T(e).K = TK.Unknown AndAlso l IsNot Nothing AndAlso MonthDate.IsMatch(l.Value) Then Return SqlType.DateTimeT
    Return T(e)
  End Function

  Sub Compare(ByRef a As ScalarExpression, ByRef b As ScalarExpression)
    Dim ta = Guess(a, b), tb = Guess(b, a)
    If ta.IsDate() AndAlso Not tb.IsDate() Then
      b = CoerceTo(b, ta)
    ElseIf tb.IsDate() AndAlso Not ta.IsDate() Then
      a = CoerceTo(a, tb)
    ElseIf ta.IsNum() AndAlso tb.IsStr() Then
      b = CoerceTo(b, ta)
    ElseIf tb.IsNum() AndAlso ta.IsStr() Then
      a = CoerceTo(a, tb)
    ElseIf (ta.IsStr() AndAlso Not tb.IsNum()) OrElse (tb.IsStr() AndAlso Not ta.IsNum()) Then
      a = Collated(a)
    End If
  End Sub

  Shared Function NumT(x As SqlType) As SqlType
    Select Case x.K
      Case TK.Bit, TK.TinyInt : Return SqlType.Dec(3, 0)
      Case TK.SmallInt : Return SqlType.Dec(5, 0)
      Case TK.Int : Return SqlType.Dec(10, 0)
      Case TK.BigInt : Return SqlType.Dec(19, 0)
      Case TK.Money, TK.SmallMoney : Return SqlType.Dec(19, 4)
    End Select
    Return x
  End Function

  Shared Function Arith(op As BinaryExpressionType, a As SqlType, b As SqlType) As SqlType
    If a.K = TK.Null Then Return b
    If b.K = TK.Null Then Return a
    If Not a.IsNum() OrElse Not b.IsNum() Then Return If(a.IsDate(), a, If(b.IsDate(), b, SqlType.Higher(a, b)))
    If a.K = TK.Float OrElse b.K = TK.Float OrElse a.K = TK.Real OrElse b.K = TK.Real Then Return SqlType.FloatT
    If (a.K = TK.Money OrElse a.K = TK.SmallMoney) AndAlso (b.IsInt() OrElse b.K = a.K) AndAlso op <> BinaryExpressionType.Divide Then Return a
    If a.IsInt() AndAlso b.IsInt() Then Return If(a.K = TK.BigInt OrElse b.K = TK.BigInt, New SqlType(TK.BigInt), SqlType.IntT)
    Dim x = NumT(a), y = NumT(b)
    Dim p As Integer, s As Integer
    Select Case op
      Case BinaryExpressionType.Multiply : s = x.Scale + y.Scale : p = x.Prec + y.Prec + 1
      Case BinaryExpressionType.Divide : s = Math.Max(6, x.Scale + y.Prec + 1) : p = x.Prec - x.Scale + y.Scale + s
      Case Else : s = Math.Max(x.Scale, y.Scale) : p = Math.Max(x.Prec - x.Scale, y.Prec - y.Scale) + s + 1
    End Select
    If p > 38 Then s = Math.Max(Math.Min(s, 6), s - (p - 38)) : p = 38
    Return SqlType.Dec(p, s)
  End Function

  Function FnResult(rule As String, ps As IList(Of ScalarExpression)) As SqlType
    Dim a1 = If(ps.Count > 0, T(ps(0)), SqlType.Unknown)
    Select Case rule
      Case "arg1" : Return If(a1.K = TK.Null AndAlso ps.Count > 1, T(ps(1)), a1)
      Case "num" : Return If(a1.IsNum(), a1, If(a1.IsKnown(), SqlType.FloatT, a1))
      Case "num0" : Return If(a1.K = TK.Decimal, SqlType.Dec(a1.Prec, 0), If(a1.IsNum(), a1, If(a1.IsKnown(), SqlType.FloatT, a1)))
      Case "str1" : Return If(a1.IsStr(), a1, SqlType.Str(8000))
      Case "sum"
        If a1.IsInt() Then Return If(a1.K = TK.BigInt, a1, SqlType.IntT)
        If a1.K = TK.Decimal Then Return SqlType.Dec(38, a1.Scale)
        Return a1
      Case "avg"
        If a1.K = TK.Decimal Then Return SqlType.Dec(38, Math.Max(6, a1.Scale))
        Return If(a1.IsInt(), SqlType.IntT, a1)
    End Select
    Return SqlType.Parse(rule, 30)
  End Function

  ' ---------- the rewrite of each node ----------
  Function Post(n As TSqlFragment) As TSqlFragment
    Select Case True
      Case TypeOf n Is StringLiteral
        Dim l = CType(n, StringLiteral)
        Dim nat = l.IsNational : l.IsNational = False
        Types(l) = New SqlType(If(nat, TK.NVarChar, TK.VarChar), Math.Max(1, l.Value.Length))
      Case TypeOf n Is IntegerLiteral
        Dim v As Long
        Long.TryParse(CType(n, IntegerLiteral).Value, v)
        Types(n) = If(Math.Abs(v) > Integer.MaxValue, SqlType.Dec(Math.Max(10, v.ToString().Length), 0), SqlType.IntT)
      Case TypeOf n Is NumericLiteral
        Dim v = CType(n, NumericLiteral).Value.TrimStart("-"c, "+"c)
        Dim dot = v.IndexOf("."c)
        Dim sc = If(dot < 0, 0, v.Length - dot - 1)
        Dim ip = If(dot < 0, v, v.Substring(0, dot)).TrimStart("0"c).Length
        Types(n) = SqlType.Dec(Math.Max(1, ip + sc), sc)
      Case TypeOf n Is RealLiteral : Types(n) = SqlType.FloatT
      Case TypeOf n Is MoneyLiteral
        Dim m = CType(n, MoneyLiteral)
        Return Typed(New NumericLiteral With {.Value = m.Value.TrimStart("$"c)}, New SqlType(TK.Money, 0, 19, 4))
      Case TypeOf n Is NullLiteral : Types(n) = SqlType.NullT
      Case TypeOf n Is BinaryLiteral
        Dim hex = CType(n, BinaryLiteral).Value.Substring(2)
        Return Typed(New StringLiteral With {.Value = hex}, New SqlType(TK.VarBinary, hex.Length \ 2))
      Case TypeOf n Is VariableReference
        Dim v = CType(n, VariableReference)
        v.Name = If(S.Vars.Keys.FirstOrDefault(Function(k) Eq(k, v.Name)), v.Name)
        Types(n) = S.VarType(v.Name)
      Case TypeOf n Is GlobalVariableExpression
        Select Case CType(n, GlobalVariableExpression).Name.ToLowerInvariant()
          Case "@@identity" : Return Fn("last_insert_rowid", SqlType.Dec(38, 0))
          Case "@@rowcount" : Return Typed(New IntegerLiteral With {.Value = S.LastCount.ToString()}, SqlType.IntT)
          Case "@@trancount" : Return Typed(New IntegerLiteral With {.Value = S.TranCount.ToString()}, SqlType.IntT)
          ' @@SERVICENAME also gives the machine name here, while SQL Server gives the service
          ' name of the instance.
          Case "@@servername", "@@servicename" : Return StrLit(Environment.MachineName)
          ' Fixed text in place of SQL Server's build, edition and operating-system details.
          Case "@@version" : Return StrLit("Microsoft SQL Server (stand-in over SQLite)")
          Case "@@spid" : Return Typed(New IntegerLiteral With {.Value = S.Spid.ToString()}, SqlType.IntT)
          ' Any other global variable becomes the integer 0, even ones such as @@LANGUAGE that SQL
          ' Server returns as text.
          Case Else : Return Typed(New IntegerLiteral With {.Value = "0"}, SqlType.IntT)
        End Select
      Case TypeOf n Is ColumnReferenceExpression
        Dim c = CType(n, ColumnReferenceExpression)
        If c.MultiPartIdentifier IsNot Nothing Then
          Dim ids = c.MultiPartIdentifier.Identifiers
          While ids.Count > 2 : ids.RemoveAt(0) : End While
          For Each i In ids : i.QuoteType = QuoteType.SquareBracket : Next
          Dim src As Source = Nothing
          Dim ci = FindCol(ids, src)
          If ci IsNot Nothing Then Types(c) = ci.Type
        End If
      Case TypeOf n Is FunctionCall : Return FixCall(CType(n, FunctionCall))
      Case TypeOf n Is CastCall, TypeOf n Is ConvertCall, TypeOf n Is TryCastCall, TypeOf n Is TryConvertCall
        Dim dt As DataTypeReference, arg As ScalarExpression, style As ScalarExpression = Nothing
        If TypeOf n Is CastCall Then
          dt = CType(n, CastCall).DataType : arg = CType(n, CastCall).Parameter
        ElseIf TypeOf n Is TryCastCall Then
          dt = CType(n, TryCastCall).DataType : arg = CType(n, TryCastCall).Parameter
        ElseIf TypeOf n Is ConvertCall Then
          dt = CType(n, ConvertCall).DataType : arg = CType(n, ConvertCall).Parameter : style = CType(n, ConvertCall).Style
        Else
          dt = CType(n, TryConvertCall).DataType : arg = CType(n, TryConvertCall).Parameter : style = CType(n, TryConvertCall).Style
        End If
        Dim tt = TypeOfRef(dt, 30)
        ' TRY_CAST and TRY_CONVERT produce the same t_convert call as CAST and CONVERT, with
        ' nothing marking them, while SQL Server gives NULL from the TRY_ forms when the
        ' conversion fails.
        Return Fn("t_convert", tt, StrLit(tt.SqlName()), arg, If(style, New IntegerLiteral With {.Value = "0"}), StrLit(T(arg).SqlName()))
      Case TypeOf n Is LeftFunctionCall
        Dim ps = CType(n, LeftFunctionCall).Parameters
        Return Fn("t_left", FnResult("str1", ps), ps.ToArray())
      Case TypeOf n Is RightFunctionCall
        Dim ps = CType(n, RightFunctionCall).Parameters
        Return Fn("t_right", FnResult("str1", ps), ps.ToArray())
      Case TypeOf n Is ParameterlessCall
        If CType(n, ParameterlessCall).ParameterlessCallType = ParameterlessCallType.CurrentTimestamp Then Return Fn("t_getdate", SqlType.DateTimeT)
        ' SYSTEM_USER, SESSION_USER, USER and CURRENT_USER all yield dbo here, while SQL Server
        ' gives the login name for SYSTEM_USER.
        Return StrLit("dbo")
      Case TypeOf n Is BinaryExpression
        Dim b = CType(n, BinaryExpression)
        Dim ta = T(b.FirstExpression), tb = T(b.SecondExpression)
        Dim rt = Arith(b.BinaryExpressionType, ta, tb)
        If b.BinaryExpressionType = BinaryExpressionType.Subtract AndAlso ta.IsDate() AndAlso tb.IsNum() Then
          Return Fn("t_add", ta, b.FirstExpression, Typed(New UnaryExpression With {.UnaryExpressionType = UnaryExpressionType.Negative, .Expression = Typed(New ParenthesisExpression With {.Expression = b.SecondExpression}, tb)}, tb))
        End If
        If b.BinaryExpressionType = BinaryExpressionType.Add AndAlso Not ((ta.IsNum() AndAlso Not tb.IsDate()) OrElse (tb.IsNum() AndAlso Not ta.IsDate())) Then
          If ta.IsStr() AndAlso tb.IsStr() Then rt = SqlType.Str(If(ta.Len < 0 OrElse tb.Len < 0, -1, Math.Min(8000, ta.Len + tb.Len)))
          Return Fn("t_add", rt, b.FirstExpression, b.SecondExpression)
        End If
        Types(n) = rt
      Case TypeOf n Is UnaryExpression : Types(n) = T(CType(n, UnaryExpression).Expression)
      Case TypeOf n Is ParenthesisExpression : Types(n) = T(CType(n, ParenthesisExpression).Expression)
      Case TypeOf n Is ScalarSubquery
        Dim cs = ColsOf(CType(n, ScalarSubquery).QueryExpression)
        If cs IsNot Nothing AndAlso cs.Count > 0 Then Types(n) = cs(0).Type
      Case TypeOf n Is SearchedCaseExpression
        Dim c = CType(n, SearchedCaseExpression)
        Dim r = T(c.ElseExpression)
        For Each w In c.WhenClauses : r = SqlType.Higher(r, T(w.ThenExpression)) : Next
        Types(n) = r
      Case TypeOf n Is SimpleCaseExpression
        Dim c = CType(n, SimpleCaseExpression)
        Dim r = T(c.ElseExpression)
        For Each w In c.WhenClauses
          r = SqlType.Higher(r, T(w.ThenExpression))
          Dim a = c.InputExpression, x = w.WhenExpression
          Compare(a, x) : w.WhenExpression = x
        Next
        Types(n) = r
      Case TypeOf n Is CoalesceExpression
        Dim c = CType(n, CoalesceExpression)
        Dim r = SqlType.NullT
        For Each x In c.Expressions : r = SqlType.Higher(r, T(x)) : Next
        For i = 1 To c.Expressions.Count - 1 : c.Expressions(i) = CoerceTo(c.Expressions(i), r) : Next
        Types(n) = r
      Case TypeOf n Is NullIfExpression : Types(n) = T(CType(n, NullIfExpression).FirstExpression)
      Case TypeOf n Is IIfCall
        Dim c = CType(n, IIfCall)
        Types(n) = SqlType.Higher(T(c.ThenExpression), T(c.ElseExpression))
      Case TypeOf n Is BooleanComparisonExpression
        Dim c = CType(n, BooleanComparisonExpression)
        Dim a = c.FirstExpression, b = c.SecondExpression
        Compare(a, b)
        c.FirstExpression = a : c.SecondExpression = b
      Case TypeOf n Is BooleanTernaryExpression
        Dim c = CType(n, BooleanTernaryExpression)
        Dim a = c.FirstExpression, b = c.SecondExpression, d = c.ThirdExpression
        Compare(a, b)
        Dim a2 = c.FirstExpression
        Compare(a2, d)
        c.FirstExpression = a : c.SecondExpression = b : c.ThirdExpression = d
      Case TypeOf n Is InPredicate
        Dim p = CType(n, InPredicate)
        For i = 0 To p.Values.Count - 1
          Dim a = p.Expression, b = p.Values(i)
          Compare(a, b)
          p.Values(i) = b
          If a IsNot p.Expression AndAlso Not T(a).IsStr() Then p.Expression = a
        Next
        If T(p.Expression).IsStr() AndAlso p.Values.Count > 0 Then p.Expression = Collated(p.Expression)
      Case TypeOf n Is NamedTableReference : Return FixTable(CType(n, NamedTableReference))
      Case TypeOf n Is QueryDerivedTable
        Dim d = CType(n, QueryDerivedTable)
        Dim cs = If(ColsOf(d.QueryExpression), New List(Of ColInfo))
        If d.Columns.Count > 0 Then
          cs = d.Columns.Select(Function(c, i) New ColInfo(c.Value, If(i < cs.Count, cs(i).Type, SqlType.Unknown))).ToList()
          d.Columns.Clear()
        End If
        If d.Alias IsNot Nothing Then d.Alias.QuoteType = QuoteType.SquareBracket
        AddSource(New Source With {.Alias = d.Alias?.Value, .Cols = cs, .Node = d})
      Case TypeOf n Is QuerySpecification
        Dim q = CType(n, QuerySpecification)
        ' TOP becomes LIMIT with its PERCENT and WITH TIES options dropped, so TOP 10 PERCENT
        ' returns 10 rows rather than a tenth of them.
        If q.TopRowFilter IsNot Nothing Then
          q.OffsetClause = New OffsetClause With {.FetchExpression = q.TopRowFilter.Expression}
          q.TopRowFilter = Nothing
        End If
      Case TypeOf n Is BinaryQueryExpression
        Dim b = CType(n, BinaryQueryExpression)
        b.FirstQueryExpression = Member(b.FirstQueryExpression)
        b.SecondQueryExpression = Member(b.SecondQueryExpression)
        If b.OrderByClause IsNot Nothing Then
          Dim first As QueryExpression = b
          While TypeOf first Is BinaryQueryExpression OrElse TypeOf first Is QueryParenthesisExpression
            first = If(TypeOf first Is BinaryQueryExpression, CType(first, BinaryQueryExpression).FirstQueryExpression, CType(first, QueryParenthesisExpression).QueryExpression)
          End While
          For Each o In b.OrderByClause.OrderByElements
            Dim c = TryCast(o.Expression, ColumnReferenceExpression)
            If c IsNot Nothing AndAlso c.MultiPartIdentifier IsNot Nothing Then
              ' A column the first member names under an alias is ordered by that alias, as SQL Server matches it.
              Dim ids = c.MultiPartIdentifier.Identifiers
              Dim el = If(TryCast(first, QuerySpecification)?.SelectElements, New List(Of SelectElement)).OfType(Of SelectScalarExpression).FirstOrDefault(
                Function(e) e.ColumnName IsNot Nothing AndAlso TypeOf e.Expression Is ColumnReferenceExpression AndAlso SameColumn(CType(e.Expression, ColumnReferenceExpression), ids))
              If el IsNot Nothing Then ids.Clear() : ids.Add(Id(el.ColumnName.Value))
              While ids.Count > 1 : ids.RemoveAt(0) : End While
            End If
          Next
        End If
        Dim c1 = ColsOf(b.FirstQueryExpression), c2 = ColsOf(b.SecondQueryExpression)
        If c1 IsNot Nothing Then
          QCols(b) = c1.Select(Function(c, i) New ColInfo(c.Name, If(c2 IsNot Nothing AndAlso i < c2.Count, SqlType.Higher(c.Type, c2(i).Type), c.Type))).ToList()
          For i = 0 To QCols(b).Count - 1
            If QCols(b)(i).Type.IsDate() Then ToDate(b, i, QCols(b)(i).Type)
          Next
        End If
      Case TypeOf n Is QueryParenthesisExpression
        Dim q = CType(n, QueryParenthesisExpression)
        Dim cs = ColsOf(q.QueryExpression)
        If cs IsNot Nothing Then QCols(q) = cs
      Case TypeOf n Is ExpressionWithSortOrder
        Dim o = CType(n, ExpressionWithSortOrder)
        If T(o.Expression).IsStr() Then o.Expression = Collated(o.Expression)
      Case TypeOf n Is SelectScalarExpression
        Dim se = CType(n, SelectScalarExpression)
        If se.ColumnName?.Identifier IsNot Nothing Then se.ColumnName.Identifier.QuoteType = QuoteType.SquareBracket
      Case TypeOf n Is SelectStarExpression
        Dim q = CType(n, SelectStarExpression).Qualifier
        If q IsNot Nothing Then
          While q.Identifiers.Count > 1 : q.Identifiers.RemoveAt(0) : End While
          q.Identifiers(0).QuoteType = QuoteType.SquareBracket
        End If
    End Select
    Return n
  End Function

  Shared Function SameColumn(e As ColumnReferenceExpression, ids As IList(Of Identifier)) As Boolean
    Dim eids = e.MultiPartIdentifier?.Identifiers
    If eids Is Nothing OrElse Not Eq(eids.Last().Value, ids.Last().Value) Then Return False
    Return ids.Count = 1 OrElse eids.Count = 1 OrElse Eq(eids(eids.Count - 2).Value, ids(ids.Count - 2).Value)
  End Function

  ' As SQL Server does, a union member's text in a date column is converted to that date type.
  Sub ToDate(q As QueryExpression, i As Integer, tp As SqlType)
    If TypeOf q Is BinaryQueryExpression Then
      ToDate(CType(q, BinaryQueryExpression).FirstQueryExpression, i, tp) : ToDate(CType(q, BinaryQueryExpression).SecondQueryExpression, i, tp)
    ElseIf TypeOf q Is QueryParenthesisExpression Then
      ToDate(CType(q, QueryParenthesisExpression).QueryExpression, i, tp)
    ElseIf TypeOf q Is QuerySpecification AndAlso i < CType(q, QuerySpecification).SelectElements.Count Then
      Dim se = TryCast(CType(q, QuerySpecification).SelectElements(i), SelectScalarExpression)
      If se IsNot Nothing AndAlso T(se.Expression).IsStr() Then se.Expression = Fn("t_todt", tp, se.Expression)
    End If
  End Sub

  ' A member of a UNION: SQLite takes no parentheses, ORDER BY or LIMIT there, so such a member becomes a derived table.
  Function Member(q As QueryExpression) As QueryExpression
    While TypeOf q Is QueryParenthesisExpression AndAlso Not TypeOf CType(q, QueryParenthesisExpression).QueryExpression Is BinaryQueryExpression
      q = CType(q, QueryParenthesisExpression).QueryExpression
    End While
    If q.OrderByClause Is Nothing AndAlso q.OffsetClause Is Nothing AndAlso Not TypeOf q Is QueryParenthesisExpression Then Return q
    If TypeOf q Is QueryParenthesisExpression Then q = CType(q, QueryParenthesisExpression).QueryExpression
    Dim w = New QuerySpecification()
    w.SelectElements.Add(New SelectStarExpression())
    w.FromClause = New FromClause()
    w.FromClause.TableReferences.Add(New QueryDerivedTable With {.QueryExpression = q, .Alias = Id("__u" & Threading.Interlocked.Increment(Uniq))})
    Dim cs = ColsOf(q)
    If cs IsNot Nothing Then QCols(w) = cs
    Return w
  End Function

  Function FixCall(f As FunctionCall) As ScalarExpression
    Dim name = f.FunctionName.Value.ToLowerInvariant()
    If f.CallTarget IsNot Nothing Then Return f
    Dim ps = f.Parameters
    Select Case name
      Case "dateadd", "datediff", "datepart", "datename", "datediff_big"
        If ps.Count > 0 AndAlso TypeOf ps(0) Is IdentifierLiteral Then ps(0) = StrLit(CType(ps(0), IdentifierLiteral).Value)
        If ps.Count > 0 AndAlso TypeOf ps(0) Is ColumnReferenceExpression Then ps(0) = StrLit(CType(ps(0), ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value)
        If name = "dateadd" AndAlso ps.Count > 2 AndAlso T(ps(2)).K = TK.SmallDateTime Then Return Fn("t_dateadd", T(ps(2)), ps.ToArray())
      Case "object_id"
        If ps.Count > 0 AndAlso TypeOf ps(0) Is StringLiteral Then
          Dim oid = S.ObjectId(CType(ps(0), StringLiteral).Value)
          Return If(oid.HasValue, CType(Typed(New IntegerLiteral With {.Value = oid.Value.ToString()}, SqlType.IntT), ScalarExpression), Typed(New NullLiteral With {.Value = "NULL"}, SqlType.IntT))
        End If
      ' DB_NAME ignores any argument and returns the current database, unlike SQL Server, where
      ' DB_NAME(1) gives master.
      Case "db_name" : Return Typed(StrLit(S.Db), New SqlType(TK.NVarChar, 128))
      ' DB_ID returns 5 for every database and argument, whereas SQL Server returns each
      ' database's own id, such as 1 for master.
      Case "db_id" : Return Typed(New IntegerLiteral With {.Value = "5"}, SqlType.IntT)
      ' These are fixed at sa whatever the connection, while SQL Server reports the session's
      ' login or database user.
      Case "user_name", "suser_sname", "suser_name", "system_user", "current_user" : Return StrLit("sa")
      ' APP_NAME gives the machine name rather than the application name the client sent at login,
      ' as SQL Server would.
      Case "host_name", "app_name" : Return StrLit(Environment.MachineName)
      Case "isnull"
        If ps.Count = 2 Then ps(1) = CoerceTo(ps(1), T(ps(0)))
    End Select
    Dim d As FnDef = Nothing
    If Not Functions.Map.TryGetValue(name, d) Then Return f
    Dim rt = FnResult(d.Result, ps)
    f.FunctionName = Id(d.Target, False)
    Return Typed(f, rt)
  End Function

  ' Resolves [server.][db.][schema.]table to SQLite's schema.table; sysobjects and friends become views of the catalog.
  Function FixTable(t As NamedTableReference) As TableReference
    Dim so = t.SchemaObject
    Dim base = so.BaseIdentifier.Value
    Dim db = so.DatabaseIdentifier?.Value, schemaName = so.SchemaIdentifier?.Value
    Dim sch As String = Nothing
    If base.StartsWith("#") Then
      sch = "temp"
    ElseIf Not String.IsNullOrEmpty(db) Then
      sch = S.SchemaFor(db)
    End If
    Dim view = S.SysView(If(schemaName, ""), base, sch, db)
    Dim tbl = base
    If view IsNot Nothing Then
      If t.Alias Is Nothing Then t.Alias = Id(base)
      tbl = view : sch = "temp"
    End If
    ' Table hints such as NOLOCK or TABLOCK are discarded, so their locking and isolation effects
    ' in SQL Server do not apply.
    t.TableHints.Clear()
    Dim ns = New SchemaObjectName()
    If sch IsNot Nothing Then ns.Identifiers.Add(Id(sch))
    ns.Identifiers.Add(Id(tbl))
    t.SchemaObject = ns
    If t.Alias IsNot Nothing Then t.Alias.QuoteType = QuoteType.SquareBracket
    AddSource(New Source With {.Alias = If(t.Alias?.Value, base), .Schema = sch, .Table = tbl, .Cols = S.Columns(sch, tbl), .Node = t})
    Return t
  End Function

  ' ---------- statements ----------
  Public Function SelectSql(st As SelectStatement, ByRef cols As List(Of ColInfo)) As String
    Walk(st)
    Dim q = st.QueryExpression
    While TypeOf q Is QueryParenthesisExpression AndAlso q.OrderByClause Is Nothing AndAlso q.OffsetClause Is Nothing
      q = CType(q, QueryParenthesisExpression).QueryExpression
    End While
    st.QueryExpression = q
    cols = ColsOf(q)
    Return Sql(st)
  End Function

  Public Function ExprSql(e As TSqlFragment) As String
    Frames.Add(New List(Of Source))
    Dim r = Sql(WalkNode(e))
    Frames.RemoveAt(Frames.Count - 1)
    Return r
  End Function

  Public Function ExprSqlTyped(e As ScalarExpression, ByRef tp As SqlType) As String
    Frames.Add(New List(Of Source))
    Dim w = Walk(e)
    tp = T(w)
    Frames.RemoveAt(Frames.Count - 1)
    Return Sql(w)
  End Function

  Function TargetTable(tr As TableReference) As Source
    Frames.Add(New List(Of Source))
    Walk(tr)
    Dim src = Frames(Frames.Count - 1).FirstOrDefault()
    Frames.RemoveAt(Frames.Count - 1)
    Return src
  End Function

  Function Qualified(src As Source) As String
    Return If(src.Schema Is Nothing, "", "[" & src.Schema & "].") & "[" & src.Table & "]"
  End Function

  Public Function InsertSql(st As InsertStatement) As String
    Dim sp = st.InsertSpecification
    Dim tgt = TargetTable(sp.Target)
    Frames.Add(If(tgt Is Nothing, New List(Of Source), New List(Of Source) From {tgt}))
    For Each c In sp.Columns : Walk(c) : Next
    sp.InsertSource = Walk(sp.InsertSource)
    Frames.RemoveAt(Frames.Count - 1)
    Dim targetCols As List(Of ColInfo)
    If sp.Columns.Count = 0 AndAlso tgt IsNot Nothing AndAlso tgt.Cols.Count > 0 Then
      Dim nonId = tgt.Cols.Where(Function(c) Not c.Identity).ToList()
      Dim width = -1
      If TypeOf sp.InsertSource Is ValuesInsertSource AndAlso CType(sp.InsertSource, ValuesInsertSource).RowValues.Count > 0 Then width = CType(sp.InsertSource, ValuesInsertSource).RowValues(0).ColumnValues.Count
      If TypeOf sp.InsertSource Is SelectInsertSource Then width = If(ColsOf(CType(sp.InsertSource, SelectInsertSource).Select)?.Count, -1)
      targetCols = If(width = nonId.Count AndAlso nonId.Count < tgt.Cols.Count, nonId, tgt.Cols)
      If targetCols Is nonId Then
        For Each c In nonId
          Dim cr = New ColumnReferenceExpression With {.MultiPartIdentifier = New MultiPartIdentifier()}
          cr.MultiPartIdentifier.Identifiers.Add(Id(c.Name))
          sp.Columns.Add(cr)
        Next
      End If
    Else
      targetCols = sp.Columns.Select(Function(c) If(c.MultiPartIdentifier Is Nothing, Nothing, tgt?.Cols.FirstOrDefault(Function(x) Eq(x.Name, c.MultiPartIdentifier.Identifiers.Last().Value)))).ToList()
    End If
    For Each c In sp.Columns
      If c.MultiPartIdentifier Is Nothing Then Throw New SqlError(102, "Incorrect syntax in the column list of INSERT.")
      While c.MultiPartIdentifier.Identifiers.Count > 1 : c.MultiPartIdentifier.Identifiers.RemoveAt(0) : End While
    Next
    If TypeOf sp.InsertSource Is ValuesInsertSource Then
      For Each rv In CType(sp.InsertSource, ValuesInsertSource).RowValues
        For i = 0 To Math.Min(rv.ColumnValues.Count, targetCols.Count) - 1
          If targetCols(i) IsNot Nothing Then rv.ColumnValues(i) = CoerceTo(rv.ColumnValues(i), targetCols(i).Type)
        Next
      Next
    End If
    Return Sql(st)
  End Function

  ' The FROM clause's instance of the UPDATE/DELETE target (by alias, else by table name).
  Function FindTarget(tr As TableReference, frame As List(Of Source)) As Source
    Dim nt = TryCast(tr, NamedTableReference)
    If nt Is Nothing Then Return Nothing
    Dim nm = nt.SchemaObject.BaseIdentifier.Value
    If nt.SchemaObject.Identifiers.Count = 1 Then
      Dim a = frame.FirstOrDefault(Function(s) s.Alias IsNot Nothing AndAlso Eq(s.Alias, nm))
      If a IsNot Nothing Then Return a
    End If
    Return frame.FirstOrDefault(Function(s) TypeOf s.Node Is NamedTableReference AndAlso Eq(s.Table, nm))
  End Function

  Shared Function FromText(f As FromClause) As String
    Return Regex.Replace(Sql(f), "^\s*FROM\s+", "", RegexOptions.IgnoreCase)
  End Function

  Class ColFinder
    Inherits TSqlFragmentVisitor
    Public Found As Boolean
    Public Overrides Sub Visit(node As ColumnReferenceExpression)
      Found = True
    End Sub
    Public Overrides Sub Visit(node As ScalarSubquery)
      Found = True
    End Sub
  End Class

  Public Function UpdateSql(st As UpdateStatement) As String
    Dim sp = st.UpdateSpecification
    Dim frame = New List(Of Source)
    Frames.Add(frame)
    If sp.FromClause IsNot Nothing Then sp.FromClause = Walk(sp.FromClause)
    Dim inst = If(sp.FromClause IsNot Nothing, FindTarget(sp.Target, frame), Nothing)
    Dim tgt = If(inst, TargetTable(sp.Target))
    If inst Is Nothing AndAlso tgt IsNot Nothing Then frame.Insert(0, tgt)
    For Each sc In sp.SetClauses
      Dim a = TryCast(sc, AssignmentSetClause)
      If a Is Nothing Then Continue For
      a.NewValue = Walk(a.NewValue)
      If a.Column IsNot Nothing Then
        Dim cn = a.Column.MultiPartIdentifier.Identifiers.Last().Value
        Dim ci = tgt?.Cols.FirstOrDefault(Function(x) Eq(x.Name, cn))
        If ci IsNot Nothing Then a.NewValue = CoerceTo(a.NewValue, ci.Type)
        While a.Column.MultiPartIdentifier.Identifiers.Count > 1 : a.Column.MultiPartIdentifier.Identifiers.RemoveAt(0) : End While
        a.Column.MultiPartIdentifier.Identifiers(0).QuoteType = QuoteType.SquareBracket
      End If
    Next
    If sp.WhereClause IsNot Nothing Then sp.WhereClause = Walk(sp.WhereClause)
    Frames.RemoveAt(Frames.Count - 1)
    Dim where = If(sp.WhereClause?.SearchCondition Is Nothing, Nothing, Sql(sp.WhereClause.SearchCondition))
    Dim top = If(sp.TopRowFilter Is Nothing, "", " LIMIT " & Sql(sp.TopRowFilter.Expression))
    If tgt Is Nothing Then Throw New SqlError(208, "Invalid object name.")
    If inst Is Nothing AndAlso top = "" Then
      sp.Target = tgt.Node
      Return Sql(st)
    End If
    If inst Is Nothing Then
      sp.TopRowFilter = Nothing : sp.WhereClause = Nothing
      Return Sql(st) & $" WHERE rowid IN (SELECT rowid FROM {Qualified(tgt)}{If(where Is Nothing, "", " WHERE " & where)}{top})"
    End If
    Dim fromSql = FromText(sp.FromClause)
    Dim key = "[" & inst.Alias & "].rowid"
    Dim sets As New List(Of String)
    For Each sc In sp.SetClauses
      Dim a = CType(sc, AssignmentSetClause)
      Dim v = Sql(a.NewValue)
      Dim cf As New ColFinder : a.NewValue.Accept(cf)
      If cf.Found Then v = $"(SELECT {v} FROM {fromSql} WHERE {key} = [__t].rowid{If(where Is Nothing, "", " AND (" & where & ")")} LIMIT 1)"
      sets.Add(Sql(a.Column) & " = " & v)
    Next
    Return $"UPDATE {Qualified(tgt)} AS [__t] SET {String.Join(", ", sets)} WHERE [__t].rowid IN (SELECT {key} FROM {fromSql}{If(where Is Nothing, "", " WHERE " & where)}{top})"
  End Function

  Public Function DeleteSql(st As DeleteStatement) As String
    Dim sp = st.DeleteSpecification
    Dim frame = New List(Of Source)
    Frames.Add(frame)
    If sp.FromClause IsNot Nothing Then sp.FromClause = Walk(sp.FromClause)
    Dim inst = If(sp.FromClause IsNot Nothing, FindTarget(sp.Target, frame), Nothing)
    Dim tgt = If(inst, TargetTable(sp.Target))
    If inst Is Nothing AndAlso tgt IsNot Nothing Then frame.Insert(0, tgt)
    If sp.WhereClause IsNot Nothing Then sp.WhereClause = Walk(sp.WhereClause)
    Frames.RemoveAt(Frames.Count - 1)
    If tgt Is Nothing Then Throw New SqlError(208, "Invalid object name.")
    Dim where = If(sp.WhereClause?.SearchCondition Is Nothing, Nothing, Sql(sp.WhereClause.SearchCondition))
    Dim top = If(sp.TopRowFilter Is Nothing, "", " LIMIT " & Sql(sp.TopRowFilter.Expression))
    If sp.FromClause Is Nothing AndAlso top = "" Then Return $"DELETE FROM {Qualified(tgt)}{If(where Is Nothing, "", " WHERE " & where)}"
    Dim fromSql = If(sp.FromClause Is Nothing, "", FromText(sp.FromClause))
    If inst Is Nothing Then
      fromSql = Qualified(tgt) & If(fromSql = "", "", ", " & fromSql)
    End If
    Dim key = If(inst Is Nothing, Qualified(tgt), "[" & inst.Alias & "]") & ".rowid"
    Return $"DELETE FROM {Qualified(tgt)} WHERE rowid IN (SELECT {key} FROM {fromSql}{If(where Is Nothing, "", " WHERE " & where)}{top})"
  End Function

  ' Column definitions of CREATE TABLE / ALTER TABLE ADD, as SQLite column text.
  Public Function ColumnSql(cd As ColumnDefinition, pkCols As List(Of String), ByRef isIdentity As Boolean) As String
    Dim tp = TypeOfRef(cd.DataType, 1)
    Dim sb As New StringBuilder("[" & cd.ColumnIdentifier.Value & "] ")
    isIdentity = cd.IdentityOptions IsNot Nothing
    ' The declared type and the IDENTITY seed and increment are ignored, so SQLite's AUTOINCREMENT
    ' rowid starts at 1 and steps by 1, whereas SQL Server honors IDENTITY(100, 10) as given.
    If isIdentity Then Return sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT").ToString()
    If cd.ComputedColumnExpression IsNot Nothing Then Return sb.Append("AS (" & ExprSql(cd.ComputedColumnExpression) & ")").ToString()
    sb.Append(tp.StoreDecl())
    ' The column definition's own COLLATE clause is not read and every string column gets TSQL,
    ' unlike SQL Server, which keeps the declared collation.
    If tp.IsStr() Then sb.Append(" COLLATE TSQL")
    For Each c In cd.Constraints
      ' Only NOT NULL, UNIQUE and PRIMARY KEY column constraints are carried over, and CHECK and
      ' FOREIGN KEY constraints on the column are dropped, so SQL Server's enforcement of them is
      ' absent.
      If TypeOf c Is NullableConstraintDefinition AndAlso Not CType(c, NullableConstraintDefinition).Nullable Then sb.Append(" NOT NULL")
      If TypeOf c Is UniqueConstraintDefinition Then
        If CType(c, UniqueConstraintDefinition).IsPrimaryKey Then pkCols.Add(cd.ColumnIdentifier.Value) Else sb.Append(" UNIQUE")
      End If
    Next
    If cd.DefaultConstraint IsNot Nothing Then sb.Append(" DEFAULT (" & DefaultSql(cd.DefaultConstraint.Expression, tp) & ")")
    Return sb.ToString()
  End Function

  Function DefaultSql(e As ScalarExpression, tp As SqlType) As String
    Frames.Add(New List(Of Source))
    Dim w = CoerceTo(Walk(e), tp)
    Frames.RemoveAt(Frames.Count - 1)
    Return Sql(w)
  End Function
End Class
