' Stand-in for Microsoft SQL Server: the TDS 7.4 protocol, as SqlClient speaks it.
Imports System.IO
Imports System.Numerics

' Reads the little-endian fields of a request.
Public Class TdsReader
  ReadOnly B As Byte()
  Public Pos As Integer
  Sub New(b As Byte(), pos As Integer)
    Me.B = b : Me.Pos = pos
  End Sub
  Function More() As Boolean
    Return Pos < B.Length
  End Function
  Function Peek() As Byte
    Return B(Pos)
  End Function
  Function U8() As Integer
    Pos += 1 : Return B(Pos - 1)
  End Function
  Function U16() As Integer
    Pos += 2 : Return BitConverter.ToUInt16(B, Pos - 2)
  End Function
  Function I32() As Integer
    Pos += 4 : Return BitConverter.ToInt32(B, Pos - 4)
  End Function
  Function U32() As UInteger
    Pos += 4 : Return BitConverter.ToUInt32(B, Pos - 4)
  End Function
  Function I64() As Long
    Pos += 8 : Return BitConverter.ToInt64(B, Pos - 8)
  End Function
  Function Bytes(n As Integer) As Byte()
    Dim r = B.Skip(Pos).Take(n).ToArray()
    Pos += n : Return r
  End Function
  Function Str(chars As Integer) As String
    Pos += chars * 2 : Return Encoding.Unicode.GetString(B, Pos - chars * 2, chars * 2)
  End Function
  ' A partially length-prefixed (PLP) value; Nothing for NULL.
  Function Plp() As Byte()
    Dim total = CULng(I64())
    If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
    Dim ms As New MemoryStream
    Do
      Dim n = I32()
      If n = 0 Then Exit Do
      ms.Write(B, Pos, n) : Pos += n
    Loop
    Return ms.ToArray()
  End Function
  ' Skips ALL_HEADERS (its first four bytes give its length).
  Sub SkipHeaders()
    Dim n = BitConverter.ToInt32(B, Pos)
    If n >= 4 AndAlso n <= B.Length - Pos Then Pos += n
  End Sub

  ' TYPE_INFO and value of an RPC parameter, as the SQL Server type and the value SQLite takes.
  Function Typed(ByRef tp As SqlType) As Object
    Dim t = U8()
    Select Case t
      Case &H1F : tp = SqlType.NullT : Return Nothing
      Case &H30 : tp = New SqlType(TK.TinyInt) : Return CLng(U8())
      Case &H32 : tp = SqlType.BitT : Return CLng(U8())
      Case &H34 : tp = New SqlType(TK.SmallInt) : Return CLng(CShort(U16()))
      Case &H38 : tp = SqlType.IntT : Return CLng(I32())
      Case &H7F : tp = New SqlType(TK.BigInt) : Return I64()
      Case &H3B : tp = New SqlType(TK.Real) : Pos += 4 : Return CDbl(BitConverter.ToSingle(B, Pos - 4))
      Case &H3E : tp = SqlType.FloatT : Pos += 8 : Return BitConverter.ToDouble(B, Pos - 8)
      Case &H3C, &H7A, &H3D, &H3A
        Dim n = If(t = &H3C OrElse t = &H3D, 8, 4)
        tp = If(t = &H3C, New SqlType(TK.Money, 0, 19, 4), If(t = &H7A, New SqlType(TK.SmallMoney, 0, 10, 4), If(t = &H3D, SqlType.DateTimeT, New SqlType(TK.SmallDateTime))))
        Return Fixed(t, n)
      Case &H26, &H68, &H6D, &H6E, &H6F, &H24
        Dim max = U8(), n = U8()
        Select Case t
          Case &H26 : tp = New SqlType(If(max = 1, TK.TinyInt, If(max = 2, TK.SmallInt, If(max = 4, TK.Int, TK.BigInt))))
          Case &H68 : tp = SqlType.BitT
          Case &H6D : tp = New SqlType(If(max = 4, TK.Real, TK.Float))
          Case &H6E : tp = New SqlType(TK.Money, 0, 19, 4)
          Case &H6F : tp = New SqlType(If(max = 4, TK.SmallDateTime, TK.DateTime))
          Case Else : tp = New SqlType(TK.Guid)
        End Select
        If n = 0 Then Return Nothing
        Select Case t
          Case &H26 : Return If(n = 1, CLng(U8()), If(n = 2, CLng(CShort(U16())), If(n = 4, CLng(I32()), I64())))
          Case &H68 : Return CLng(U8())
          Case &H6D : Return If(n = 4, Fixed(&H3B, 4), Fixed(&H3E, 8))
          Case &H6E : Return Fixed(If(n = 8, &H3C, &H7A), n)
          Case &H6F : Return Fixed(If(n = 8, &H3D, &H3A), n)
          Case Else : Return New Guid(Bytes(16)).ToString().ToUpperInvariant()
        End Select
      Case &H6A, &H6C
        U8()
        Dim prec = U8(), scale = U8(), n = U8()
        tp = SqlType.Dec(prec, scale)
        If n = 0 Then Return Nothing
        Dim sign = U8()
        Dim mag = New BigInteger(Bytes(n - 1).Concat({CByte(0)}).ToArray())
        ' Decimal and numeric parameters pass through Double here, so digits beyond about fifteen
        ' significant ones are lost, whereas SQL Server keeps a decimal of up to 38 digits
        ' exactly.
        Dim d = CDbl(mag) / Math.Pow(10, scale)
        Return If(sign = 0, -d, d)
      Case &H28
        tp = New SqlType(TK.Date)
        Dim n = U8()
        If n = 0 Then Return Nothing
        Return Conv.Iso(New DateTime(1, 1, 1).AddDays(Days3()))
      Case &H29, &H2A, &H2B
        Dim scale = U8(), n = U8()
        tp = If(t = &H29, New SqlType(TK.Time), SqlType.DateTimeT)
        If n = 0 Then Return Nothing
        Dim tl = If(scale <= 2, 3, If(scale <= 4, 4, 5))
        Dim tb = Bytes(tl).Concat(New Byte(7 - tl) {}).ToArray()
        Dim time = TimeSpan.FromTicks(CLng(BitConverter.ToUInt64(tb, 0) * Math.Pow(10, 7 - scale)))
        ' A time parameter comes back with milliseconds only, while SQL Server keeps the
        ' fractional seconds to the scale the client sent, up to seven digits.
        If t = &H29 Then Return time.ToString("hh\:mm\:ss\.fff")
        Dim d = New DateTime(1, 1, 1).AddDays(Days3()).Add(time)
        If t = &H2B Then Pos += 2
        Return Conv.Iso(d)
      Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
        Dim max = U16()
        Dim isText = t <> &HA5 AndAlso t <> &HAD
        If isText Then Pos += 5
        Dim uni = t = &HE7 OrElse t = &HEF
        tp = New SqlType(If(uni, If(t = &HEF, TK.NChar, TK.NVarChar), If(isText, If(t = &HAF, TK.Char, TK.VarChar), TK.VarBinary)), If(max = &HFFFF, -1, If(uni, max \ 2, max)))
        Dim data As Byte()
        If max = &HFFFF Then
          data = Plp()
        Else
          Dim n = U16()
          data = If(n = &HFFFF, Nothing, Bytes(n))
        End If
        If data Is Nothing Then Return Nothing
        If Not isText Then Return data
        Return If(uni, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
      Case &H23, &H63, &H22
        U32()
        If t <> &H22 Then Pos += 5
        tp = New SqlType(If(t = &H23, TK.Text, If(t = &H63, TK.NText, TK.Image)), -1)
        Dim n = I32()
        If n < 0 Then Return Nothing
        Dim data = Bytes(n)
        Return If(t = &H63, CObj(Encoding.Unicode.GetString(data)), If(t = &H23, CObj(Encoding.Latin1.GetString(data)), data))
    End Select
    ' Any other type byte is refused with error 8016, which SQL Server raises for a malformed
    ' stream and not for types it supports.
    Throw New SqlError(8016, $"The incoming TDS RPC protocol stream is incorrect: type 0x{t:X2} is not supported by the stand-in.")
  End Function

  Function Days3() As Integer
    Dim b = Bytes(3)
    Return b(0) Or (b(1) << 8) Or (b(2) << 16)
  End Function

  Function Fixed(t As Integer, n As Integer) As Object
    Select Case t
      Case &H3B : Pos += 4 : Return CDbl(BitConverter.ToSingle(B, Pos - 4))
      Case &H3E : Pos += 8 : Return BitConverter.ToDouble(B, Pos - 8)
      Case &H3C
        Dim hi = I32(), lo = U32()
        Return ((CLng(hi) << 32) Or lo) / 10000.0
      Case &H7A : Return I32() / 10000.0
      Case &H3D
        Dim days = I32(), ticks = U32()
        Return Conv.Iso(New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)))
      Case Else
        Dim days = U16(), mins = U16()
        Return Conv.Iso(New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins))
    End Select
  End Function
