' Draws barcode labels onto printed pages laid out as a grid of five columns by thirteen rows,
' sixty-five positions per page, and handles a few form events that feed the label text. The page
' handler picks one of three layouts by the trimmed, upper-cased company code. One streams rows
' from RsBarCode and prints each row's piece count. One repeats the current label controls
' TxtNo_Tags times, and the fallback fills one sheet with a fixed sample. StartTagPosition,
' TxtNo_Tags and PrintF carry state between PrintPage calls, so after a page break the next call
' resumes where the previous page stopped.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called by SKPrint once per page; each call draws labels from StartTagPosition onward and
    ''' sets HasMorePages to ask for another call. Every path, including the Exit Sub at a page
    ''' break, passes through the Finally block.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' This first font mainly gives the Finally block something to dispose; each layout
        ' disposes and recreates PrintFont whenever the face or size changes, so only the last one
        ' is left for Finally.
        Dim PrintFont As New Font("Lucida Console", 8, FontStyle.Bold)

        Dim i, j, k As Integer

        Dim MyBrush As New SolidBrush(Color.Black)

        Try
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Then

            ' PrintF marks that a page break cut a row's copies short; with copies still owed,
            ' jump straight to drawing without reading a new row.
            If PrintF = True And Val(TxtNo_Tags.Text) > 0 Then GoTo 1

2:          If RsBarCode.Read() = True Then

                ' Appending an empty string turns a database null into text, so Val and Trim give
                ' 0 or "" instead of failing. The piece count becomes the copy count, yet even 0
                ' prints one label, because drawing comes before the count is tested.
                TxtNo_Tags.Text = Val(RsBarCode("BarcodePcs") & "")
                _c1BarCode.Text = Trim(RsBarCode("EanCode") & "")

                lblprocode.Text = Trim(RsBarCode("EanCode") & "")
                ' LSet pads or cuts the name to exactly 24 characters and the outer Trim drops the
                ' padding, so longer names are cut at 24.
                lblproname.Text = Trim(LSet(Trim(RsBarCode("SubProName") & ""), 24))

                _c1BarCode.Visible = True
                _c1BarCode.Refresh()

                lblRs.Text = "Rs." & Format(Val(RsBarCode("SalRate") & ""), "0.00")
                lblMRP.Text = Mid(Trim(RsBarCode("Brand") & ""), 1, 12)
                ' An empty or null expiry leaves the field blank; otherwise only month and year
                ' are printed.
                If Trim(RsBarCode("ExpDate") & "") <> "" Then
                    lblPKD.Text = "Exp " & Format(RsBarCode("ExpDate"), "MM/yyyy")
                Else
                    lblPKD.Text = ""
                End If
                lbltax.Text = lblRs.Text


1:
                ' Row i is the ceiling of StartTagPosition / 5 minus one, worked out on the
                ' quotient's two-decimal text: position 7 gives "1.40", integer part 1, nonzero
                ' fraction so 2, then row 1; position 10 gives "2.00", stays 2, row 1. The
                ' invariant culture keeps the separator a dot so InStr finds it.
                i = Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), 1, InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") - 1))
                If Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") + 1)) > 0 Then
                    i = i + 1
                End If
                i = i - 1

                ' Column k is StartTagPosition minus five times the integer part, with 0 mapped to
                ' 5, then made zero-based: position 7 gives 2, column 1; position 10 gives 0, then
                ' 5, column 4.
                k = Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), 1, InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") - 1))

                k = StartTagPosition - (k * 5)
                If k <= 0 Then k = 5
                k = k - 1

                PrintFont.Dispose()
                PrintFont = New Font("Lucida Console", 8, FontStyle.Bold)
                With e.Graphics
                    ' Each cell is 162 wide and 85 tall; the extra 20 shifts the whole grid down
                    ' from the top edge.
                    .DrawString(lblcompname.Text, PrintFont, MyBrush, (k * 162) + 2, (i * 85) + 10 + 20)
                End With
                PrintFont.Dispose()
                PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                ' The barcode image is scaled into a 70 by 24 box on the cell's left; text drawn
                ' at +70 sits to its right.
                e.Graphics.DrawImage(_c1BarCode.Image, ((k * 162) + 2), ((i * 85) + 25 + 20), 70, 24)


                With e.Graphics
                    .DrawString(lblprocode.Text, PrintFont, MyBrush, (k * 162) + 2, (i * 85) + 52 + 20)
                    .DrawString(lblproname.Text, PrintFont, MyBrush, (k * 162) + 2, (i * 85) + 62 + 20)
                    .DrawString(lblPKD.Text, PrintFont, MyBrush, (k * 162) + 2 + 70, (i * 85) + 38 + 20)
                    .DrawString(lblMRP.Text, PrintFont, MyBrush, (k * 162) + 2 + 70, (i * 85) + 25 + 20)

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 7, FontStyle.Bold)
                    .DrawString(lblRs.Text, PrintFont, MyBrush, (k * 162) + 2, (i * 85) + 73 + 20)

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                    .DrawString(lbltax.Text, PrintFont, MyBrush, (k * 162) + 2 + 70, (i * 85) + 73 + 20)
                End With


                ' Advancing and consuming one copy before the page check leaves both values ready
                ' for the next call if the page ends here.
                StartTagPosition = StartTagPosition + 1
                TxtNo_Tags.Text = Val(TxtNo_Tags.Text) - 1
                ' Position 65 is the last cell of the grid. Another page is always requested here,
                ' and PrintF tells that call to resume the current row if copies remain.
                If StartTagPosition > 65 Then
                    StartTagPosition = 1
                    PrintF = True
                    e.HasMorePages = True
                    Exit Sub
                End If
                ' Loop back for another copy of the same row, or read the next row once the copies
                ' are used up; the reader running out is the only way this layout stops asking for
                ' pages.
                If Val(TxtNo_Tags.Text) > 0 Then GoTo 1
                GoTo 2

            Else
                e.HasMorePages = False
            End If
        ElseIf UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Then

            Dim sSql As String
            Dim nX, nY As Integer
            nX = 0
            nY = 0
            ' The offset setting is comma-separated text: the first field is the X shift and the
            ' text after the second comma is the Y shift, so "5,0,12" gives X 5 and Y 12. With two
            ' fields the second InStr finds no comma and Mid keeps the rest, so "5,12" gives Y 12.
            ' An empty setting leaves both at zero.
            sSql = SKPARAMCONTROL("BARCODETOPLEFT", "PARAMTEXT")
            If Trim(sSql) <> "" Then

                nX = Mid(Trim(sSql), 1, InStr(Trim(sSql), ",", CompareMethod.Text) - 1)
                sSql = Mid(Trim(sSql), InStr(Trim(sSql), ",", CompareMethod.Text) + 1)
                sSql = Mid(Trim(sSql), InStr(Trim(sSql), ",", CompareMethod.Text) + 1)
                nY = Trim(sSql)
            End If

            ' This layout reads no rows; every label repeats whatever the label controls and
            ' barcode currently hold.
            _c1BarCode.Visible = True
            _c1BarCode.Refresh()
