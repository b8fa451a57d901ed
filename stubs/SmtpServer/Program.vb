' Stand-in for the SMTP server the customer greetings are mailed through (the code names smtp.gmail.com:587):
' SMTP with STARTTLS on its own certificate and AUTH LOGIN/PLAIN for one account; each message it accepts is
' kept as a .eml file in the folder. Run with OPENSSL_CONF=tls.cnf (Mono's SmtpClient speaks TLS 1.0).
' Usage: SmtpServer <port> <folder> <cert.pem> <key.pem> <user> <password>
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Module Program
    Dim Folder, User, Pass As String, Cert As X509Certificate2, Seq As Integer

    Function Main(args As String()) As Integer
        Folder = args(1) : User = args(4) : Pass = args(5)
        Directory.CreateDirectory(Folder)
        ' Exported and read back so that SslStream on Linux holds the key as a persisted one.
        Cert = X509CertificateLoader.LoadPkcs12(X509Certificate2.CreateFromPemFile(args(2), args(3)).Export(X509ContentType.Pkcs12), Nothing)
        Dim Listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        Listener.Start()
        Console.WriteLine($"listening on 127.0.0.1:{args(0)}") : Console.Out.Flush()
        Do
            Dim Client = Listener.AcceptTcpClient()
            Dim Th As New Threading.Thread(Sub() Serve(Client)) With {.IsBackground = True}
            Th.Start()
        Loop
    End Function

    Sub Serve(Client As TcpClient)
        Using Client
            Dim S As Stream = Client.GetStream(), Tls = False, Authed = False
            Dim Rd As New StreamReader(S, Encoding.Latin1), Wr As New StreamWriter(S, Encoding.Latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
            Dim From As String = Nothing, Rcpt As New List(Of String)
            Wr.WriteLine("220 smtp.gmail.com ESMTP stand-in")
            Try
                Do
                    Dim Line = Rd.ReadLine()
                    If Line Is Nothing Then Exit Do
                    Dim Verb = Line.Split(" "c)(0).ToUpperInvariant(), Arg = Line.Substring(Verb.Length).Trim()
                    Select Case Verb
                        Case "EHLO", "HELO"
                            Wr.WriteLine("250-smtp.gmail.com" & vbCrLf & If(Tls, "250-AUTH LOGIN PLAIN", "250-STARTTLS") & vbCrLf & "250 8BITMIME")
                        Case "STARTTLS"
                            Wr.WriteLine("220 2.0.0 Ready to start TLS")
                            ' The certificate is the one given on the command line, not one issued
                            ' for the named host, so a client that checks the server certificate
                            ' rejects it unless it trusts that certificate.
                            Dim Ssl As New SslStream(S, False)
                            Ssl.AuthenticateAsServer(Cert, False, System.Security.Authentication.SslProtocols.Tls Or System.Security.Authentication.SslProtocols.Tls11 Or System.Security.Authentication.SslProtocols.Tls12, False)
                            S = Ssl : Tls = True
                            Rd = New StreamReader(S, Encoding.Latin1) : Wr = New StreamWriter(S, Encoding.Latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
                        Case "AUTH"
                            Dim Parts = Arg.Split(" "c), U As String, P As String
                            If Parts(0).ToUpperInvariant() = "PLAIN" Then
                                If Parts.Length < 2 Then Wr.WriteLine("334 ") : Parts = {"PLAIN", Rd.ReadLine()}
                                Dim Fields = B64(Parts(1)).Split(ChrW(0))
                                U = Fields(1) : P = Fields(2)
                            Else
                                If Parts.Length > 1 Then U = B64(Parts(1)) Else Wr.WriteLine("334 VXNlcm5hbWU6") : U = B64(Rd.ReadLine())
                                Wr.WriteLine("334 UGFzc3dvcmQ6") : P = B64(Rd.ReadLine())
                            End If
                            ' Only the one configured account is accepted, and only after
                            ' STARTTLS: the user name is compared ignoring case and the password
                            ' exactly. The first field of AUTH PLAIN is not checked.
                            Authed = Tls AndAlso String.Equals(U, User, StringComparison.OrdinalIgnoreCase) AndAlso P = Pass
                            Wr.WriteLine(If(Authed, "235 2.7.0 Accepted", "535 5.7.8 Username and Password not accepted"))
                        Case "MAIL"
                            If Not Authed Then Wr.WriteLine("530 5.7.0 Authentication Required") : Continue Do
                            From = Addr(Arg) : Rcpt.Clear() : Wr.WriteLine("250 2.1.0 OK")
                        Case "RCPT"
                            If From Is Nothing Then Wr.WriteLine("503 5.5.1 MAIL first") : Continue Do
                            Rcpt.Add(Addr(Arg)) : Wr.WriteLine("250 2.1.5 OK")
                        Case "DATA"
                            If Rcpt.Count = 0 Then Wr.WriteLine("503 5.5.1 RCPT first") : Continue Do
                            Wr.WriteLine("354 Go ahead")
                            Dim Msg As New StringBuilder($"X-Envelope-From: {From}{vbCrLf}X-Envelope-To: {String.Join(", ", Rcpt)}{vbCrLf}")
                            Do
                                Dim L = Rd.ReadLine()
                                If L Is Nothing OrElse L = "." Then Exit Do
                                Msg.Append(If(L.StartsWith(".."), L.Substring(1), L)).Append(vbCrLf)
                            Loop
                            ' Accepted mail is only written to a file in Folder and never relayed.
                            Dim Name = Path.Combine(Folder, $"{Date.Now:yyyyMMdd-HHmmss}-{Threading.Interlocked.Increment(Seq):D4}.eml")
                            File.WriteAllText(Name, Msg.ToString(), Encoding.Latin1)
                            From = Nothing : Wr.WriteLine("250 2.0.0 OK " & Path.GetFileName(Name))
                        Case "RSET" : From = Nothing : Rcpt.Clear() : Wr.WriteLine("250 2.0.0 OK")
                        Case "NOOP" : Wr.WriteLine("250 2.0.0 OK")
                        Case "QUIT" : Wr.WriteLine("221 2.0.0 closing connection") : Exit Do
                        Case Else : Wr.WriteLine("502 5.5.1 Unrecognized command")
                    End Select
                Loop
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is System.Security.Authentication.AuthenticationException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is IndexOutOfRangeException
                Console.WriteLine("connection: " & ex.Message)
            End Try
        End Using
    End Sub

    Function B64(S As String) As String
        Return Encoding.UTF8.GetString(Convert.FromBase64String(S.Trim()))
    End Function

    Function Addr(Arg As String) As String
        Dim I = Arg.IndexOf("<"c), J = Arg.IndexOf(">"c)
        Return If(I >= 0 AndAlso J > I, Arg.Substring(I + 1, J - I - 1), Arg.Substring(Arg.IndexOf(":"c) + 1).Trim())
    End Function
End Module
