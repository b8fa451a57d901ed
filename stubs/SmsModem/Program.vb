' Stand-in for the GSM modem that the greetings' SMS go to (the serial port SMSPortNo names): it talks on its
' standard input and output, which start.sh joins to that port, answers the text-mode AT commands (OK, the "> "
' prompt of AT+CMGS) and keeps each message (number and text, ended by Ctrl+Z) as a .txt file in the folder.
' Usage: SmsModem <folder>
Imports System.IO
Imports System.Text

Module Program
    Sub Main(args As String())
        Directory.CreateDirectory(args(0))
        Dim Inp = Console.OpenStandardInput(), Out = Console.OpenStandardOutput()
        Dim Reply = Sub(S As String)
                        Dim B = Encoding.Latin1.GetBytes(S) : Out.Write(B, 0, B.Length) : Out.Flush()
                    End Sub
        Dim Line As New StringBuilder, Number As String = Nothing
        Do
            Dim B = Inp.ReadByte()
            If B < 0 Then Exit Do
            If Number IsNot Nothing Then
                If B = 26 Then
                    Dim Name = Path.Combine(args(0), $"{Date.Now:yyyyMMdd-HHmmss-fff}-{Number}.txt")
                    File.WriteAllText(Name, $"To: {Number}{vbLf}{Line}{vbLf}", Encoding.Latin1)
                    Reply($"{vbCrLf}+CMGS: {Directory.GetFiles(args(0)).Length}{vbCrLf}{vbCrLf}OK{vbCrLf}")
                    Number = Nothing : Line.Clear()
                ElseIf B = 27 Then
                    Number = Nothing : Line.Clear() : Reply($"{vbCrLf}OK{vbCrLf}")
                Else
                    Line.Append(ChrW(B))
                End If
            ElseIf B = 13 Then
                Dim Cmd = Line.ToString().Trim() : Line.Clear()
                If Cmd.StartsWith("AT+CMGS=", StringComparison.OrdinalIgnoreCase) Then
                    Number = Cmd.Substring(8).Trim(""""c) : Reply($"{vbCrLf}> ")
                ElseIf Cmd <> "" Then
                    Reply(If(Cmd.StartsWith("AT", StringComparison.OrdinalIgnoreCase), $"{vbCrLf}OK{vbCrLf}", $"{vbCrLf}ERROR{vbCrLf}"))
                End If
            ElseIf B <> 10 Then
                Line.Append(ChrW(B))
            End If
        Loop
    End Sub
End Module