3:          i = Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), 1, InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") - 1))
            If Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") + 1)) > 0 Then
                i = i + 1
            End If
            i = i - 1

            k = Val(Mid((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), 1, InStr((StartTagPosition / 5).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".") - 1))
            k = StartTagPosition - (k * 5)
            If k <= 0 Then k = 5
            k = k - 1

            PrintFont.Dispose()
            PrintFont = New Font("Bauhaus 93", 10, FontStyle.Regular)
            With e.Graphics
                ' Row and column come from the same derivation as the first layout, on a 160 by 83
                ' grid shifted by the configured offset plus 29 from the top.
                .DrawString(lblcompname.Text, PrintFont, MyBrush, nX + (k * 160) + 2, nY + (i * 83) + 10 + 29)
            End With


            PrintFont.Dispose()
            PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
            e.Graphics.DrawImage(_c1BarCode.Image, nX + (k * 160) + 2, nY + ((i * 83) + 25 + 29), 70, 25)

            With e.Graphics
                .DrawString(lblproname.Text, PrintFont, MyBrush, nX + (k * 160) + 2, nY + (i * 83) + 54 + 29)
                .DrawString(lbltax.Text, PrintFont, MyBrush, nX + (k * 160) + 2 + 70, nY + (i * 83) + 43 + 29)
                .DrawString(lblPKD.Text, PrintFont, MyBrush, nX + (k * 160) + 2 + 70, nY + (i * 83) + 23 + 29)
                .DrawString(LblExpDate.Text, PrintFont, MyBrush, nX + (k * 160) + 2 + 70, nY + (i * 83) + 33 + 29)
                .DrawString(lblprocode.Text, PrintFont, MyBrush, nX + (k * 160) + 2 + 70, nY + (i * 83) + 67 + 29)

                PrintFont.Dispose()
                PrintFont = New Font("Arial", 8, FontStyle.Bold)
                .DrawString(lblRs.Text, PrintFont, MyBrush, nX + (k * 160) + 2, nY + (i * 83) + 65 + 29)
            End With

            StartTagPosition = StartTagPosition + 1
            TxtNo_Tags.Text = Val(TxtNo_Tags.Text) - 1
            ' Continues on a new page from position 1 with the remaining count, if any remain.
            If StartTagPosition > 65 Then
                StartTagPosition = 1
                PrintF = True
                e.HasMorePages = Val(TxtNo_Tags.Text) > 0
                Exit Sub
            End If
            ' Like a do-while loop, one label is drawn before the count is tested, so a count of 0
            ' or less still prints one label.
            If Val(TxtNo_Tags.Text) > 0 Then GoTo 3
            e.HasMorePages = False
        Else
            ' The fallback ignores StartTagPosition and the tag count and fills a single page with
            ' a fixed name and sample barcode text.
            lblcompname.Text = "PELVATIA"
            _c1BarCode.Text = "1234567890123"
            ' Twelve rows of five are drawn here; after the loop j holds 12, so the loop below
            ' draws the thirteenth row, completing 65 labels. In that row some fields sit 2 units
            ' higher than in the others.
            For j = 0 To 11

                For i = 0 To 4

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 8, FontStyle.Bold)

                    With e.Graphics
                        .DrawString(lblcompname.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 10 + 22)

                        PrintFont.Dispose()
                        PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                        .DrawString(lbladdress.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 20 + 22)
                    End With
                    e.Graphics.DrawImage(_c1BarCode.Image, ((i * 161) + 5), ((j * 83) + 30 + 22), 70, 24)

                    With e.Graphics
                        .DrawString(lblprocode.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 60 + 22)
                        .DrawString(lblproname.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 70 + 22)

                        .DrawString(lblPKD.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 30 + 22)
                        .DrawString(lblMRP.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 40 + 22)

                        PrintFont.Dispose()
                        PrintFont = New Font("Lucida Console", 7, FontStyle.Bold)
                        .DrawString(lblRs.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 50 + 22)

                        PrintFont.Dispose()
                        PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                        .DrawString(lbltax.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 60 + 22)
                    End With

                Next
            Next
            For i = 0 To 4

                PrintFont.Dispose()
                PrintFont = New Font("Lucida Console", 8, FontStyle.Bold)

                With e.Graphics
                    .DrawString(lblcompname.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 10 + 22)

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                    .DrawString(lbladdress.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 20 + 22)
                End With
                e.Graphics.DrawImage(_c1BarCode.Image, ((i * 161) + 5), ((j * 83) + 30 + 22), 70, 24)

                With e.Graphics
                    .DrawString(lblprocode.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 60 + 20)
                    .DrawString(lblproname.Text, PrintFont, MyBrush, (i * 161) + 5, (j * 83) + 70 + 20)

                    .DrawString(lblPKD.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 30 + 22)
                    .DrawString(lblMRP.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 40 + 22)

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 7, FontStyle.Bold)
                    .DrawString(lblRs.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 50 + 20)

                    PrintFont.Dispose()
                    PrintFont = New Font("Lucida Console", 6, FontStyle.Bold)
                    .DrawString(lbltax.Text, PrintFont, MyBrush, (i * 161) + 5 + 70, (j * 83) + 60 + 20)
                End With

            Next

            e.HasMorePages = False
        End If
        Finally
            PrintFont.Dispose()
            MyBrush.Dispose()
        End Try
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter stamps the pack date and defaults the expiry to three months later; DateAdd
            ' clamps to the target month's last day, so the 30th of November gives the end of
            ' February. The formatted text is converted back to a Date for Value.
            lblPKD.Text = "PKD " & Format(DtpTranDate.Value, "dd/MM/yy")
            DtpExpDate.Value = Format(DateAdd(DateInterval.Month, 3, DtpTranDate.Value), "dd/MMM/yyyy")
            DtpExpDate.Focus()
        End If
    End Sub

    Private Sub TxtMRP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMRP.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMRP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMRP.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads the leading number and gives 0 for non-numeric text, so "12.5" prints as
            ' Rs.12.50 and "abc" as Rs.0.00.
            lblRs.Text = "Rs." & Format(Val(TxtMRP.Text), "0.00")
            TxtNo_Tags.Focus()
        End If
    End Sub

    Private Sub cmdPrintSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintSettings.Click
        SKPrintDialog.ShowDialog()
        ' The chosen printer name is copied to SKPrint, and copies stay at 1 since the page
        ' handler repeats labels itself from the tag count.
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1
        Dim intCounter As Integer
        ' The three lists are rebuilt from the selected printer each time; DisplayMember makes the
        ' size and source lists show their names, while resolutions show their ToString text.
        comboPaperSize.Items.Clear()
        comboPaperSource.Items.Clear()
        comboPrintResolution.Items.Clear()
        comboPaperSize.DisplayMember = "PaperName"
        For intCounter = 0 To SKPrint.PrinterSettings.PaperSizes.Count - 1
            Dim objPaperSize As PaperSize
            objPaperSize = SKPrint.PrinterSettings.PaperSizes.Item(intCounter)
            comboPaperSize.Items.Add(objPaperSize)
        Next
        Dim customSize As PaperSize
        ' PaperSize measures in hundredths of an inch, so this extra entry is one inch wide by two
        ' inches tall.
        customSize = New PaperSize("Custom Paper Size", 100, 200)
        comboPaperSize.Items.Add(customSize)
        comboPaperSource.DisplayMember = "SourceName"
        For intCounter = 0 To SKPrint.PrinterSettings.PaperSources.Count - 1
            Dim objPrinterSource As PaperSource
            objPrinterSource = SKPrint.PrinterSettings.PaperSources.Item(intCounter)
            comboPaperSource.Items.Add(objPrinterSource)
        Next
        For intCounter = 0 To SKPrint.PrinterSettings.PrinterResolutions.Count - 1
            Dim objReso As PrinterResolution
            objReso = SKPrint.PrinterSettings.PrinterResolutions.Item(intCounter)
            comboPrintResolution.Items.Add(objReso)
        Next
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the main form's from-date passes its to-date, the timer is stopped first so further
        ' ticks cannot raise more message boxes while this one is open, then End terminates the
        ' application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
