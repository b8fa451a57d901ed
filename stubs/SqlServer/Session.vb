' Stand-in for Microsoft SQL Server: one client session over the SQLite files, running T-SQL statements.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' Where a session's results go: the TDS writer, or the console when the start scripts run.
Public Interface ISink
  Sub Rows(cols As List(Of ColInfo), rows As List(Of Object()))
  Sub Done(count As Long, cmd As Integer)
  Sub Err(num As Integer, msg As String, line As Integer)
  Sub EnvDb(newDb As String, oldDb As String)
  Sub EnvTran(type As Integer, desc As Long)
End Interface

Public Class VarVal
  Public Type As SqlType, Value As Object
End Class

Public Class Session
  Public Shared DataDir As String
  Shared SchemaVer, SpidSeq As Integer, TranSeq As Long
  Public Const CmdSelect = &HC1, CmdInsert = &HC3, CmdDelete = &HC4, CmdUpdate = &HC5
  Public Spid As Integer = Threading.Interlocked.Increment(SpidSeq) + 50
  Public Db As String, LoginDb As String = "master"
  Public Con As SqliteConnection
  Public Vars As New Dictionary(Of String, VarVal)(StringComparer.OrdinalIgnoreCase)
  Public NoCount, FmtOnly As Boolean, TranCount As Integer, TranDesc As Long, LastCount As Long
  Public Sink As ISink
  ReadOnly Attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  ReadOnly ColCache As New Dictionary(Of String, List(Of ColInfo))(StringComparer.OrdinalIgnoreCase)
  ReadOnly ViewCols As New Dictionary(Of String, List(Of ColInfo))(StringComparer.OrdinalIgnoreCase)
  ReadOnly Parser As New TSql160Parser(True)
  Dim CacheVer, CurLine As Integer
  Class ReturnSignal
    Inherits Exception
  End Class

  Shared Function Eq(a As String, b As String) As Boolean
    Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
  End Function

  ' ---------- databases: one SQLite file each ----------
  Shared Function DbFile(name As String) As String
    Return Directory.GetFiles(DataDir, "*.sqlite").FirstOrDefault(Function(f) Eq(Path.GetFileNameWithoutExtension(f), name))
  End Function

  Shared Sub CreateDbFile(name As String)
    If DbFile(name) IsNot Nothing Then Throw New SqlError(1801, $"Database '{name}' already exists. Choose a different database name.")
    Using c As New SqliteConnection("Data Source=" & Path.Combine(DataDir, name & ".sqlite") & ";Pooling=False")
      c.Open()
      Using cmd = c.CreateCommand()
        cmd.CommandText = "PRAGMA journal_mode=WAL" : cmd.ExecuteNonQuery()
      End Using
    End Using
  End Sub

  Public Sub Open(db As String)
    Dim f = DbFile(db)
    If f Is Nothing Then Throw New SqlError(4060, $"Cannot open database ""{db}"" requested by the login. The login failed.")
    CloseDb()
    Con = New SqliteConnection("Data Source=" & f & ";Pooling=False;Default Timeout=5")
    Con.Open()
    Functions.Register(Con)
    Exec("PRAGMA journal_mode=WAL; PRAGMA synchronous=NORMAL; PRAGMA busy_timeout=5000")
    Me.Db = Path.GetFileNameWithoutExtension(f)
    TranCount = 0
    For Each other In Directory.GetFiles(DataDir, "*.sqlite")
      If other <> f AndAlso Attached.Count < 9 Then Attach(Path.GetFileNameWithoutExtension(other), other)
    Next
  End Sub

  Public Sub CloseDb()
    Con?.Dispose()
    Con = Nothing : Attached.Clear() : ViewCols.Clear() : ColCache.Clear()
  End Sub

  Sub Attach(name As String, file As String)
    Using cmd = Con.CreateCommand()
      cmd.CommandText = $"ATTACH DATABASE @f AS [{name}]"
      cmd.Parameters.AddWithValue("@f", file)
      cmd.ExecuteNonQuery()
    End Using
    Attached(name) = name
  End Sub

  ' The SQLite schema that holds database db: Nothing for the session's own (main), temp for tempdb, else the attached one.
  Public Function SchemaFor(db As String) As String
    If Eq(db, Me.Db) Then Return Nothing
    If Eq(db, "tempdb") Then Return "temp"
    If Attached.ContainsKey(db) Then Return Attached(db)
    Dim f = DbFile(db)
    If f Is Nothing Then Throw New SqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.")
    Attach(Path.GetFileNameWithoutExtension(f), f)
    Return Attached(db)
  End Function

  Public Shared Sub SchemaChanged()
    Threading.Interlocked.Increment(SchemaVer)
  End Sub

  Public Function Columns(sch As String, tbl As String) As List(Of ColInfo)
    If CacheVer <> SchemaVer Then ColCache.Clear() : CacheVer = SchemaVer
    Dim key = sch & "." & tbl, r As List(Of ColInfo) = Nothing
    If sch = "temp" AndAlso ViewCols.TryGetValue(tbl, r) Then Return r
    If ColCache.TryGetValue(key, r) Then Return r
    r = New List(Of ColInfo)
    Using cmd = Con.CreateCommand()
      cmd.CommandText = $"PRAGMA {If(sch Is Nothing, "", "[" & sch & "].")}table_info([{tbl}])"
      Using rd = cmd.ExecuteReader()
        While rd.Read()
          Dim decl = If(rd.IsDBNull(2), "", rd.GetString(2))
          r.Add(New ColInfo(rd.GetString(1), SqlType.Parse(decl), decl = "INTEGER" AndAlso rd.GetInt64(5) = 1))
        End While
      End Using
    End Using
    If r.Count > 0 Then ColCache(key) = r
    Return r
  End Function

  ' sysobjects, sys.tables, INFORMATION_SCHEMA.TABLES and the like, as temp views of SQLite's catalog.
  Public Function SysView(schemaName As String, base As String, sch As String, db As String) As String
    Dim b = base.ToLowerInvariant(), s = schemaName.ToLowerInvariant(), kind As String = Nothing
    If b = "sysobjects" OrElse b = "syscolumns" OrElse b = "sysdatabases" Then kind = b
    If s = "sys" AndAlso {"tables", "objects", "columns", "databases", "views"}.Contains(b) Then kind = "sys_" & b
    If s = "information_schema" AndAlso (b = "tables" OrElse b = "columns") Then kind = "is_" & b
    If kind Is Nothing Then Return Nothing
    Dim target = If(sch, "main"), dbName = If(db, Me.Db)
    Dim v = $"__{kind}_{target}"
    If kind.EndsWith("databases") Then
      Exec("CREATE TEMP TABLE IF NOT EXISTS [__databases] (name text COLLATE TSQL, dbid int, database_id int); DELETE FROM temp.[__databases]")
      Dim i = 0
      ' Database ids are numbered by sorted file name each time this view is built, so they shift
      ' when databases are added or dropped; SQL Server keeps each database_id fixed.
      For Each f In Directory.GetFiles(DataDir, "*.sqlite").OrderBy(Function(x) x)
        i += 1
        Exec($"INSERT INTO temp.[__databases] VALUES ('{Path.GetFileNameWithoutExtension(f).Replace("'", "''")}', {i}, {i})")
      Next
      Return "__databases"
    End If
    If ViewCols.ContainsKey(v) Then Return v
    Dim m = $"[{target}].sqlite_master", u = "{0}name NOT LIKE 'sqlite!_%' ESCAPE '!' AND {0}name NOT LIKE '!_!_%' ESCAPE '!'"
    Dim ty = "CASE type WHEN 'view' THEN 'V' ELSE 'U' END", dt = "'2000-01-01 00:00:00.000'"
    Dim cols As String(,), from = $"{m} WHERE type IN ('table','view') AND {String.Format(u, "")}"
    Select Case kind
      ' crdate here, and create_date and modify_date in the sys views below, are one fixed
      ' constant for every object, while SQL Server stores each object's real creation and change
      ' times.
      Case "sysobjects" : cols = {{"name", "name", "nvarchar(128)"}, {"rowid", "id", "int"}, {ty, "xtype", "char(2)"}, {ty, "type", "char(2)"}, {"1", "uid", "smallint"}, {"0", "parent_obj", "int"}, {dt, "crdate", "datetime"}}
      Case "sys_tables", "sys_objects", "sys_views"
        cols = {{"name", "name", "nvarchar(128)"}, {"rowid", "object_id", "int"}, {"1", "schema_id", "int"}, {ty, "type", "char(2)"}, {"CASE type WHEN 'view' THEN 'VIEW' ELSE 'USER_TABLE' END", "type_desc", "nvarchar(60)"}, {dt, "create_date", "datetime"}, {dt, "modify_date", "datetime"}}
        from = $"{m} WHERE type IN ({If(kind = "sys_tables", "'table'", If(kind = "sys_views", "'view'", "'table','view'"))}) AND {String.Format(u, "")}"
      ' TABLE_SCHEMA is always 'dbo' here and in the column views, whereas SQL Server reports the
      ' schema that actually owns each object.
      Case "is_tables" : cols = {{$"'{dbName}'", "TABLE_CATALOG", "nvarchar(128)"}, {"'dbo'", "TABLE_SCHEMA", "nvarchar(128)"}, {"name", "TABLE_NAME", "nvarchar(128)"}, {"CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END", "TABLE_TYPE", "varchar(10)"}}
      Case Else ' syscolumns, sys.columns, INFORMATION_SCHEMA.COLUMNS
        cols = {{$"'{dbName}'", "TABLE_CATALOG", "nvarchar(128)"}, {"'dbo'", "TABLE_SCHEMA", "nvarchar(128)"}, {"m.name", "TABLE_NAME", "nvarchar(128)"}, {"p.name", "COLUMN_NAME", "nvarchar(128)"},
                {"p.cid + 1", "ORDINAL_POSITION", "int"}, {"p.dflt_value", "COLUMN_DEFAULT", "nvarchar(4000)"}, {"CASE p.[notnull] WHEN 0 THEN 'YES' ELSE 'NO' END", "IS_NULLABLE", "varchar(3)"},
                {"t_typename(p.type)", "DATA_TYPE", "nvarchar(128)"}, {"t_typelen(p.type)", "CHARACTER_MAXIMUM_LENGTH", "int"}, {"p.name", "name", "nvarchar(128)"}, {"m.rowid", "id", "int"},
                {"m.rowid", "object_id", "int"}, {"p.cid + 1", "colid", "smallint"}, {"p.cid + 1", "column_id", "int"}}
        from = $"{m} m JOIN pragma_table_info(m.name, '{target}') p WHERE m.type IN ('table','view') AND {String.Format(u, "m.")}"
    End Select
    Dim sel = String.Join(", ", Enumerable.Range(0, cols.GetLength(0)).Select(Function(i) $"{cols(i, 0)} AS [{cols(i, 1)}]"))
    Exec($"CREATE TEMP VIEW IF NOT EXISTS [{v}] AS SELECT {sel} FROM {from}")
    ViewCols(v) = Enumerable.Range(0, cols.GetLength(0)).Select(Function(i) New ColInfo(cols(i, 1), SqlType.Parse(cols(i, 2)))).ToList()
    Return v
  End Function

  Public Function ObjectId(name As String) As Long?
    Dim parts = name.Split("."c).Select(Function(p) p.Trim("["c, "]"c)).ToArray()
    Dim tbl = parts.Last(), sch As String = If(tbl.StartsWith("#"), "temp", Nothing)
    If parts.Length >= 3 AndAlso parts(parts.Length - 3) <> "" AndAlso sch Is Nothing Then sch = SchemaFor(parts(parts.Length - 3))
    Using cmd = Con.CreateCommand()
      cmd.CommandText = $"SELECT rowid FROM [{If(sch, "main")}].sqlite_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE"
      cmd.Parameters.AddWithValue("@n", tbl)
      Dim r = cmd.ExecuteScalar()
      Return If(r Is Nothing, CType(Nothing, Long?), CLng(r))
    End Using
  End Function

  Public Function VarType(name As String) As SqlType
    Dim v As VarVal = Nothing
    Return If(Vars.TryGetValue(name, v), v.Type, SqlType.Unknown)
  End Function

  ' ---------- running SQLite ----------
  Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") = "1"

  Function Cmd(sql As String) As SqliteCommand
    If Trace Then Console.Error.WriteLine("sqlite> " & sql)
    Dim c = Con.CreateCommand()
    c.CommandText = sql
    For Each kv In Vars
      If sql.IndexOf(kv.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then c.Parameters.AddWithValue(kv.Key, If(kv.Value.Value, DBNull.Value))
    Next
    Return c
  End Function

  Public Function Exec(sql As String) As Integer
    Using c = Cmd(sql)
      Return c.ExecuteNonQuery()
    End Using
  End Function

  Function Scalar(sql As String) As Object
    Using c = Cmd(sql)
      Dim r = c.ExecuteScalar()
      Return If(TypeOf r Is DBNull, Nothing, r)
    End Using
  End Function

  ' Runs a query; the columns get SQL Server types: inferred, else declared, else from the values.
  Function Query(sql As String, cols As List(Of ColInfo), ByRef rows As List(Of Object())) As List(Of ColInfo)
    rows = New List(Of Object())
    Using c = Cmd(sql), r = c.ExecuteReader()
      Dim n = r.FieldCount
      Dim res As New List(Of ColInfo)
      For i = 0 To n - 1
        Dim ci = If(cols IsNot Nothing AndAlso cols.Count = n, cols(i), Nothing)
        Dim tp = If(ci?.Type, SqlType.Unknown)
        If Not tp.IsKnown() Then
          Try
            Dim d = r.GetDataTypeName(i), dt = SqlType.Parse(d)
            If Not {"INTEGER", "REAL", "TEXT", "BLOB"}.Contains(d) AndAlso dt.K <> TK.Decimal Then tp = dt
          Catch
          End Try
        End If
        res.Add(New ColInfo(If(ci?.Name, r.GetName(i)), If(tp.IsKnown(), tp, If(ci?.Type, SqlType.Unknown)), ci IsNot Nothing AndAlso ci.Identity))
      Next
      While r.Read()
        Dim a(n - 1) As Object
        For i = 0 To n - 1
          a(i) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
        Next
        rows.Add(a)
      End While
      For i = 0 To n - 1
        res(i).Type = Settle(res(i).Type, rows, i)
      Next
      Return res
    End Using
  End Function

  ' The final type of a result column, checked against its values.
  Shared Function Settle(tp As SqlType, rows As List(Of Object()), i As Integer) As SqlType
    Dim allInt = True, allNum = True, allDate = True, any = False, maxLen = 0, isBlob = False, big = False
    For Each r In rows
      Dim v = r(i)
      If v Is Nothing Then Continue For
      any = True
      If TypeOf v Is Long Then
        allDate = False : big = big OrElse Math.Abs(CLng(v)) > Integer.MaxValue
      ElseIf TypeOf v Is Double Then
        allInt = False : allDate = False
      ElseIf TypeOf v Is Byte() Then
        isBlob = True : allInt = False : allNum = False : allDate = False : maxLen = Math.Max(maxLen, CType(v, Byte()).Length)
      Else
        Dim s = CStr(v)
        maxLen = Math.Max(maxLen, s.Length)
        allInt = False : allNum = False
        If Not Conv.IsIso(s) Then allDate = False
      End If
    Next
    If tp.IsKnown() Then
      If tp.IsStr() Then
        If tp.Len >= 0 AndAlso maxLen > tp.Len Then Return New SqlType(tp.K, maxLen)
        If tp.Len = 0 Then Return New SqlType(tp.K, Math.Max(1, maxLen))
        Return tp
      End If
      If tp.IsNum() AndAlso Not allNum Then Return New SqlType(TK.NVarChar, Math.Max(1, maxLen))
      If tp.IsDate() AndAlso any AndAlso Not allDate AndAlso Not allNum Then Return New SqlType(TK.NVarChar, Math.Max(1, maxLen))
      Return tp
    End If
    If Not any Then Return SqlType.IntT
    If isBlob Then Return New SqlType(TK.VarBinary, Math.Max(1, maxLen))
    If allInt Then Return If(big, New SqlType(TK.BigInt), SqlType.IntT)
    If allNum Then Return SqlType.FloatT
    If allDate Then Return SqlType.DateTimeT
    Return New SqlType(TK.NVarChar, Math.Max(1, maxLen))
  End Function

  ' ---------- batches ----------
  Public Sub RunBatch(text As String, sink As ISink)
    Me.Sink = sink
    Dim errs As IList(Of ParseError) = Nothing
    Dim script = CType(Parser.Parse(New StringReader(text), errs), TSqlScript)
    If errs.Count > 0 Then
      ' Every parse failure is reported here as error 102 with the parser's first message only,
      ' whereas SQL Server picks among several syntax error numbers (such as 156 for a keyword)
      ' and may report more than one error.
      sink.Err(102, errs(0).Message, errs(0).Line)
      Return
    End If
    Try
      For Each b In script.Batches
        RunList(b.Statements)
      Next
    Catch ex As ReturnSignal
    Catch ex As Exception
      Report(ex, CurLine)
    End Try
  End Sub

  ' Constraint errors end only their statement, as in SQL Server; other errors end the batch.
  Shared Function StatementLevel(ex As Exception) As Boolean
    If TypeOf ex Is SqlError Then Return {2627, 2601, 515, 547, 8152}.Contains(CType(ex, SqlError).Number)
    Return TypeOf ex Is SqliteException AndAlso ex.Message.Contains("constraint failed")
  End Function

  Sub RunList(sts As IEnumerable(Of TSqlStatement))
    For Each st In sts
      Try
        Exec(st)
      Catch ex As Exception When StatementLevel(ex)
        Report(ex, st.StartLine)
      End Try
    Next
  End Sub

  Sub Report(ex As Exception, line As Integer)
    Dim num = 50000, msg = ex.Message
    If TypeOf ex Is SqlError Then
      num = CType(ex, SqlError).Number
    ElseIf TypeOf ex Is SqliteException Then
      Dim m = Regex.Match(ex.Message, "^SQLite Error \d+: '(.*)'\.?$", RegexOptions.Singleline)
      msg = If(m.Success, m.Groups(1).Value, ex.Message)
      Dim mm As Match
      mm = Regex.Match(msg, "^no such table: (?:\w+\.)?(.+)$")
      If mm.Success Then num = 208 : msg = $"Invalid object name '{mm.Groups(1).Value}'."
      mm = Regex.Match(msg, "^no such column: (.+)$")
      If mm.Success Then num = 207 : msg = $"Invalid column name '{mm.Groups(1).Value.Replace("[", "").Replace("]", "")}'."
      mm = Regex.Match(msg, "^ambiguous column name: (.+)$")
      If mm.Success Then num = 209 : msg = $"Ambiguous column name '{mm.Groups(1).Value}'."
      mm = Regex.Match(msg, "^UNIQUE constraint failed: (\w+)\.")
      ' Every SQLite UNIQUE failure becomes error 2627 naming a made-up PK_ constraint, even when
      ' a UNIQUE constraint or unique index was hit; SQL Server names the actual constraint and
      ' reports unique index violations as 2601.
      If mm.Success Then num = 2627 : msg = $"Violation of PRIMARY KEY constraint 'PK_{mm.Groups(1).Value}'. Cannot insert duplicate key in object 'dbo.{mm.Groups(1).Value}'."
      mm = Regex.Match(msg, "^NOT NULL constraint failed: (\w+)\.(\w+)")
      If mm.Success Then num = 515 : msg = $"Cannot insert the value NULL into column '{mm.Groups(2).Value}', table '{Db}.dbo.{mm.Groups(1).Value}'; column does not allow nulls. INSERT fails."
      mm = Regex.Match(msg, "^(?:table|view) (?:\S+\.)?(\S+) already exists")
      If mm.Success Then num = 2714 : msg = "There is already an object named '" & mm.Groups(1).Value.Trim(ChrW(34), "["c, "]"c) & "' in the database."
      If msg.StartsWith("near ") Then num = 102 : msg = "Incorrect syntax " & msg
      If msg.Contains("database is locked") Then num = 1222 : msg = "Lock request time out period exceeded."
      If msg.StartsWith("Conversion failed when converting date") Then num = 241
      If msg.StartsWith("Conversion failed when converting the") Then num = 245
    ElseIf ex.Message.StartsWith("Must add values for the following parameters: ") Then
      num = 137 : msg = "Must declare the scalar variable " & ChrW(34) & ex.Message.Substring(ex.Message.IndexOf(": ") + 2).Split(","c)(0).Trim().TrimEnd("."c) & ChrW(34) & "."
    ElseIf TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException Then
      num = 8114
    End If
    Console.Error.WriteLine($"[{Db}] error {num}: {msg}")
    Sink.Err(num, msg, line)
  End Sub

  Function EvalBool(p As BooleanExpression) As Boolean
    Dim sql = New Rewriter(Me).ExprSql(p)
    Return Convert.ToInt64(Scalar($"SELECT CASE WHEN {sql} THEN 1 ELSE 0 END")) = 1
  End Function

  Function EvalScalar(e As ScalarExpression, target As SqlType) As Object
    Dim tp As SqlType = Nothing
    Dim sql = New Rewriter(Me).ExprSqlTyped(e, tp)
    Dim v = Scalar("SELECT " & sql)
    Return If(target.IsKnown(), Conv.ConvertTo(v, target, 0, tp), v)
  End Function

  Function Resolve(so As SchemaObjectName, ByRef tbl As String) As String
    tbl = so.BaseIdentifier.Value
    If tbl.StartsWith("#") Then Return "temp"
    Dim db = so.DatabaseIdentifier?.Value
    Return If(String.IsNullOrEmpty(db), Nothing, SchemaFor(db))
  End Function

  Shared Function Q(sch As String, tbl As String) As String
    Return If(sch Is Nothing, "", "[" & sch & "].") & "[" & tbl & "]"
  End Function

  Sub Done(count As Long, cmd As Integer)
    LastCount = Math.Max(count, 0)
    Sink.Done(If(NoCount, -1, count), cmd)
  End Sub

  ' Datetime columns hold 'yyyy-MM-dd HH:mm:ss.fff' text: triggers bring every value written to them to that form.
  Sub DateTriggers(sch As String, tbl As String)
    Dim dcols = Columns(sch, tbl).Where(Function(c) c.Type.IsDate()).ToList()
    Dim pre = If(sch Is Nothing, "", "[" & sch & "].")
    Dim tname = $"__dt_{tbl}"
    Exec($"DROP TRIGGER IF EXISTS {pre}[{tname}_i]; DROP TRIGGER IF EXISTS {pre}[{tname}_u]")
    If dcols.Count = 0 Then Return
    Dim cond = String.Join(" OR ", dcols.Select(Function(c) $"t_dtbad(NEW.[{c.Name}])"))
    Dim sets = String.Join(", ", dcols.Select(Function(c) $"[{c.Name}] = t_todt([{c.Name}])"))
    Dim ofs = String.Join(", ", dcols.Select(Function(c) $"[{c.Name}]"))
    Exec($"CREATE TRIGGER {pre}[{tname}_i] AFTER INSERT ON [{tbl}] WHEN {cond} BEGIN UPDATE [{tbl}] SET {sets} WHERE rowid = NEW.rowid; END")
    Exec($"CREATE TRIGGER {pre}[{tname}_u] AFTER UPDATE OF {ofs} ON [{tbl}] WHEN {cond} BEGIN UPDATE [{tbl}] SET {sets} WHERE rowid = NEW.rowid; END")
  End Sub

  Sub CreateTable(sch As String, tbl As String, colSql As List(Of String))
    Exec($"CREATE TABLE {Q(sch, tbl)} ({String.Join(", ", colSql)})")
    SchemaChanged()
    DateTriggers(sch, tbl)
  End Sub

  ' ---------- transactions ----------
  Public Sub BeginTran()
    TranCount += 1
    If TranCount > 1 Then Return
    Exec("BEGIN")
    TranDesc = Threading.Interlocked.Increment(TranSeq)
    Sink.EnvTran(8, TranDesc)
  End Sub

  Public Sub CommitTran()
    If TranCount = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
    TranCount -= 1
    If TranCount > 0 Then Return
    If Not Con.NoTransaction() Then Exec("COMMIT")
    Sink.EnvTran(9, TranDesc)
  End Sub

  Public Sub RollbackTran(Optional savepoint As String = Nothing)
    If savepoint IsNot Nothing AndAlso TranCount > 0 Then Exec($"ROLLBACK TO [{savepoint}]") : Return
    If TranCount = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
    TranCount = 0
    Try
      Exec("ROLLBACK")
    Catch ex As SqliteException
    End Try
    Sink.EnvTran(10, TranDesc)
  End Sub

  ' ---------- statements ----------
  Sub Exec(st As TSqlStatement)
    CurLine = st.StartLine
    Select Case True
      Case TypeOf st Is IfStatement
        Dim s = CType(st, IfStatement)
        If EvalBool(s.Predicate) Then
          Exec(s.ThenStatement)
        ElseIf s.ElseStatement IsNot Nothing Then
          Exec(s.ElseStatement)
        End If
      Case TypeOf st Is BeginEndBlockStatement
        RunList(CType(st, BeginEndBlockStatement).StatementList.Statements)
      Case TypeOf st Is WhileStatement
        Dim s = CType(st, WhileStatement), n = 0
        ' The loop stops silently after one million iterations, while SQL Server places no such
        ' cap on WHILE.
        While EvalBool(s.Predicate) AndAlso n < 1000000
          Exec(s.Statement) : n += 1
        End While
      Case TypeOf st Is UseStatement
        Dim old = Db
        If TranCount > 0 Then Throw New SqlError(226, "USE statement not allowed within multi-statement transaction.")
        Open(CType(st, UseStatement).DatabaseName.Value)
        Sink.EnvDb(Db, old)
      Case TypeOf st Is CreateDatabaseStatement
        CreateDbFile(CType(st, CreateDatabaseStatement).DatabaseName.Value)
        Done(-1, 0)
      Case TypeOf st Is DropDatabaseStatement
        Dim s = CType(st, DropDatabaseStatement)
        For Each d In s.Databases
          Dim f = DbFile(d.Value)
          If f Is Nothing Then
            If s.IsIfExists Then Continue For
            Throw New SqlError(3701, $"Cannot drop the database '{d.Value}', because it does not exist or you do not have permission.")
          End If
          If Eq(d.Value, Db) Then Throw New SqlError(3702, $"Cannot drop database ""{d.Value}"" because it is currently in use.")
          If Attached.ContainsKey(d.Value) Then Exec($"DETACH DATABASE [{Attached(d.Value)}]") : Attached.Remove(d.Value) : ViewCols.Clear()
          SqliteConnection.ClearAllPools()
          For Each x In {f, f & "-wal", f & "-shm"} : If File.Exists(x) Then File.Delete(x)
          Next
        Next
        Done(-1, 0)
      Case TypeOf st Is PredicateSetStatement
        Dim s = CType(st, PredicateSetStatement)
        If s.Options.HasFlag(SetOptions.NoCount) Then NoCount = s.IsOn
        If s.Options.HasFlag(SetOptions.FmtOnly) Then FmtOnly = s.IsOn
      Case TypeOf st Is SetCommandStatement
        For Each c In CType(st, SetCommandStatement).Commands.OfType(Of GeneralSetCommand)()
          ' Only day-first versus not is kept, so dmy and dym both set day-first and every other
          ' format clears it; SQL Server tells all six DATEFORMAT orders apart.
          If c.CommandType = GeneralSetCommandType.DateFormat Then Conv.DayFirst = CType(c.Parameter, Literal).Value.ToLowerInvariant().StartsWith("d")
        Next
      ' These statements are accepted and ignored: PRINT sends no message, and SET
      ' IDENTITY_INSERT, SET ROWCOUNT, SET TEXTSIZE, isolation levels and the other ON/OFF options
      ' have no effect, unlike SQL Server, where each changes later behaviour or output.
      Case TypeOf st Is SetIdentityInsertStatement, TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is PrintStatement,
           TypeOf st Is SetOnOffStatement, TypeOf st Is SetRowCountStatement, TypeOf st Is SetTextSizeStatement
      Case TypeOf st Is DeclareVariableStatement
        For Each d In CType(st, DeclareVariableStatement).Declarations
          Dim tp = Rewriter.TypeOfRef(d.DataType, 1)
          Vars(d.VariableName.Value) = New VarVal With {.Type = tp, .Value = If(d.Value Is Nothing, Nothing, EvalScalar(d.Value, tp))}
        Next
      Case TypeOf st Is SetVariableStatement
        Dim s = CType(st, SetVariableStatement)
        Dim v As VarVal = Nothing
        If Not Vars.TryGetValue(s.Variable.Name, v) Then Throw New SqlError(137, $"Must declare the scalar variable ""{s.Variable.Name}"".")
        v.Value = EvalScalar(s.Expression, v.Type)
      Case TypeOf st Is BeginTransactionStatement : BeginTran() : Done(-1, 0)
      Case TypeOf st Is CommitTransactionStatement : CommitTran() : Done(-1, 0)
      Case TypeOf st Is RollbackTransactionStatement
        Dim nm = CType(st, RollbackTransactionStatement).Name
        RollbackTran(If(nm IsNot Nothing AndAlso TranCount > 0 AndAlso Not String.IsNullOrEmpty(nm.Value), nm.Value, Nothing)) : Done(-1, 0)
      Case TypeOf st Is SaveTransactionStatement
        Exec($"SAVEPOINT [{CType(st, SaveTransactionStatement).Name.Value}]") : Done(-1, 0)
      Case TypeOf st Is ReturnStatement : Throw New ReturnSignal()
      Case TypeOf st Is CreateTableStatement
        Dim s = CType(st, CreateTableStatement)
        Dim tbl As String = Nothing, sch = Resolve(s.SchemaObjectName, tbl)
        Dim rw = New Rewriter(Me), pk As New List(Of String), cols As New List(Of String), hasId = False
        For Each cd In s.Definition.ColumnDefinitions
          Dim isId As Boolean
          cols.Add(rw.ColumnSql(cd, pk, isId))
          hasId = hasId OrElse isId
        Next
        For Each tc In s.Definition.TableConstraints
          Dim u = TryCast(tc, UniqueConstraintDefinition)
          If u Is Nothing Then Continue For
          Dim names = u.Columns.Select(Function(c) "[" & c.Column.MultiPartIdentifier.Identifiers.Last().Value & "]").ToList()
          If u.IsPrimaryKey Then pk.AddRange(names.Select(Function(x) x.Trim("["c, "]"c))) Else cols.Add($"UNIQUE ({String.Join(", ", names)})")
        Next
        If pk.Count > 0 Then cols.Add($"{If(hasId, "UNIQUE", "PRIMARY KEY")} ({String.Join(", ", pk.Select(Function(x) "[" & x & "]"))})")
        CreateTable(sch, tbl, cols)
        Done(-1, 0)
      Case TypeOf st Is AlterTableAddTableElementStatement
        Dim s = CType(st, AlterTableAddTableElementStatement)
        Dim tbl As String = Nothing, sch = Resolve(s.SchemaObjectName, tbl)
        Dim rw = New Rewriter(Me)
        For Each cd In s.Definition.ColumnDefinitions
          Dim isId As Boolean
          Exec($"ALTER TABLE {Q(sch, tbl)} ADD COLUMN {rw.ColumnSql(cd, New List(Of String), isId)}")
        Next
        SchemaChanged() : DateTriggers(sch, tbl)
        Done(-1, 0)
      Case TypeOf st Is AlterTableDropTableElementStatement
        Dim s = CType(st, AlterTableDropTableElementStatement)
        Dim tbl As String = Nothing, sch = Resolve(s.SchemaObjectName, tbl)
        For Each e In s.AlterTableDropTableElements
          If e.TableElementType = TableElementType.Column Then Exec($"ALTER TABLE {Q(sch, tbl)} DROP COLUMN [{e.Name.Value}]")
        Next
        SchemaChanged() : DateTriggers(sch, tbl)
        Done(-1, 0)
      ' ALTER COLUMN and constraint changes only report completion and leave the table unchanged,
      ' whereas SQL Server applies them.
      Case TypeOf st Is AlterTableAlterColumnStatement, TypeOf st Is AlterTableConstraintModificationStatement
        Done(-1, 0)
      Case TypeOf st Is DropTableStatement
        Dim s = CType(st, DropTableStatement)
        For Each o In s.Objects
          Dim tbl As String = Nothing, sch = Resolve(o, tbl)
          If Not s.IsIfExists AndAlso Columns(sch, tbl).Count = 0 Then Throw New SqlError(3701, $"Cannot drop the table '{tbl}', because it does not exist or you do not have permission.")
          Exec($"DROP TABLE IF EXISTS {Q(sch, tbl)}")
        Next
        SchemaChanged()
        Done(-1, 0)
      Case TypeOf st Is DropViewStatement
        For Each o In CType(st, DropViewStatement).Objects
          Dim tbl As String = Nothing, sch = Resolve(o, tbl)
          ' A missing view is skipped even without IF EXISTS, whereas SQL Server raises error 3701
          ' for it.
          Exec($"DROP VIEW IF EXISTS {Q(sch, tbl)}")
        Next
        SchemaChanged() : Done(-1, 0)
      Case TypeOf st Is CreateViewStatement
        Dim s = CType(st, CreateViewStatement)
        Dim tbl As String = Nothing, sch = Resolve(s.SchemaObjectName, tbl), cols As List(Of ColInfo) = Nothing
        Exec($"CREATE VIEW {Q(sch, tbl)} AS {New Rewriter(Me).SelectSql(s.SelectStatement, cols)}")
        SchemaChanged() : Done(-1, 0)
      Case TypeOf st Is TruncateTableStatement
        Dim tbl As String = Nothing, sch = Resolve(CType(st, TruncateTableStatement).TableName, tbl)
        Exec($"DELETE FROM {Q(sch, tbl)}")
        Try
          Exec($"DELETE FROM {If(sch Is Nothing, "", "[" & sch & "].")}sqlite_sequence WHERE name = '{tbl.Replace("'", "''")}'")
        Catch ex As SqliteException
        End Try
        Done(-1, 0)
      Case TypeOf st Is CreateIndexStatement
        Dim s = CType(st, CreateIndexStatement)
        Dim tbl As String = Nothing, sch = Resolve(s.OnName, tbl)
        Dim cols = String.Join(", ", s.Columns.Select(Function(c) "[" & c.Column.MultiPartIdentifier.Identifiers.Last().Value & "]"))
        ' The index is stored under the name table_index, and IF NOT EXISTS makes a repeated name
        ' pass silently; SQL Server raises an error when the index name already exists on the
        ' table.
        Exec($"CREATE {If(s.Unique, "UNIQUE ", "")}INDEX IF NOT EXISTS {Q(sch, tbl & "_" & s.Name.Value)} ON [{tbl}] ({cols})")
        Done(-1, 0)
      Case TypeOf st Is DropIndexStatement
        For Each c In CType(st, DropIndexStatement).DropIndexClauses.OfType(Of DropIndexClause)()
          Dim tbl As String = Nothing, sch = Resolve(c.Object, tbl)
          ' A missing index is skipped silently, whereas SQL Server raises error 3701 unless IF
          ' EXISTS is given.
          Exec($"DROP INDEX IF EXISTS {Q(sch, tbl & "_" & c.Index.Value)}")
        Next
        Done(-1, 0)
      Case TypeOf st Is SelectStatement : RunSelect(CType(st, SelectStatement))
      Case FmtOnly AndAlso (TypeOf st Is InsertStatement OrElse TypeOf st Is UpdateStatement OrElse TypeOf st Is DeleteStatement)
      Case TypeOf st Is InsertStatement
        Dim n = Exec(New Rewriter(Me).InsertSql(CType(st, InsertStatement)))
        Done(n, CmdInsert)
      Case TypeOf st Is UpdateStatement
        Dim n = Exec(New Rewriter(Me).UpdateSql(CType(st, UpdateStatement)))
        Done(n, CmdUpdate)
      Case TypeOf st Is DeleteStatement
        Dim n = Exec(New Rewriter(Me).DeleteSql(CType(st, DeleteStatement)))
        Done(n, CmdDelete)
      Case TypeOf st Is ExecuteStatement
        Dim pr = TryCast(CType(st, ExecuteStatement).ExecuteSpecification.ExecutableEntity, ExecutableProcedureReference)
        Dim nm = If(pr?.ProcedureReference?.ProcedureReference?.Name?.BaseIdentifier?.Value, "?")
        ' Any EXECUTE fails with 2812, including system procedures such as sp_executesql that SQL
        ' Server would run.
        Throw New SqlError(2812, $"Could not find stored procedure '{nm}'.")
      Case Else
        Throw New SqlError(50000, $"The SQL Server stand-in does not run {st.GetType().Name}.")
    End Select
  End Sub

  Sub RunSelect(st As SelectStatement)
    Dim into = st.Into
    st.Into = Nothing
    Dim qs = TryCast(st.QueryExpression, QuerySpecification)
    Dim setVars = qs IsNot Nothing AndAlso qs.SelectElements.Count > 0 AndAlso qs.SelectElements.All(Function(e) TypeOf e Is SelectSetVariable)
    Dim targets As New List(Of String)
    If setVars Then
      For i = 0 To qs.SelectElements.Count - 1
        Dim sv = CType(qs.SelectElements(i), SelectSetVariable)
        targets.Add(sv.Variable.Name)
        qs.SelectElements(i) = New SelectScalarExpression With {.Expression = sv.Expression}
      Next
    End If
    Dim cols As List(Of ColInfo) = Nothing
    Dim sql = New Rewriter(Me).SelectSql(st, cols)
    Dim rows As List(Of Object()) = Nothing
    Dim res = Query(sql, cols, rows)
    If setVars Then
      If rows.Count > 0 Then
        For i = 0 To targets.Count - 1
          Dim v As VarVal = Nothing
          If Not Vars.TryGetValue(targets(i), v) Then Throw New SqlError(137, $"Must declare the scalar variable ""{targets(i)}"".")
          v.Value = Conv.ConvertTo(rows.Last()(i), v.Type, 0, res(i).Type)
        Next
      End If
      LastCount = rows.Count
      Return
    End If
    If FmtOnly Then rows.Clear()
    If into Is Nothing Then
      Sink.Rows(res, rows)
      Done(rows.Count, CmdSelect)
      Return
    End If
    ' SELECT ... INTO: a new table with the columns' SQL Server types, then the rows.
    Dim tbl As String = Nothing, sch = Resolve(into, tbl)
    If Columns(sch, tbl).Count > 0 Then Throw New SqlError(2714, $"There is already an object named '{tbl}' in the database.")
    If res.Any(Function(c) String.IsNullOrEmpty(c.Name)) Then Throw New SqlError(1038, "An object or column name is missing or empty. For SELECT INTO statements, verify each column has a column name. In other statements, look for empty alias names.")
    Dim dup = res.GroupBy(Function(c) c.Name.ToLowerInvariant()).FirstOrDefault(Function(g) g.Count() > 1)
    If dup IsNot Nothing Then Throw New SqlError(2705, $"Column names in each table must be unique. Column name '{dup.First().Name}' in table '{tbl}' is specified more than once.")
    CreateTable(sch, tbl, res.Select(Function(c) $"[{c.Name}] {c.Type.StoreDecl()}{If(c.Type.IsStr(), " COLLATE TSQL", "")}").ToList())
    Exec("SAVEPOINT [__into]")
    Try
      Using c = Con.CreateCommand()
        c.CommandText = $"INSERT INTO {Q(sch, tbl)} VALUES ({String.Join(", ", res.Select(Function(x, i) "@p" & i))})"
        Dim ps = res.Select(Function(x, i) c.Parameters.Add("@p" & i, SqliteType.Text)).ToArray()
        For Each r In rows
          For i = 0 To ps.Length - 1
            Dim v = r(i)
            If v IsNot Nothing AndAlso res(i).Type.IsNum() AndAlso TypeOf v Is String Then v = Conv.ToNum(v)
            ps(i).SqliteType = If(TypeOf v Is Long, SqliteType.Integer, If(TypeOf v Is Double, SqliteType.Real, If(TypeOf v Is Byte(), SqliteType.Blob, SqliteType.Text)))
            ps(i).Value = If(v, DBNull.Value)
          Next
          c.ExecuteNonQuery()
        Next
      End Using
      Exec("RELEASE [__into]")
    Catch
      Exec("ROLLBACK TO [__into]") : Exec("RELEASE [__into]")
      Throw
    End Try
    Done(rows.Count, CmdInsert)
  End Sub
End Class

Module SqliteExt
  ' True when SQLite has no transaction open (an error may have rolled it back).
  <Runtime.CompilerServices.Extension>
  Function NoTransaction(c As SqliteConnection) As Boolean
    Return SQLitePCL.raw.sqlite3_get_autocommit(c.Handle) <> 0
  End Function
End Module
