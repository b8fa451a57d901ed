' Sends greeting emails and builds two-across address stickers for the customers checked in
' LstAll. The email handler walks every row and sends one message for each checked row that has an
' address. MainForm.rep chooses the subject and attachment, and the row's W flag chooses the body,
' while a picture slides across a progress panel. The sticker handler reads each checked customer
' from the database and lays out their address lines in LstSticker as label pairs side by side. It
' then either starts SKPrint or writes a fixed-width text file, which it can pass to the printer
' through a batch file.
Imports System.Net.Mail
Imports System.Drawing.Printing

Partial Class reportform
    Inherits System.Windows.Forms.Form

    Dim Greetings As Boolean
    ''' <summary>
    ''' Name of the printer picked in the print dialog, copied onto SKPrint's settings before a
    ''' laser print.
    ''' </summary>
    Private PrintName As String
    ''' <summary>
    ''' Row cursor into the sticker layout, set to 0 just before SKPrint.Print starts a job.
    ''' </summary>
    Private Currow As Integer


    Private Sub cmdemail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdemail.Click
        ' The sender address and password come from parameter control, and the address is
        ' lowercased. If either is blank, the handler only shows a message.
        Dim Uid As String = LCase(SKPARAMCONTROL("EMAIL_ID", "PARAMTEXT"))
        Dim PWD As String = SKPARAMCONTROL("EMAIL_PASSWORD", "PARAMTEXT")


        If Trim(Uid) <> "" And Trim(PWD) <> "" Then
            Dim I As Integer

            Dim MailToAddress() As String
            Dim Foundrec As Boolean, YY As Byte
            Dim LsvAll1 As ListView
            LsvAll1 = LstAll
            PanelPrgBar.Visible = True
            PanelPrgBar.Refresh()
            imgfish.Visible = True
            Dim fishlength As Double = 0
            imgfish.Left = -54
            imgfish.Refresh()

            Dim TotLen As Double
            ' The picture travels about 480 pixels over the whole run, one equal step per row,
            ' checked or not. With 4 rows each step is 120, so Left goes 120, 240, 360, 480.
            TotLen = 480 / LsvAll1.Items.Count
            For I = 0 To LsvAll1.Items.Count - 1
                imgfish.Refresh()
                If LstAll.Items(I).Checked = False Then
                    GoTo NextRec
                End If

                ' Column 10 holds the recipient list. Rows with a blank list are skipped without
                ' an error.
                If Len(Trim(LsvAll1.Items(I).SubItems(10).Text)) > 0 Then

                    ' A fresh SSL SMTP client on port 587 is built for each message and logs in
                    ' with the parameter-control credentials.
                    Dim smt As New SmtpClient
                    smt.Credentials = New System.Net.NetworkCredential(Uid, PWD)
                    smt.Port = 587
                    smt.Host = "smtp.gmail.com"
                    smt.EnableSsl = True

                    mail = New MailMessage

                    TXTEMAIL.Text = LCase(Trim(LsvAll1.Items(I).SubItems(10).Text))
                    MailToAddress = TXTEMAIL.Text.Split(",")
                    Try

                        mail.From = New MailAddress(Uid, COM, System.Text.Encoding.UTF8)
                        For YY = 0 To MailToAddress.Length - 1
                            mail.To.Add(MailToAddress(YY))
                        Next

                        ' MainForm.rep values 13 and 14 select the birthday and wedding greetings.
                        ' Any other value sends a generic subject with no attachment.
                        If MainForm.rep = 13 Then
                            mail.Subject = "BIRTH DAY GREETINGS"
                        ElseIf MainForm.rep = 14 Then
                            mail.Subject = "WEDDING DAY GREETINGS"
                        Else
                            mail.Subject = "MESSAGE"

                        End If
                        ' Column 14 flags the row's occasion. "W" picks the wedding text, and
                        ' anything else picks the SMS message text, whatever the subject.
                        mail.Body = IIf(LsvAll1.Items(I).SubItems(14).Text = "W", Me.TxtWedMsg.Text, Me.TxtSMSmsg.Text)


                        If MainForm.rep = 13 Then
                            ' The picture is attached only if the file exists in SKCurDir, so a
                            ' missing image still lets the mail go.
                            If Dir(SKCurDir & "\BIRTHDAY.GIF", FileAttribute.Normal) <> "" Then
                                mail.Attachments.Add(New Attachment(SKCurDir & "\BIRTHDAY.GIF"))
                            End If

                        End If

                        If MainForm.rep = 14 Then
                            If Dir(SKCurDir & "\WEDDINGDAY.GIF", FileAttribute.Normal) <> "" Then
                                mail.Attachments.Add(New Attachment(SKCurDir & "\WEDDINGDAY.GIF"))
                            End If

                        End If


                        mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                        mail.ReplyToList.Add(TXTEMAIL.Text)
                        smt.Send(mail)


                    Catch ex As Exception
                        ' Any failure, from a malformed address to an SMTP error, shows the full
                        ' exception, and the loop moves on to the next row.
                        MsgBox(ex.ToString)
                    End Try

                End If
NextRec:
                ' Reached for every row, sent or skipped, so the picture ends at the far edge.
                fishlength += TotLen

                imgfish.Left = CInt(fishlength)

            Next I
            PanelPrgBar.Visible = False
            imgfish.Visible = False
            MsgBox("Finished EMAIL Send")
            LsvAll1 = Nothing
        Else
            MsgBox("Set EmailId, Email Password in Parameter Control")
        End If

    End Sub

    Private Sub TxtSMSmsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSMSmsg.KeyDown

    End Sub

    Private Sub TxtSMSmsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSMSmsg.TextChanged

    End Sub

    Private Sub LstAll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAll.SelectedIndexChanged

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Only hides the panel; LstSticker keeps its content.
        Me.PanelStickerPrint.Visible = False
    End Sub

    Private Sub CmdStickerPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStickerPrint.Click


        Dim Itrows As Integer, Itcols As Integer, GoLoop As Boolean
        Dim LsvContent As ListView
        Dim II As Integer, Jj As Integer



        Dim YY As Integer


        Greetings = False
        LsvContent = LstSticker
        ' The list is hidden and cleared, columns included, while the layout is rebuilt. Column 0
        ' is 1 pixel wide, which keeps the customer code out of sight. Columns 1 and 2 hold the
        ' left and right labels.
        LsvContent.Visible = False
        LsvContent.Clear()
        LsvContent.Columns.Add("CusNo", 1, HorizontalAlignment.Left)
        LsvContent.Columns.Add("Details", 200, HorizontalAlignment.Left)
        LsvContent.Columns.Add("Details1", 200, HorizontalAlignment.Left)
        Itrows = 0
        For YY = 0 To LstAll.Items.Count - 1
            If LstAll.Items(YY).Checked = False Then
                GoTo NextRecord
            End If


            ' Column 12 of LstAll holds the customer code, and Val turns a non-numeric code into
            ' 0.
            StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(YY).SubItems(12).Text)


            MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)
            ' An open connection is closed first, so Open is never called on an already-open
            ' MainCon.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            ' Labels fill two across, with H standing for lines plus spaces per label. Itcols is 0
            ' before the first record, 1 for a left label and 2 for a right one. A right label
            ' rewinds Itrows by H to reuse the rows its left partner created. With H = 8, customer
            ' 1 fills rows 0-7, customer 2 rewinds and fills column 2 of rows 0-7, and customer 3
            ' starts at row 8.
            While MainForm.RSS.Read
                If Itcols = 2 Then
                    Itcols = 0
                ElseIf Itrows > 0 Then
                    Itrows = Itrows - ((Val(TxtNoLinesPerLblH.Text)) + (Val(TxtNoSpacePerLblH.Text)))
                End If
                Itcols = Itcols + 1
                ' Jj counts the non-blank lines written for this customer, which decides the
                ' padding that follows.
                Jj = 0

                ' Appending "" turns a DBNull field into an empty string, so null and empty
                ' columns are treated alike. Each line below is written only when non-blank.
                If Trim(IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        ' Only a left label adds list rows, and its first row carries the customer
                        ' code. A right label writes into rows that already exist.
                        LsvContent.Items.Add(MainForm.RSS("CusCode"))
                    End If
                    ' SubItems.Add appends the next sub-item, index 1 on a left label and 2 on a
                    ' right one, and its text is then overwritten. A missing salutation becomes
                    ' "Mr/Mrs", giving "Mr/Mrs.NAME". Unlike the other lines, this one is not cut
                    ' to 37 characters.
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = IIf(MainForm.RSS("Salutation") & "" = "", "Mr/Mrs", MainForm.RSS("Salutation")) & "." & IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname"))
                    Itrows = Itrows + 1
                End If

                If Trim(IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If

                    ' The door number and first address line share one line, as in "12, Main
                    ' Road". LSet pads or cuts each address line to 37 characters.
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))), 37)
                    Itrows = Itrows + 1
                End If


                If Trim(IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))), 37)
                    Itrows = Itrows + 1
                End If

                If Trim(IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))), 37)
                    Itrows = Itrows + 1
                End If

                If Trim(IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))), 37)
                    Itrows = Itrows + 1
                End If

                ' City and pincode join as "CITY-123456", with the dash added only when a pincode
                ' exists.
                If Trim(IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & (IIf(MainForm.RSS("pincode") & "" = "", "", "-" & MainForm.RSS("Pincode")))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & (IIf(MainForm.RSS("pincode") & "" = "", "", "-" & MainForm.RSS("Pincode")))), 37)
                    Itrows = Itrows + 1
                End If

                If Trim(IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))) <> "" Then
                    Jj = Jj + 1
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = LSet(Trim(IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))), 37)
                    Itrows = Itrows + 1
                End If

                ' Blank rows bring the label up to H rows. The loop from Jj to H-1 runs H-Jj
                ' times, so 5 lines with H = 8 add 3 blanks. The rewind above relies on each label
                ' taking exactly H rows, which holds while Jj does not exceed H.
                For II = Jj To CInt((Val(TxtNoLinesPerLblH.Text)) + Val(TxtNoSpacePerLblH.Text) - 1)
                    If Itcols = 1 Then
                        LsvContent.Items.Add("")
                    End If
                    LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = ""
                    Itrows = Itrows + 1
                Next

            End While
NextRecord:
        Next

        ' An odd count leaves the last left label without a partner. Column 2 of its H rows is
        ' filled with blanks so every row has the sub-item 2 that the text output reads.
        If Itcols = 1 Then
            Itrows = Itrows - ((Val(TxtNoLinesPerLblH.Text)) + (Val(TxtNoSpacePerLblH.Text)))
            For II = 0 To CInt((Val(TxtNoLinesPerLblH.Text)) + Val(TxtNoSpacePerLblH.Text) - 1)
                LsvContent.Items(Itrows).SubItems.Add(0 + Itcols).Text = ""
                Itrows = Itrows + 1
            Next
        End If

        ' Yes prints through SKPrint after a printer is chosen, and cancelling the dialog ends
        ' without printing. No, the default button, writes the text file instead.
        If MsgBox("Do You Want Lazer Print ", vbYesNo + MsgBoxStyle.DefaultButton2) = vbYes Then
            GoLoop = True
            If Me.SKPrintDialog.ShowDialog() <> DialogResult.OK Then Return
            PrintName = Me.SKPrintDialog.PrinterSettings.PrinterName
            Me.SKPrint.PrinterSettings.PrinterName = PrintName
            Me.SKPrint.PrinterSettings.Copies = CShort(1)
            Currow = 0
            Me.SKPrint.Print()

            Return
        End If

        GoLoop = False
        FileOpen(1, SKCurDir & "\Address.Txt", OpenMode.Output)
        Dim Rowsord As Integer
        Rowsord = 0
        For YY = 0 To LstSticker.Items.Count - 1
            ' Rowsord counts lines on the current page. When it reaches the printable count, blank
            ' lines from Rowsord to the page length inclusive are written. With 60 printable lines
            ' and 66 per page, that is 7 blanks, and counting restarts.
            If Rowsord >= Val(TxtNoLinesPrintPerPageH.Text) Then
                For II = Rowsord To CInt(Val(TxtNoLinesPerPageH.Text))
                    PrintLine(1, "")
                Next
                Rowsord = 0
            End If

            ' Each line starts with Chr(18), then holds the left label's line padded to the
            ' letters-per-label width, the gap spaces, and the right label's line. A width of 37
            ' and a gap of 3 give 77 characters after the control character.
            PrintLine(1, Chr(18) & LSet(Trim(LstSticker.Items(YY).SubItems(1).Text), Val(TxtNoLettersPerLblV.Text)) & Space(Val(TxtNoSpacePerLblV.Text)) & LSet(Trim(LstSticker.Items(YY).SubItems(2).Text), Val(TxtNoLettersPerLblV.Text)))
            Rowsord = Rowsord + 1
        Next

        LsvContent = Nothing
        FileClose(1)
        If MsgBox("File Store in " & SKCurDir & "\Address.Txt   Are You Print", vbYesNo) = vbYes Then
            ' The batch file is written only when absent, so an existing SKAddress.Bat runs as it
            ' is. It types Address.txt to Prn and exits.
            If Dir(SKCurDir & "\SKAddress.Bat") = "" Then
                FileOpen(1, SKCurDir & "\SKAddress.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\Address.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If


            ' The path is quoted so that a SKCurDir containing spaces still runs, and Shell
            ' returns without waiting for printing.
            Shell("""" & SKCurDir & "\SKAddress.Bat""", AppWinStyle.MinimizedFocus)
        End If

    End Sub

    Private Sub LstSticker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSticker.KeyDown
        ' Escape hides the sticker list without clearing it.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            LstSticker.Visible = False
        End If


    End Sub

End Class
