' Adds keyboard shortcuts to the Msf sales grid for printing and exporting it. Ctrl+P either sends
' the grid to the grid control's own print with a page setup dialog, or writes a 46-column
' plain-text report and sends it to the printer port through a batch file. F4 saves the grid as an
' .xls file and opens it in Excel through late-bound automation. Escape hides the grid.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(sender As Object, e As KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then 'Ctrl+P
            ' The second button (No) is the default, so pressing Enter skips the grid print and
            ' falls through to the text report below.
            If MsgBox("Do You Want Lazer Print", vbYesNo + vbDefaultButton2, "M.Rajan") = MsgBoxResult.Yes Then
                Msf.PrintGrid("SALES", C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, "SALES REPORT - " & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & VB.Format(DtpToDate.Value, "dd/MMM/yyy"), "")
                Exit Sub
            End If
            On Error GoTo ERR1
            Dim SSQL As String
            SSQL = ""
            Dim I As Integer, xDec(5) As String
            Dim sRs As SqlDataReader
            Dim nTStock As Double
            Dim nSQty As Double
            Dim xTit As String
            Dim cAmt As String
            Dim X2 As Date
            Dim Col1 As Double
            Dim Col2 As Double
            Dim Col3 As Double
            Dim Col4 As Double
            Dim Col5 As Double

            sRs = Nothing
            nTStock = 0
            cAmt = ""
            xTit = ""
            X2 = Nothing
            Col1 = 0
            Col2 = 0
            Col3 = 0
            Col4 = 0
            Col5 = 0
            Col1 = 0 : Col2 = 0 : Col3 = 0 : Col4 = 0 : nSQty = 0
            ' File number 1 is used for both the report text and the batch file, so it must be
            ' closed before it is reopened.
            FileOpen(1, SKCurDir & "\" & "SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            xTit = Trim(COM)
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            ' Titles of up to 20 characters are centred in 22 columns; a 4-character name gets
            ' (22-4)/2 = 9 leading spaces. Longer names are printed without padding.
            If Len(xTit) <= 20 Then
                PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(xTit)) / 2) & xTit & Chr(27) & Chr(33) & Chr(1))
            Else
                PrintLine(1, Chr(27) & "!" & " " & xTit & Chr(27) & Chr(33) & Chr(1))
            End If
            xDec(0) = LSet("CST: 1234567 Dt: 1.1.2013", 26)
            xDec(1) = LSet("Tin No: 12345678901", 20)
            PrintLine(1, xDec(0) + xDec(1))
            xTit = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            xDec(0) = LSet(xTit, 46)
            PrintLine(1, Chr(18) & xDec(0))
            xTit = IIf(Trim(area) = "", "", area & ", ") & city
            xDec(0) = LSet(xTit, 46)
            PrintLine(1, xDec(0))
            xDec(0) = LSet("PHONE: " & phone, 26)
            xDec(1) = ""
            PrintLine(1, xDec(0) + xDec(1))
            PrintLine(1, LSet("Date : " & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "- " & VB.Format(DtpToDate.Value, "dd/MMM/yyyy"), 46))
            xTit = "----------------------------------------------"
            PrintLine(1, xTit)
            xTit = "SALES REPORT"
            ' "SALES REPORT" has 12 characters, so (46-12)/2 = 17 spaces centre it on the
            ' 46-column line.
            xTit = Space(Format((46 - Len(xTit)) / 2, "0")) & xTit
            PrintLine(1, xTit)
            xTit = "----------------------------------------------"
            PrintLine(1, xTit)
            ' The column widths 24 + 9 + 13 add up to 46, the same width as the dashed rule.
            xDec(0) = LSet("Details", 24)
            xDec(1) = RSet("Pcs", 9)
            xDec(2) = RSet("Amount", 13)
            xTit = xDec(0) & xDec(1) & xDec(2)
            PrintLine(1, xTit)
            xTit = "----------------------------------------------"
            With Msf
                For I = 1 To .Rows.Count - 1
                    ' A rule is printed before every row whose Rno is not 1. A blank Rno evaluates
                    ' to 0, so those rows also get a rule.
                    If Val(Trim(.Item(I, "Rno") & "")) <> 1 Then
                        xTit = "----------------------------------------------"
                        PrintLine(1, xTit)
                    End If
                    xTit = Trim(.Item(I, "Details") & "")
                    xDec(0) = LSet(xTit, 24)
                    xTit = Trim(.Item(I, "Pieces") & "")
                    xDec(1) = RSet(xTit, 9)
                    xTit = Format(Val(Trim(.Item(I, "Amount") & "")), "0.00")
                    ' Zero or non-numeric amounts are printed as blanks instead of 0.00.
                    If Val(xTit) = 0 Then xTit = ""
                    xDec(2) = RSet(xTit, 13)
                    xTit = xDec(0) & xDec(1) & xDec(2)
                    PrintLine(1, xTit)
                Next
            End With
            xTit = "----------------------------------------------"
            PrintLine(1, xTit)
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & "i")
            FileClose(1)
            ' The batch file is written only when it does not exist, so an existing one is reused
            ' unchanged.
            If Dir(SKCurDir & "\" & "SupSalPrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\" & "SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\" & "SupSales.txt"">" & "Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' The batch file copies the text file to the Prn device, and Shell runs it in a
            ' minimised window.
            Shell("""" & SKCurDir & "\" & "SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
            Exit Sub
' Any runtime error in the text-print path arrives here. Closing file 1 releases whichever file
' was open, and then the error text is shown.
ERR1:
            FileClose(1)
            MsgBox(Err.Description)
            Err.Description = ""
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFD As New SaveFileDialog()
            Dim FName As String = ""
            SaveFD.Filter = "(*.xls)|*.xls"
            If SaveFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FName = SaveFD.FileName
            End If
            SaveFD.Dispose()

            ' Cancelling the dialog leaves FName empty, which ends here without saving.
            If Trim(FName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            Msf.SaveExcel(FName, "SALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' If Excel cannot be created, the error is suppressed and appExcel stays Nothing,
            ' which the next check reports.
            On Error Resume Next
            Dim appExcel As Object = CreateObject("Excel.Application")
            On Error GoTo 0
            If appExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' These are late-bound calls on the COM object, so they are resolved at run time.
            appExcel.Workbooks.Open(FName)
            appExcel.Visible = True

        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        End If
    End Sub

    Private Sub Msf_Click(sender As Object, e As EventArgs) Handles Msf.Click
    End Sub
End Class
