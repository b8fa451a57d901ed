' Writes label-printer commands for the requested number of barcode tags to a text file in the
' working folder, then sends that file to the printer through a batch file. The click handler
' first sets the date labels from the two date pickers. Then, for the listed company codes only,
' it fills the company and product labels and writes one command block per row of up to four
' labels, reading every field from the form's labels. The tag count box serves as a running
' counter and is left reduced after printing. File number 1 must be closed before the batch file
' is created and run.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click

        ' Val reads only the leading number, so an empty or non-numeric box gives 0 and the
        ' handler returns before any file is opened.
        If Val(TxtNo_Tags.Text) = 0 Then
            Exit Sub
        End If

        ' An unchecked expiry picker blanks both the expiry and tax labels so no expiry text is
        ' printed; when checked, the current expiry text is kept in lbltax before the label is
        ' replaced.
        If DtpExpDate.Checked = False Then
            LblExpDate.Text = ""
            lbltax.Text = ""
        Else
            lbltax.Text = LblExpDate.Text
            LblExpDate.Text = "Best Before"
        End If

        ' An unchecked packed-date picker leaves the label empty so that field prints blank;
        ' otherwise the date is written as day/month/two-digit year.
        If DtpTranDate.Checked = False Then
            lblPKD.Text = ""
        Else
            lblPKD.Text = "PKD " & Format(DtpTranDate.Value, "dd/MM/yy")
        End If

        ' Output mode truncates any earlier SupBarPrint.txt, so each click starts a fresh job;
        ' file number 1 stays open until one of the FileClose calls below.
        FileOpen(1, conset.SKCurDir & "\SupBarPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))


        ' Only these four company codes, compared trimmed and upper-cased, produce labels; any
        ' other code leaves the text file empty and never reaches the printer.
        If UCase(Trim(conset.compcode)) = "SRRAC" Or UCase(Trim(conset.compcode)) = "SRRAD" Or UCase(Trim(conset.compcode)) = "SRRAE" Or UCase(Trim(conset.compcode)) = "SRRAV" Then
            ' Fixed product and company texts overwrite the search box and labels, so whatever
            ' those controls showed before is not printed.
            TxtSearch.Text = "Roasted & Salted Cashew"
            lblcompname.Text = "Northfield Snack Company"
            lblproname.Text = TxtSearch.Text


            ' The expiry check is repeated because this branch replaces the Best Before text set
            ' earlier with an EXP date; lbltax keeps the value stored above.
            If DtpExpDate.Checked = False Then
                LblExpDate.Text = ""
                lbltax.Text = ""
            Else
                LblExpDate.Text = "EXP " & Format(DtpExpDate.Value, "dd/MM/yy")
            End If

            ' Each pass writes one full row of four labels and takes 4 off the count; with 10
            ' tags, two passes print eight labels and leave 2 for the branches below.
            Do While Val(TxtNo_Tags.Text) >= 4
                ' These setup lines open every block, so each row is a self-contained job within
                ' the file.
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W100")
                PrintLine(1, "^H5")
                PrintLine(1, "^P1")
                PrintLine(1, "^S2")
                PrintLine(1, "^AD")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "^~R200")
                PrintLine(1, "^XSET,ROTATION,0")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-me-dd")
                PrintLine(1, "Th:m:s")
                ' Each label has six fields: company, barcode from lblprocode, packed date,
                ' expiry, product name cut to its first 20 characters by Mid, and the lblRs text.
                PrintLine(1, "VA,10,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,16,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,154,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,174,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,13,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,10,145,1,1,0,0E," & Trim(lblRs.Text))

                ' The next three groups repeat the same six fields and differ only in their
                ' leading numbers, which step across the row for the second, third and fourth
                ' label.
                PrintLine(1, "VA,210,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,215,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,357,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,377,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,216,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,210,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "VA,413,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,418,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,560,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,580,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,419,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,413,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "VA,616,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,621,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,763,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,783,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,622,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,616,145,1,1,0,0E," & Trim(lblRs.Text))

                ' Each block ends with this line after its last label group.
                PrintLine(1, "E")

                ' The reduced count is written back into the text box, which is the loop's only
                ' counter, so the box shows the leftover count after printing.
                TxtNo_Tags.Text = Val(TxtNo_Tags.Text) - 4

                ' The loop stops once the count reaches zero, and then none of the remainder
                ' branches below match.
                If Val(TxtNo_Tags.Text) <= 0 Then
                    Exit Do
                End If
            Loop
            ' A leftover of 3, 2 or 1 prints one partial row with that many label groups from the
            ' left; a negative or fractional count matches none of them and adds no block.
            If Val(TxtNo_Tags.Text) = 3 Then
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W100")
                PrintLine(1, "^H5")
                PrintLine(1, "^P1")
                PrintLine(1, "^S2")
                PrintLine(1, "^AD")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "^~R200")
                PrintLine(1, "^XSET,ROTATION,0")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-me-dd")
                PrintLine(1, "Th:m:s")
                PrintLine(1, "VA,10,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,16,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,154,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,174,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,13,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,10,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "VA,210,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,215,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,357,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,377,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,216,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,210,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "VA,413,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,418,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,560,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,580,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,419,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,413,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "E")

            ElseIf Val(TxtNo_Tags.Text) = 2 Then
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W100")
                PrintLine(1, "^H5")
                PrintLine(1, "^P1")
                PrintLine(1, "^S2")
                PrintLine(1, "^AD")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "^~R200")
                PrintLine(1, "^XSET,ROTATION,0")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-me-dd")
                PrintLine(1, "Th:m:s")
                PrintLine(1, "VA,10,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,16,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,154,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,174,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,13,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,10,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "VA,210,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,215,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,357,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,377,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,216,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,210,145,1,1,0,0E," & Trim(lblRs.Text))


                PrintLine(1, "E")

            ElseIf Val(TxtNo_Tags.Text) = 1 Then
                PrintLine(1, "^Q25,3")
                PrintLine(1, "^W100")
                PrintLine(1, "^H5")
                PrintLine(1, "^P1")
                PrintLine(1, "^S2")
                PrintLine(1, "^AD")
                PrintLine(1, "^C1")
                PrintLine(1, "^R0")
                PrintLine(1, "~Q+0")
                PrintLine(1, "^O0")
                PrintLine(1, "^D0")
                PrintLine(1, "^E12")
                PrintLine(1, "^~R200")
                PrintLine(1, "^XSET,ROTATION,0")
                PrintLine(1, "^L")
                PrintLine(1, "Dy2-me-dd")
                PrintLine(1, "Th:m:s")
                PrintLine(1, "VA,10,23,1,1,0,0E," & Trim(lblcompname.Text))
                PrintLine(1, "BQ,16,56,2,6,30,0,3," & Trim(lblprocode.Text))
                PrintLine(1, "AA,154,163,1,1,0,3E," & Trim(lblPKD.Text))
                PrintLine(1, "AA,174,165,1,1,0,3E," & Trim(LblExpDate.Text))
                PrintLine(1, "AA,13,172,1,1,0,0E," & Mid(Trim(lblproname.Text), 1, 20))
                PrintLine(1, "AB,10,145,1,1,0,0E," & Trim(lblRs.Text))

                PrintLine(1, "E")
            End If
        Else
            ' Any other company code closes the still-empty file and returns before the batch file
            ' is run.
            FileClose(1)
            Exit Sub
        End If
        ' Closing here flushes the commands to disk before the batch file reads them.
        FileClose(1)


        ' The batch file is written only when it is missing, so an existing SupBarPrint.Bat is run
        ' unchanged; the new one types the text file to the prn device and exits.
        If FileSystem.Dir(conset.SKCurDir & "\SupBarPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SupBarPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SupBarPrint.txt"">prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If


        ' Shell starts the batch without waiting by default, so the handler returns while printing
        ' may still be in progress; the path is quoted so folders with spaces still work.
        Shell("""" & conset.SKCurDir & "\SupBarPrint.Bat""")

    End Sub

End Class
