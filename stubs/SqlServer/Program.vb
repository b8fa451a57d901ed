' Stand-in for Microsoft SQL Server: a TDS server on 127.0.0.1 that keeps each database in an SQLite file.
' Usage: SqlServer <port> <dataDir> <scriptsDir>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Module Program
  ' Prints what the start scripts give.
  Class ConsoleSink
    Implements ISink
    Public Errors As Integer
    Public Sub Rows(cols As List(Of ColInfo), rows As List(Of Object())) Implements ISink.Rows
    End Sub
    Public Sub Done(count As Long, cmd As Integer) Implements ISink.Done
    End Sub
    Public Sub Err(num As Integer, msg As String, line As Integer) Implements ISink.Err
      Errors += 1
      Console.Error.WriteLine($"  error {num} at line {line}: {msg}")
    End Sub
    Public Sub EnvDb(newDb As String, oldDb As String) Implements ISink.EnvDb
    End Sub
    Public Sub EnvTran(type As Integer, desc As Long) Implements ISink.EnvTran
    End Sub
  End Class

  Function Main(args As String()) As Integer
    Dim port = If(args.Length > 0, Integer.Parse(args(0)), 1433)
    Session.DataDir = Path.GetFullPath(If(args.Length > 1, args(1), "data"))
    Dim scripts = If(args.Length > 2, args(2), Nothing)
    Dim fresh = Not Directory.Exists(Session.DataDir) OrElse Not Directory.EnumerateFileSystemEntries(Session.DataDir).Any()
    Directory.CreateDirectory(Session.DataDir)
    If Session.DbFile("master") Is Nothing Then Session.CreateDbFile("master")
    If fresh AndAlso scripts IsNot Nothing AndAlso Directory.Exists(scripts) Then
      For Each f In Directory.GetFiles(scripts, "*.sql").OrderBy(Function(x) Path.GetFileName(x), StringComparer.Ordinal)
        Console.WriteLine("running " & Path.GetFileName(f))
        Dim s As New Session(), sink As New ConsoleSink()
        s.Open("master")
        For Each batch In Regex.Split(File.ReadAllText(f), "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
          If batch.Trim() <> "" Then s.RunBatch(batch, sink)
        Next
        If s.TranCount > 0 Then s.CommitTran()
        s.CloseDb()
      Next
    End If
    ' Binds only the loopback address, so unlike SQL Server with TCP enabled on all addresses it
    ' accepts no connections from other hosts.
    Dim listener As New TcpListener(IPAddress.Loopback, port)
    listener.Start()
    Console.WriteLine($"listening on 127.0.0.1:{port}")
    Console.Out.Flush()
    Do
      Dim client = listener.AcceptTcpClient()
      client.NoDelay = True
      Dim conn As New TdsConn(client.GetStream())
      Dim th As New Threading.Thread(AddressOf conn.Run) With {.IsBackground = True}
      th.Start()
    Loop
  End Function
End Module
