' Stand-in for the weighbridge's scale indicator that FrmWeightTransfer reads on a serial port: it
' watches the load on its platform (kg, the number in the file named on its command line) and, each
' time the load changes and then holds for two readings, sends the frame "WN<weight>KG" on its output.
' weighbridge.sh joins that output to the pseudo-terminal the program opens as its port.
Imports System.Globalization

Module Program
    Sub Main(args As String())
        Dim Output = Console.OpenStandardOutput()
        Dim Sent As String = Nothing, Seen As String = Nothing
        Do
            Dim Load = If(IO.File.Exists(args(0)), IO.File.ReadAllText(args(0)).Trim(), "")
            Dim Kg As Double
            If Load = Seen AndAlso Load <> Sent AndAlso Double.TryParse(Load, NumberStyles.Float, CultureInfo.InvariantCulture, Kg) Then
                Dim Frame = Text.Encoding.ASCII.GetBytes("WN" & Kg.ToString("00000.00", CultureInfo.InvariantCulture) & "KG" & vbCrLf)
                Output.Write(Frame, 0, Frame.Length) : Output.Flush()
                Sent = Load
            End If
            Seen = Load
            Threading.Thread.Sleep(100)
        Loop
    End Sub
End Module