End Class

' Writes the tokens of a reply; a statement's DONE waits until it is known whether more follow.
Public Class TdsSink
  Implements ISink
  Public ReadOnly B As New MemoryStream
  ReadOnly Rpc As Boolean
  Dim HasPend, ErrSeen As Boolean, PStatus, PCmd As Integer, PCount As Long
  Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
  Public Shared ServerName As String = "SQLSTANDIN"

  Sub New(rpc As Boolean)
    Me.Rpc = rpc
  End Sub

  Sub U8(v As Integer)
    B.WriteByte(CByte(v And &HFF))
  End Sub
  Sub U16(v As Integer)
    B.Write(BitConverter.GetBytes(CUShort(v And &HFFFF)))
  End Sub
  Sub I32(v As Integer)
    B.Write(BitConverter.GetBytes(v))
  End Sub
  Sub I64(v As Long)
    B.Write(BitConverter.GetBytes(v))
  End Sub
  Sub BVarChar(s As String)
    s = If(s, "")
    If s.Length > 255 Then s = s.Substring(0, 255)
    U8(s.Length) : B.Write(Encoding.Unicode.GetBytes(s))
  End Sub

  Sub Token(tok As Integer, body As Action(Of TdsSink))
    Dim w As New TdsSink(Rpc)
    body(w)
    U8(tok) : U16(CInt(w.B.Length)) : w.B.WriteTo(B)
  End Sub

  Sub WriteDone(tok As Integer, status As Integer, cmd As Integer, count As Long)
    U8(tok) : U16(status) : U16(cmd) : I64(count)
  End Sub

  Sub Flush(more As Boolean)
    If Not HasPend Then Return
    WriteDone(If(Rpc, &HFF, &HFD), PStatus Or If(more, 1, 0), PCmd, PCount)
    HasPend = False
  End Sub

  Public Sub Done(count As Long, cmd As Integer) Implements ISink.Done
    Flush(True)
    HasPend = True : PStatus = If(count >= 0, &H10, 0) : PCount = Math.Max(0, count) : PCmd = cmd
  End Sub

  Public Sub Err(num As Integer, msg As String, line As Integer) Implements ISink.Err
    Flush(True)
    Message(&HAA, num, 16, msg, line)
    ErrSeen = True
  End Sub

  Sub Message(tok As Integer, num As Integer, cls As Integer, msg As String, line As Integer)
    Token(tok, Sub(w)
                 w.I32(num) : w.U8(1) : w.U8(cls)
                 w.U16(msg.Length) : w.B.Write(Encoding.Unicode.GetBytes(msg))
                 w.BVarChar(ServerName) : w.BVarChar("") : w.I32(line)
               End Sub)
  End Sub

  Public Sub EnvDb(newDb As String, oldDb As String) Implements ISink.EnvDb
    Flush(True)
    EnvStr(1, newDb, oldDb)
  End Sub

  Public Sub EnvTran(type As Integer, desc As Long) Implements ISink.EnvTran
    Flush(True)
    Dim d = BitConverter.GetBytes(desc)
    Env(type, If(type = 8, d, {}), If(type = 8, {}, d))
  End Sub

  Sub EnvStr(type As Integer, nv As String, ov As String)
    Token(&HE3, Sub(w)
                  w.U8(type) : w.BVarChar(nv) : w.BVarChar(ov)
                End Sub)
  End Sub

  Sub Env(type As Integer, nv As Byte(), ov As Byte())
    Token(&HE3, Sub(w)
                  w.U8(type) : w.U8(nv.Length) : w.B.Write(nv) : w.U8(ov.Length) : w.B.Write(ov)
                End Sub)
  End Sub

  ' End of a SQL batch or transaction request.
  Public Sub Finish()
    If ErrSeen Then
      Flush(True) : WriteDone(&HFD, 2, 0, 0)
    ElseIf HasPend Then
      Flush(False)
    Else
      WriteDone(&HFD, 0, 0, 0)
    End If
  End Sub

  ' End of one RPC: RETURNSTATUS and DONEPROC.
  Public Sub ProcEnd(last As Boolean)
    Flush(True)
    U8(&H79) : I32(If(ErrSeen, 1, 0))
    WriteDone(&HFE, If(ErrSeen, 2, 0) Or If(last, 0, 1), &HE0, 0)
    ErrSeen = False
  End Sub

  ' ---------- result sets ----------
  Public Sub Rows(cols As List(Of ColInfo), rows As List(Of Object())) Implements ISink.Rows
    Flush(True)
    Dim n = cols.Count
    Dim plp(n - 1) As Boolean, maxb(n - 1) As Integer
    For i = 0 To n - 1
      Dim t = cols(i).Type
      If t.IsStr() OrElse t.K = TK.Time OrElse t.K = TK.Binary OrElse t.K = TK.VarBinary OrElse t.K = TK.Image Then
        Dim ml = Math.Max(1, t.Len)
        For Each r In rows
          If r(i) IsNot Nothing Then ml = Math.Max(ml, If(TypeOf r(i) Is Byte(), CType(r(i), Byte()).Length, Conv.ToText(r(i), Nothing).Length))
        Next
        Dim wide = t.K <> TK.Binary AndAlso t.K <> TK.VarBinary AndAlso t.K <> TK.Image
        plp(i) = t.Len < 0 OrElse ml > If(wide, 4000, 8000)
        maxb(i) = If(wide, ml * 2, ml)
      End If
    Next
    U8(&H81) : U16(n)
    For i = 0 To n - 1
      Dim t = cols(i).Type
      I32(0) : U16(&H9 Or If(cols(i).Identity, &H10, 0))
      Select Case t.K
        Case TK.Bit : U8(&H68) : U8(1)
        Case TK.TinyInt : U8(&H26) : U8(1)
        Case TK.SmallInt : U8(&H26) : U8(2)
        Case TK.Int : U8(&H26) : U8(4)
        Case TK.BigInt : U8(&H26) : U8(8)
        Case TK.Decimal : U8(&H6A) : U8(17) : U8(t.Prec) : U8(t.Scale)
        Case TK.Money : U8(&H6E) : U8(8)
        Case TK.SmallMoney : U8(&H6E) : U8(4)
        Case TK.Float : U8(&H6D) : U8(8)
        Case TK.Real : U8(&H6D) : U8(4)
        Case TK.SmallDateTime : U8(&H6F) : U8(4)
        Case TK.Guid : U8(&H24) : U8(16)
        Case TK.Binary, TK.VarBinary, TK.Image : U8(&HA5) : U16(If(plp(i), &HFFFF, maxb(i)))
        Case TK.Char, TK.VarChar, TK.NChar, TK.NVarChar, TK.Text, TK.NText, TK.Time
          U8(&HE7) : U16(If(plp(i), &HFFFF, maxb(i))) : B.Write(Collation)
        Case Else : U8(&H6F) : U8(8)
      End Select
      BVarChar(cols(i).Name)
    Next
    For Each r In rows
      U8(&HD1)
      For i = 0 To n - 1
        Value(cols(i).Type, r(i), plp(i))
      Next
    Next
  End Sub

  Sub Value(t As SqlType, v0 As Object, isPlp As Boolean)
    Dim v As Object = Nothing
    Try
      v = Conv.ConvertTo(v0, t)
      If t.IsDate() AndAlso v IsNot Nothing AndAlso Not Conv.IsIso(CStr(v)) Then v = Nothing
    Catch
    End Try
    Select Case t.K
      Case TK.Bit, TK.TinyInt, TK.SmallInt, TK.Int, TK.BigInt
        Dim n = Select1(t.K)
        If v Is Nothing Then U8(0) : Return
        U8(n)
        Dim l = CLng(v)
        B.Write(BitConverter.GetBytes(l), 0, n)
      Case TK.Decimal
        If v Is Nothing Then U8(0) : Return
        Dim d = CDec(CDbl(v))
        Dim bits = Decimal.GetBits(d)
        Dim ds = (bits(3) >> 16) And &HFF
        Dim mant = (New BigInteger(CUInt(bits(2))) << 64) + (New BigInteger(CUInt(bits(1))) << 32) + New BigInteger(CUInt(bits(0)))
        If t.Scale >= ds Then
          mant *= BigInteger.Pow(10, t.Scale - ds)
        Else
          mant = BigInteger.Divide(mant + BigInteger.Pow(10, ds - t.Scale) / 2, BigInteger.Pow(10, ds - t.Scale))
        End If
        U8(17) : U8(If(d < 0, 0, 1))
        Dim mb = mant.ToByteArray()
        Dim buf(15) As Byte
        Array.Copy(mb, buf, Math.Min(16, mb.Length))
        B.Write(buf)
      Case TK.Money, TK.SmallMoney
        If v Is Nothing Then U8(0) : Return
        Dim m = CLng(Math.Round(CDec(CDbl(v)) * 10000D))
        If t.K = TK.SmallMoney Then U8(4) : I32(CInt(m)) : Return
        U8(8) : I32(CInt(m >> 32)) : B.Write(BitConverter.GetBytes(CUInt(m And &HFFFFFFFFL)))
      Case TK.Float
        If v Is Nothing Then U8(0) : Return
        U8(8) : B.Write(BitConverter.GetBytes(CDbl(v)))
      Case TK.Real
        If v Is Nothing Then U8(0) : Return
        U8(4) : B.Write(BitConverter.GetBytes(CSng(v)))
      Case TK.Guid
        If v Is Nothing Then U8(0) : Return
        U8(16) : B.Write(Guid.Parse(CStr(v)).ToByteArray())
      Case TK.Binary, TK.VarBinary, TK.Image
        Bytes(If(TypeOf v0 Is Byte(), CType(v0, Byte()), CType(v, Byte())), isPlp)
      Case TK.Char, TK.VarChar, TK.NChar, TK.NVarChar, TK.Text, TK.NText, TK.Time
        Bytes(If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v))), isPlp)
      Case Else
        If v Is Nothing Then U8(0) : Return
        Dim d = DateTime.ParseExact(CStr(v), Conv.IsoFmt, Conv.Inv)
        Dim days = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
        If t.K = TK.SmallDateTime Then U8(4) : U16(days) : U16(CInt(d.TimeOfDay.TotalMinutes)) : Return
        Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
        If ticks >= 25920000 Then days += 1 : ticks = 0
        U8(8) : I32(days) : B.Write(BitConverter.GetBytes(CUInt(ticks)))
    End Select
  End Sub

  Shared Function Select1(k As TK) As Integer
    Return If(k = TK.Bit OrElse k = TK.TinyInt, 1, If(k = TK.SmallInt, 2, If(k = TK.Int, 4, 8)))
  End Function

  Sub Bytes(data As Byte(), isPlp As Boolean)
    If isPlp Then
      If data Is Nothing Then I64(-1) : Return
      I64(data.Length)
      If data.Length > 0 Then I32(data.Length) : B.Write(data)
      I32(0)
    Else
      If data Is Nothing Then U16(&HFFFF) : Return
      U16(data.Length) : B.Write(data)
    End If
  End Sub
