' Stand-in for the Windows command interpreter that runs the printer batches the forms write (.Bat files
' with "type <file>>Prn"): Shell of a .Bat prints each text file it sends to a printer device through
' CUPS (lp, the default queue); any other command goes on to Interaction.Shell.
Imports System.Text.RegularExpressions

Public Module BatchShell
    Public Function Shell(PathName As String, Optional Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional Wait As Boolean = False, Optional Timeout As Integer = -1) As Integer
        Dim bat = PathName.Trim().Trim(""""c)
        If Not bat.EndsWith(".bat", StringComparison.OrdinalIgnoreCase) Then Return Interaction.Shell(PathName, Style, Wait, Timeout)
        Dim id = 0
        For Each line In IO.File.ReadAllLines(bat)
            Dim m = Regex.Match(line.Trim(), "^(type|copy)\s+(/b\s+)?(?<src>""[^""]+""|[^\s>]+)\s*(>|\s)\s*(?<dst>\S+)$", RegexOptions.IgnoreCase)
            If m.Success AndAlso Regex.IsMatch(m.Groups("dst").Value, "^(prn|lpt\d|com\d):?$|^\\\\", RegexOptions.IgnoreCase) Then
                id = PrintText(m.Groups("src").Value.Trim(""""c))
            End If
        Next
        Return id
    End Function

    ' The printer's control codes (ESC and its parameter byte, other control characters) are left out.
    Private Function PrintText(file As String) As Integer
        Dim data = IO.File.ReadAllBytes(file)
        Dim text As New List(Of Byte)
        Dim i = 0
        While i < data.Length
            Dim b = data(i)
            If b = 27 Then
                i += If(i + 1 < data.Length AndAlso data(i + 1) = 33, 3, 2)
                Continue While
            End If
            If b >= 32 OrElse b = 9 OrElse b = 10 OrElse b = 13 OrElse b = 12 Then text.Add(b)
            i += 1
        End While
        Dim psi As New ProcessStartInfo("lp", "-t """ & IO.Path.GetFileName(file.Replace("\", "/")) & """ -o document-format=text/plain") With
            {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            p.StandardInput.BaseStream.Write(text.ToArray(), 0, text.Count)
            p.StandardInput.Close()
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return p.Id
        End Using
    End Function
End Module
