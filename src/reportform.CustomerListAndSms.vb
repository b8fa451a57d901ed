' reportform: the handlers its controls are joined to that no piece held: the date keys, the customer
' list for a picked value (rep 0-12, 18), P/S on the list (greeting print, sticker panel) and the SMS.
Imports System.Data.SqlClient
Partial Class reportform

    ' Joined, with nothing in the form's code for them to do.
    Private Sub NoAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter, DtpToDate.Enter, DtpToDate.ValueChanged
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    ' Enter lists the customers whose field (the one rep names, as fill lists it) holds the picked value; ALL lists all.
    Private Sub LstName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstName.KeyDown
        If e.KeyCode <> Keys.Enter Or LstName.FocusedItem Is Nothing Then Exit Sub
        Dim Col As String = Split("category,cusname,sof,cof,doorno,add1,add2,add3,area,city,phone,cell,category", ",")(IIf(MainForm.rep = 18, 1, MainForm.rep))
        Dim Cmd As New SqlCommand("select * from customer where isnull(de,'')<>'Y'" & IIf(LstName.FocusedItem.Index = 0, "", " and " & Col & "=@Value") & " order by cusname", MainCon)
        Cmd.Parameters.AddWithValue("@Value", LstName.FocusedItem.Text)
        Reopen(MainCon)
        ' The columns of the date lists, so e-mail (10), stickers (12) and SMS (9) read the same places.
        LstAll.Clear()
        Dim Widths() As Integer = {50, 250, 120, 120, 150, 120, 120, 0, 0, 85, 150, 100, 60, 85, 0}
        For Each H As String In {"CusCode", "Name", "Sof", "cof", "Address", "Address", "Address", "Date", "Person", "Mobile", "Email", "Category", "Cuscode", "Phone", "Bir/Wed"}
            LstAll.Columns.Add(H, Widths(LstAll.Columns.Count), HorizontalAlignment.Left)
        Next
        Using Rd As SqlDataReader = Cmd.ExecuteReader
            While Rd.Read
                Dim Itm As ListViewItem = LstAll.Items.Add(Rd("CusCode") & "")
                For Each F As String In {"CusName", "Sof", "Cof", "Add1", "Add2", "Add3", "", "", "Cell", "Email", "Category", "CusCode", "Phone", ""}
                    Itm.SubItems.Add(If(F = "", "", Rd(F) & ""))
                Next
            End While
        End Using
        LstAll.Focus()
    End Sub

    ' P prints the greeting card's address block for the row in focus; S opens the sticker settings.
    Private Sub LstAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAll.KeyDown
        If e.KeyCode = Keys.P And LstAll.FocusedItem IsNot Nothing Then
            Greetings = True : Currow = LstAll.FocusedItem.Index
            PassBookPrint()
        ElseIf e.KeyCode = Keys.S Then
            PanelStickerPrint.Visible = True : PanelStickerPrint.BringToFront() : TxtNoLinesPerLblH.Focus()
        End If
    End Sub

    ' The greeting by SMS to the mobile of each ticked row, through the GSM modem on the serial port TxtPortNo
    ' names, in text mode: AT+CMGF=1, then AT+CMGS="number", the text and Ctrl+Z, each given time to answer.
    Private Sub cmdSMS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSMS.Click
        Try
            Using Port As New IO.Ports.SerialPort(Trim(TxtPortNo.Text), 9600)
                Port.Open()
                Dim Send = Sub(S As String)
                               Port.Write(S) : Threading.Thread.Sleep(500)
                           End Sub
                Send("AT+CMGF=1" & vbCr)
                For I As Integer = 0 To LstAll.Items.Count - 1
                    If LstAll.Items(I).Checked And Trim(LstAll.Items(I).SubItems(9).Text) <> "" Then
                        Send("AT+CMGS=""" & Trim(LstAll.Items(I).SubItems(9).Text) & """" & vbCr)
                        Send(IIf(LstAll.Items(I).SubItems(14).Text = "W", TxtWedMsg.Text, TxtSMSmsg.Text) & Chr(26))
                    End If
                Next
            End Using
            MsgBox("Finished SMS Send")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
