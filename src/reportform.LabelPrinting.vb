' Prints customer address labels and sticker sheets from the form's list views, using two
' PrintDocument page handlers. The SKPrint handler has two modes, chosen by the Greetings flag. In
' one mode it prints a single greeting address block from the customer row whose code is in column
' 12 of the LstAll row at Currow. In the other it prints LstSticker rows over as many pages as
' needed, starting at Currow. Currow holds the resume row between PrintPage calls, so it must
' point at the first row before printing starts. SKPrint1 prints a date and name block,
' PassBookPrint picks a printer and starts SKPrint, and a timer ends the program once one MainForm
' date passes the other.
Imports System.Management
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Friend Class reportform
    Inherits System.Windows.Forms.Form

    Dim mail As New System.Net.Mail.MailMessage

    ''' <summary>
    ''' In SKPrint1_PrintPage, X1 is added to the vertical coordinate and Y1 to the horizontal one.
    ''' </summary>
    Dim X1 As Integer
    Dim Y1 As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage

        Dim FontHeight, MyRow As Integer
        Dim p As Integer
        Dim LineHeight As Integer
        Dim MyFont As Font

        ' Val gives 0 for blank or non-numeric text, and that falls back to size 8 below.
        FontHeight = Val(TxtFontSize.Text)

        If Val(FontHeight) = 0 Then
            FontHeight = 8
        End If

        MyFont = New Font("Lucida Console", FontHeight, FontStyle.Bold)

        ' Only sizes 8, 10, 11 and 12 have their own row spacing; any other size, such as 14, gets
        ' the same 10-unit spacing as size 8.
        If Val(FontHeight) = 8 Then
            LineHeight = 10
        ElseIf Val(FontHeight) = 10 Then
            LineHeight = 17
        ElseIf Val(FontHeight) = 11 Then
            LineHeight = 19
        ElseIf Val(FontHeight) = 12 Then
            LineHeight = 21
        Else
            LineHeight = 10
        End If

        ' Greeting mode prints one address block for one list row on a single page, with no
        ' paging.
        If Greetings = True Then
            MyRow = Currow

            Dim top As Integer
            Dim Left As Integer

            ' The block's origin is read as a stored parameter and converted with Val, so a
            ' missing or non-numeric value places it at 0.
            top = Val(SKPARAMCONTROL("GREETINGSTOP", "ParamLong"))
            Left = Val(SKPARAMCONTROL("GREETINGSLEFT", "ParamLong"))

            ' Column 12 of the LstAll row holds the customer code; Val turns non-numeric text into
            ' 0.
            StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(MyRow).SubItems(12).Text)
            MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)

            ' The shared connection is closed and opened again so the reader below always starts
            ' on a freshly opened connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' Only the first matching customer row is used; if there is none, the page comes out
            ' blank and the job still ends.
            If MainForm.RSS.Read Then
                Dim tpBuffer As String = ""
                ' Each field is concatenated with "" and compared to "", so an empty field is
                ' skipped and leaves no blank line.
                If Trim(IIf((MainForm.RSS("CusName") & "") = "", "", MainForm.RSS("CusName"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("CusName") & "") = "", "", MainForm.RSS("CusName"))
                End If
                ' When the stored name matches the list name (trimmed, case-insensitive), it
                ' prints once with the title prefix. Otherwise the list name gets the prefix and
                ' the stored name follows on its own line. For example, list "ravi" and stored
                ' "RAVI" give the single line "MR/MRS/MS RAVI".
                If Trim(UCase(tpBuffer)) = UCase(Trim(LstAll.Items(MyRow).SubItems(1).Text)) Then
                    tpBuffer = "MR/MRS/MS " & tpBuffer
                    If Trim(LstAll.Items(MyRow).SubItems(1).Text) <> "" Then
                        ' p counts the lines already printed, so each line sits 30 units below the
                        ' last at top + 30 * p, and skipped fields close up.
                        e.Graphics.DrawString(tpBuffer, TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                        p = p + 1
                    End If
                Else
                    tpBuffer = "MR/MRS/MS " & Trim(LstAll.Items(MyRow).SubItems(1).Text)
                    If Trim(LstAll.Items(MyRow).SubItems(1).Text) <> "" Then
                        e.Graphics.DrawString(tpBuffer, TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                        p = p + 1
                    End If
                    If Trim(IIf((MainForm.RSS("CusName") & "") = "", "", MainForm.RSS("CusName"))) <> "" Then
                        tpBuffer = IIf((MainForm.RSS("CusName") & "") = "", "", MainForm.RSS("CusName"))
                        e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                        p = p + 1
                    End If
                End If

                ' Father and care-of names get "S/o." and "C/o." prefixes only when the field has
                ' text.
                If Trim(IIf((MainForm.RSS("sof") & "") = "", "", MainForm.RSS("sof"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("sof") & "") = "", "", "S/o." & MainForm.RSS("sof"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                If Trim(IIf((MainForm.RSS("cof") & "") = "", "", MainForm.RSS("cof"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("cof") & "") = "", "", "C/o." & MainForm.RSS("cof"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If

                'add1
                If Trim(IIf((MainForm.RSS("DoorNo") & "") = "", "", MainForm.RSS("DoorNo") & ", ") & IIf((MainForm.RSS("Add1") & "") = "", "", MainForm.RSS("Add1"))) <> "" Then
                    ' The door number is joined to Add1 with ", ": "12" and "Main St" give "12,
                    ' Main St". A door number alone becomes "12," once Trim drops the trailing
                    ' space.
                    tpBuffer = IIf((MainForm.RSS("DoorNo") & "") = "", "", MainForm.RSS("DoorNo") & ", ") & IIf((MainForm.RSS("Add1") & "") = "", "", MainForm.RSS("Add1"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'add2
                If Trim(IIf((MainForm.RSS("add2") & "") = "", "", MainForm.RSS("add2"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("add2") & "") = "", "", MainForm.RSS("add2"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'add3
                If Trim(IIf((MainForm.RSS("add3") & "") = "", "", MainForm.RSS("add3"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("add3") & "") = "", "", MainForm.RSS("add3"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'area
                If Trim(IIf((MainForm.RSS("area") & "") = "", "", MainForm.RSS("area"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("area") & "") = "", "", MainForm.RSS("area"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'city
                If Trim(IIf((MainForm.RSS("city") & "") = "", "", MainForm.RSS("city"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("city") & "") = "", "", MainForm.RSS("city"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'cell
                If Trim(IIf((MainForm.RSS("cell") & "") = "", "", MainForm.RSS("cell") & "   ") & IIf((MainForm.RSS("phone") & "") = "", "", MainForm.RSS("phone"))) <> "" Then
                    ' The cell and phone numbers share one line, three spaces apart; either one
                    ' alone is printed without the gap.
                    tpBuffer = IIf((MainForm.RSS("cell") & "") = "", "", MainForm.RSS("cell") & "   ") & IIf((MainForm.RSS("phone") & "") = "", "", MainForm.RSS("phone"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
                'email
                If Trim(IIf((MainForm.RSS("email") & "") = "", "", MainForm.RSS("email"))) <> "" Then
                    tpBuffer = IIf((MainForm.RSS("email") & "") = "", "", MainForm.RSS("email"))
                    e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Left + 0, (p * 30) + top)
                    p = p + 1
                End If
            End If
            e.HasMorePages = False
        Else
            With LstSticker
                p = 0
                ' One PrintPage call prints at most the per-page count of sticker rows. With a
                ' count of 20 and 45 rows from Currow 0, the pages hold rows 0–19, 20–39 and
                ' 40–44.
                For MyRow = Currow To LstSticker.Items.Count - 1

                    If (p) >= Val(TxtNoLinesPrintPerPageH.Text) Then
                        For l As Integer = p To Val(TxtNoLinesPerPageH.Text)
                            Dim tpBuffer As String = ""
                            e.Graphics.DrawString(tpBuffer, MyFont, Brushes.Black, 0 + Val(TxtLeft.Text), (p * LineHeight) + Val(TxtTop.Text))
                        Next l
                        ' Saving MyRow in Currow makes the next PrintPage call resume at the row
                        ' that did not fit on this page.
                        Currow = MyRow
                        p = 0
                        e.HasMorePages = True
                        ' Each PrintPage call creates its own font, so it is disposed before this
                        ' early return as well as at the end.
                        MyFont.Dispose()
                        Exit Sub
                    Else
                        Dim tpBuffer As String
                        ' LSet pads or cuts each column to the letter width, and the monospaced
                        ' font keeps the columns lined up. With a width of 10 and a gap of 3,
                        ' "ANIL KUMAR SHARMA" becomes "ANIL KUMAR", then 3 spaces, then the second
                        ' column.
                        tpBuffer = LSet(Trim(LstSticker.Items(MyRow).SubItems(1).Text), Val(TxtNoLettersPerLblV.Text))
                        tpBuffer = tpBuffer & Space(Val(TxtNoSpacePerLblV.Text))
                        tpBuffer = tpBuffer & LSet(Trim(LstSticker.Items(MyRow).SubItems(2).Text), Val(TxtNoLettersPerLblV.Text))
                        e.Graphics.DrawString(tpBuffer, MyFont, Brushes.Black, 0 + Val(TxtLeft.Text), (p * LineHeight) + Val(TxtTop.Text))
                        p = p + 1
                    End If
                Next MyRow
                ' All remaining rows fit on this page, so the job ends here.
                e.HasMorePages = False
            End With
        End If
        MyFont.Dispose()

    End Sub

    ''' <summary>
    ''' Cancelling the dialog prints nothing; otherwise one copy goes to the chosen printer, and
    ''' SKPrint_PrintPage draws the pages.
    ''' </summary>
    Private Sub PassBookPrint()
        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1
        SKPrint.Print()
    End Sub


    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so no further ticks fire while it is open;
        ' End then stops the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim RowCounter, p As Integer


        RowCounter = 0
        Dim MyRow As Integer

        ' Only the LstAll row at Currow is printed, and a blank column 7 leaves the page empty.
        MyRow = Currow

        If Trim(LstAll.Items(MyRow).SubItems(7).Text) <> "" Then

            Dim tpBuffer As String = ""
            tpBuffer = "DATE   : "
            ' p starts at 0, so the date label goes on the first line and its value is drawn 100
            ' units to its right.
            e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Blue, Y1 + 0, (p * 30) + X1)

            ' The last four characters of column 7 are replaced by the four-digit year of
            ' DtpToDate, keeping the leading day and month part.
            tpBuffer = Mid(Trim(LstAll.Items(MyRow).SubItems(7).Text), 1, Len(Trim(LstAll.Items(MyRow).SubItems(7).Text)) - 4) & Format$(DtpToDate.Value, "yyyy")
            e.Graphics.DrawString(Trim(tpBuffer), TxtFont1.Font, Brushes.Red, Y1 + 100, (p * 30) + X1)

            p = p + 1

            ' The name is upper-cased and printed on the next 30-unit line only when it is not
            ' blank.
            tpBuffer = UCase(Trim(LstAll.Items(MyRow).SubItems(1).Text))
            If Trim(tpBuffer) <> "" Then
                tpBuffer = "NAME : " & tpBuffer
                e.Graphics.DrawString(tpBuffer, TxtFont1.Font, Brushes.Blue, Y1 + 0, (p * 30) + X1)
                p = p + 1
            End If
        End If
        e.HasMorePages = False

    End Sub

    Private Sub TxtWedMsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWedMsg.KeyDown


    End Sub

    Private Sub TxtWedMsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWedMsg.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtTop.TextChanged

    End Sub
End Class