End Class

' One client connection: packets in, packets out.
Public Class TdsConn
  ReadOnly Net As Stream
  ReadOnly S As New Session()
  Dim PacketSize As Integer = 4096

  Sub New(net As Stream)
    Me.Net = net
  End Sub

  Function ReadExact(buf As Byte(), n As Integer) As Boolean
    Dim got = 0
    While got < n
      Dim k = Net.Read(buf, got, n - got)
      If k <= 0 Then Return False
      got += k
    End While
    Return True
  End Function

  Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
    Dim ms As New MemoryStream, first = True
    Do
      Dim h(7) As Byte
      If Not ReadExact(h, 8) Then Return Nothing
      Dim len = (CInt(h(2)) << 8) Or h(3)
      Dim body(len - 9) As Byte
      If Not ReadExact(body, len - 8) Then Return Nothing
      If first Then type = h(0) : status = h(1) : first = False
      ms.Write(body, 0, body.Length)
      If (h(1) And 1) <> 0 Then Exit Do
    Loop
    Return ms.ToArray()
  End Function

  Sub Send(payload As Byte())
    Dim max = PacketSize - 8, pos = 0, id = 1
    Do
      Dim n = Math.Min(max, payload.Length - pos)
      Dim last = pos + n >= payload.Length
      Dim p(n + 7) As Byte
      p(0) = 4 : p(1) = If(last, 1, 0) : p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
      p(4) = CByte((S.Spid >> 8) And &HFF) : p(5) = CByte(S.Spid And &HFF) : p(6) = CByte(id And &HFF)
      Array.Copy(payload, pos, p, 8, n)
      Net.Write(p, 0, p.Length)
      pos += n : id += 1
      If last Then Exit Do
    Loop
    Net.Flush()
  End Sub

  Public Sub Run()
    Try
      Do
        Dim t As Byte, st As Byte
        Dim m = ReadMessage(t, st)
        If m Is Nothing Then Exit Do
        Select Case t
          Case &H12 : Send(Prelogin())
          Case &H10 : If Not Login(m) Then Exit Do
          Case 1, 3, 14
            Dim w As New TdsSink(t = 3)
            S.Sink = w
            If (st And &H18) <> 0 Then Reset((st And &H10) <> 0) : w.Env(18, {}, {})
            Dim r As New TdsReader(m, 0)
            r.SkipHeaders()
            If t = 1 Then
              S.RunBatch(r.Str((m.Length - r.Pos) \ 2), w)
              w.Finish()
            ElseIf t = 3 Then
              Rpc(r, w)
            Else
              Tm(r, w)
              w.Finish()
            End If
            Send(w.B.ToArray())
          Case 6
            Dim w As New TdsSink(False)
            w.WriteDone(&HFD, &H20, 0, 0)
            Send(w.B.ToArray())
        End Select
      Loop
    Catch ex As IOException
    Catch ex As ObjectDisposedException
    Catch ex As Exception
      Console.Error.WriteLine("connection ended: " & ex.ToString())
    Finally
      S.CloseDb()
      Net.Dispose()
    End Try
  End Sub

  Function Prelogin() As Byte()
    Dim opts = {(0, New Byte() {15, 0, 7, &HD0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (4, New Byte() {0})}
    Dim ms As New MemoryStream
    Dim off = opts.Length * 5 + 1
    For Each o In opts
      ms.WriteByte(CByte(o.Item1)) : ms.WriteByte(CByte(off >> 8)) : ms.WriteByte(CByte(off And &HFF))
      ms.WriteByte(0) : ms.WriteByte(CByte(o.Item2.Length))
      off += o.Item2.Length
    Next
    ms.WriteByte(&HFF)
    For Each o In opts : ms.Write(o.Item2) : Next
    Return ms.ToArray()
  End Function

  ''' <summary>
  ''' Only a failure to open the requested database can refuse a login here. The login name and
  ''' password are never checked, unlike SQL Server, which authenticates them first and answers
  ''' 18456 when they do not match.
  ''' </summary>
  Function Login(m As Byte()) As Boolean
    Dim fld = Function(at As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
    Dim db = fld(68)
    If db = "" Then db = "master"
    Dim pk = BitConverter.ToInt32(m, 8)
    Dim w As New TdsSink(False)
    S.Sink = w
    Try
      S.Open(db)
      S.LoginDb = S.Db
    Catch ex As SqlError
      w.Message(&HAA, 4060, 11, ex.Message, 1)
      w.Message(&HAA, 18456, 14, $"Login failed for user '{fld(40)}'.", 1)
      w.WriteDone(&HFD, 2, 0, 0)
      Send(w.B.ToArray())
      Return False
    End Try
    Dim newSize = If(pk <= 0, 4096, Math.Min(32767, Math.Max(512, pk)))
    w.EnvStr(1, S.Db, "master")
    w.Message(&HAB, 5701, 0, $"Changed database context to '{S.Db}'.", 1)
    w.Env(7, TdsSink.Collation, {})
    w.EnvStr(2, "us_english", "")
    w.Message(&HAB, 5703, 0, "Changed language setting to us_english.", 1)
    w.EnvStr(4, newSize.ToString(), "4096")
    w.Token(&HAD, Sub(x)
                    x.U8(1) : x.B.Write({&H74, 0, 0, 4}) : x.BVarChar("Microsoft SQL Server") : x.B.Write({15, 0, 7, &HD0})
                  End Sub)
    w.WriteDone(&HFD, 0, 0, 0)
    Send(w.B.ToArray())
    PacketSize = newSize
    Return True
  End Function

  ' A pooled connection taken again: back to the login's database, no temp tables, no variables.
  Sub Reset(keepTran As Boolean)
    S.Vars.Clear() : S.NoCount = False : S.FmtOnly = False : Conv.DayFirst = False
    If keepTran AndAlso S.TranCount > 0 Then Return
    S.Open(S.LoginDb)
  End Sub

  Shared ReadOnly ProcNames As String() = {"", "sp_cursor", "sp_cursoropen", "sp_cursorprepare", "sp_cursorexecute", "sp_cursorprepexec", "sp_cursorunprepare", "sp_cursorfetch", "sp_cursoroption", "sp_cursorclose", "sp_executesql", "sp_prepare", "sp_execute", "sp_prepexec", "sp_prepexecrpc", "sp_unprepare"}

  Sub Rpc(r As TdsReader, w As TdsSink)
    Do While r.More()
      Dim nl = r.U16()
      Dim name = If(nl = &HFFFF, ProcNames(Math.Min(r.U16(), ProcNames.Length - 1)), r.Str(nl))
      r.U16()
      Dim ps As New List(Of (Name As String, Type As SqlType, Value As Object))
      Try
        While r.More() AndAlso r.Peek() <> &HFF AndAlso r.Peek() <> &H80
          Dim pn = r.Str(r.U8())
          r.U8()
          Dim tp As SqlType = Nothing
          Dim v = r.Typed(tp)
          ps.Add((pn, tp, v))
        End While
      Catch ex As SqlError
        w.Err(ex.Number, ex.Message, 1) : w.ProcEnd(True) : Return
      End Try
      If r.More() Then r.Pos += 1
      Dim pname = name.ToLowerInvariant().Replace("[", "").Replace("]", "").Replace("dbo.", "").Replace("sys.", "")
      ' Only sp_executesql is run. Every other procedure, including the prepare, execute and
      ' cursor system procedures and user stored procedures, is answered with error 2812, where
      ' SQL Server would run it.
      If pname = "sp_executesql" AndAlso ps.Count > 0 Then
        S.Vars.Clear()
        For Each p In ps.Skip(2)
          S.Vars(If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)) = New VarVal With {.Type = p.Type, .Value = p.Value}
        Next
        S.RunBatch(CStr(If(ps(0).Value, "")), w)
        S.Vars.Clear()
      Else
        w.Err(2812, $"Could not find stored procedure '{name}'.", 1)
      End If
      w.ProcEnd(Not r.More())
    Loop
  End Sub

  Sub Tm(r As TdsReader, w As TdsSink)
    Try
      Select Case r.U16()
        Case 5 : S.BeginTran()
        Case 7
          S.CommitTran()
          Dim l = r.U8() : r.Pos += l * 2
          If r.More() AndAlso r.U8() = 1 Then S.BeginTran()
        Case 8
          Dim nm = r.Str(r.U8())
          S.RollbackTran(If(nm = "", Nothing, nm))
          If r.More() AndAlso r.U8() = 1 Then S.BeginTran()
        Case 9 : S.Exec($"SAVEPOINT [{r.Str(r.U8())}]")
        Case Else : Throw New SqlError(8522, "Distributed transactions are not supported by the stand-in.")
      End Select
    Catch ex As Exception
      S.Report(ex, 1)
    End Try
  End Sub
End Class
