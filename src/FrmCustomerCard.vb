' Issues loyalty cards to customers and runs the whole entry flow on one form. Load and CmdAdd
' fill the project, branch, cash counter and party lists. Pressing Enter on a party shows its
' address and any card it already holds. For an existing card, the introducer chain is traced two
' levels up. Pressing Enter in the issue quantity calls Save, which works inside one
' SqlTransaction. Save assigns or creates the main card, inserts that many extra cards with the
' main card as their introducer, and writes the last counter value back to Code.
Imports System.Data.SqlClient

Public Class FrmCustomerCard

    Dim RecTotal As Double
    ''' <summary>
    ''' Row counter for the party lookups; it is reset before each read loop, and zero after the
    ''' loop triggers the "Party Name Invalid" message.
    ''' </summary>
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' StrColumn and StrInsert are rebuilt from scratch by Save for each statement, holding the
    ''' column list and the matching value list (or a SET clause for the update).
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' TRANS holds the transaction that Save opens on its own connection; the Error1 block commits
    ''' or rolls it back.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    ''' <summary>
    ''' Set to 1 by CmdAdd, and by Save when it is still 0.
    ''' </summary>
    Dim EntMode As Integer


    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    Dim ViewState As Boolean

    ''' <summary>
    ''' Reapplies the same fixed size and KeyPreview as Load whenever the form regains focus, so a
    ''' window restored after CmdExit minimized it comes back at 1250x650.
    ''' </summary>
    Private Sub FrmCustomerCard_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' On a real close, shows MainForm.Picture1 again, sets the module flag VFrmCustomerCard to
    ''' False and calls MainForm.ViewSet.
    ''' </summary>
    Private Sub FrmCustomerCard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmCustomerCard = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCustomerCard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Starts the periodic check in SkTimer_Tick, which can end the application.
        SkTimer.Enabled = True
        ' Only projects not marked inactive ('N') are listed, ordered by code; the first one is
        ' preselected.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If



        Dim T7 As New ToolTip
        T7.SetToolTip(CboCashCounter, ("Cash Counter Name"))


        ' Lists only the active branch linked to the active cash counter whose node_id matches
        ' this machine's Node_Id.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")

        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")


        ' When no branch is found, Load returns here, so the cash counter default below is never
        ' selected.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so its field values and control contents stay as they were
    ''' until the next Add.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Clears only the card number, the two introducer levels and the quantity; CmdAdd clears the
    ''' party and total fields itself.
    ''' </summary>
    Private Sub Cls()
        TxtCardNo.Text = ""
        Txt1stLevel.Text = ""
        Txt2ndLevel.Text = ""
        Txt1stName.Text = ""
        Txt2ndName.Text = ""
        TxtIssueQty.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the form for a new issue. The party list keeps only customers whose CustomerPoints
    ''' receipts ('R') minus other entries are not zero, and leaves out rows flagged 'A'. For
    ''' example, receipts of 500 and issues of 500 sum to 0, so that customer is left out.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Call Cls()
        EntMode = 1
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtRemarks.Text = ""
        TxtCusCode.Text = ""
        CmbParty.Text = ""
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.CustomerPoints where isnull(CustAgent,'')<>'A' group by CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)

        ' The date string is converted back into Value, so the picker holds today's date with no
        ' time of day.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")

        DataBal.DataSource = Nothing
        DataBal.Refresh()

        MsfReport.DataSource = Nothing
        MsfReport.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()


        Dim T7 As New ToolTip
        T7.SetToolTip(CboCashCounter, ("Cash Counter Name"))
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")


        Dim Str33 = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'"
        ' The cash counter list is refilled only when the box is blank, so a counter picked with
        ' F1 in CboCashCounter survives an Add.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, Str33, MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        CmbParty.Focus()
    End Sub
    ''' <summary>
    ''' Late-bound, so it works for any control with a backcolor: Pattern 1 paints the aqua focus
    ''' highlight, and any other value restores white. The Enter and Leave handlers call it in
    ''' pairs.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub



    ''' <summary>
    ''' Enter validates the party and loads its card; F1 reloads the party list. The code is the
    ''' number after the first backtick in the text, so "ABC`125" gives 125. With no backtick, InStr
    ''' returns 0 and Mid starts at 1, so typing "125" alone also works. Val of non-numeric text is
    ''' 0, which is rejected.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim rsDataSet As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            Else
                Cls()
                With LstName
                    .Items.Clear()
                    .Clear()
                    ' The CardNo column is the first card for this customer not flagged deleted
                    ' (de='Y'); it is null when none exists.
                    rsDataSet = SKDATA("select (select top 1 CardNo from CustCardMaster where CusCode=D.CusCode and isnull(de,'')<>'Y') CardNo,* from Customer D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)

                    R = 0
                    Do While rsDataSet.Read
                        ' Clearing inside the loop leaves the header showing only the current
                        ' row's name. Each non-blank address or phone field then becomes one list
                        ' line.
                        .Clear()
                        .Columns.Add(IIf(rsDataSet.Item("cusname") & "" = "", "", rsDataSet.Item("cusname")), 500, HorizontalAlignment.Left)
                        Dim Str88 = ""
                        Str88 = IIf(rsDataSet.Item("sof") & "" = "", "", rsDataSet.Item("sof"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("cof") & "" = "", "", rsDataSet.Item("cof"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("doorno") & "" = "", "", rsDataSet.Item("doorno"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("add1") & "" = "", "", rsDataSet.Item("add1"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("add2") & "" = "", "", rsDataSet.Item("add2"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))


                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("add3") & "" = "", "", rsDataSet.Item("add3"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("area") & "" = "", "", rsDataSet.Item("area"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        ' City and pincode share one line, joined by three spaces; when both are
                        ' blank, the trimmed result is "" and no line is added.
                        Str88 = IIf(rsDataSet.Item("city") & "" = "", "", rsDataSet.Item("city")) & "   " & IIf(rsDataSet.Item("pincode") & "" = "", "", rsDataSet.Item("pincode"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("phone") & "" = "", "", rsDataSet.Item("phone"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        Str88 = ""
                        Str88 = IIf(rsDataSet.Item("cell") & "" = "", "", rsDataSet.Item("cell"))
                        If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                        TxtCardNo.Text = Trim(rsDataSet.Item("CardNo") & "")

                        ' A customer who already has a card gets a locked card box; without a
                        ' card, the box stays editable so a number can be typed.
                        If Trim(TxtCardNo.Text) <> "" Then
                            TxtCardNo.Enabled = False
                        Else
                            TxtCardNo.Enabled = True
                        End If

                        R = R + 1

                    Loop
                    If R = 0 Then
                        MsgBox("Party Name Invalid")

                    End If
                    rsDataSet.Close()
                    ' An editable box means there is no card yet, so the user goes there to enter
                    ' one. Otherwise the introducer chain of the existing card is filled in and
                    ' the cursor moves to the quantity.
                    If TxtCardNo.Enabled = True Then
                        TxtCardNo.Focus()
                    Else
                        If Trim(TxtCardNo.Text) = "" Then
                            MsgBox("Invalid CardNo")
                            Exit Sub
                        End If

                        Txt1stLevel.Text = ""
                        Txt1stName.Text = ""
                        Txt2ndLevel.Text = ""
                        Txt2ndName.Text = ""

                        ' First level: the IntCardNo stored on this card, plus the name of the
                        ' customer who owns that introducer card.
                        rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'", MainCon)
                        If rsDataSet.Read() Then
                            Txt1stLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                            Txt1stName.Text = Trim(rsDataSet.Item("IntName") & "")
                        End If

                        ' Second level: the same lookup, run on the first-level card number, gives
                        ' the introducer's introducer.
                        rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(Txt1stLevel.Text), "'", "''") & "'", MainCon)
                        If rsDataSet.Read() Then
                            Txt2ndLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                            Txt2ndName.Text = Trim(rsDataSet.Item("IntName") & "")
                        End If
                        rsDataSet.Close()
                        TxtIssueQty.Focus()

                    End If

                End With
            End If
        ElseIf e.KeyCode = Keys.F1 Then '------------------Party
            ' F1 reloads the party list with the same nonzero-balance filter as CmdAdd.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.CustomerPoints where isnull(CustAgent,'')<>'A' group by CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
        End If

    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' Mouse or list selection only fills the address list; the card lookup runs only on Enter in
    ''' CmbParty_KeyDown. Text without a parsable code is ignored silently.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim rsDataSet As SqlDataReader
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        With LstName
            .Items.Clear()
            .Clear()
            rsDataSet = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)

            R = 0
            Do While rsDataSet.Read
                .Clear()
                .Columns.Add(IIf(rsDataSet.Item("cusname") & "" = "", "", rsDataSet.Item("cusname")), 500, HorizontalAlignment.Left)
                Dim Str88 = ""
                Str88 = IIf(rsDataSet.Item("sof") & "" = "", "", rsDataSet.Item("sof"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("cof") & "" = "", "", rsDataSet.Item("cof"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("doorno") & "" = "", "", rsDataSet.Item("doorno"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("add1") & "" = "", "", rsDataSet.Item("add1"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("add2") & "" = "", "", rsDataSet.Item("add2"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))


                Str88 = ""
                Str88 = IIf(rsDataSet.Item("add3") & "" = "", "", rsDataSet.Item("add3"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("area") & "" = "", "", rsDataSet.Item("area"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("city") & "" = "", "", rsDataSet.Item("city")) & "   " & IIf(rsDataSet.Item("pincode") & "" = "", "", rsDataSet.Item("pincode"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("phone") & "" = "", "", rsDataSet.Item("phone"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                Str88 = ""
                Str88 = IIf(rsDataSet.Item("cell") & "" = "", "", rsDataSet.Item("cell"))
                If Trim(Str88) <> "" Then .Items.Add(Trim(Str88))

                R = R + 1

            Loop
            If R = 0 Then
                MsgBox("Party Name Invalid")

            End If
            rsDataSet.Close()
        End With

    End Sub
    ''' <summary>
    ''' Once MainForm's from-date is later than its to-date, the timer is stopped so the message
    ''' shows only once. The End statement then terminates the whole process at once.
    ''' </summary>
    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the branch box. F1 widens the list to every active counter: this node's
    ''' counters come first (Sno 0), the others follow (Sno 1), and the first item is selected.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Str33 = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'"
            Str33 = Str33 & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Trim(Node_Id) & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, Str33, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            End If
        End If
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtCardNo_Enter(sender As Object, e As EventArgs) Handles TxtCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks a typed card number. A card already tied to a customer (nonzero Cuscode) is
    ''' refused with the owner and issue date, and the method stops. Otherwise the two introducer
    ''' levels are traced and the cursor moves to the quantity.
    ''' </summary>
    Private Sub TxtCardNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCardNo.KeyDown
        Dim rsDataSet As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            rsDataSet = SKDATA("Select * from CustCardMaster where isnull(Cuscode,0)<>0 and CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'", MainCon)
            If rsDataSet.Read Then
                MsgBox("This CardNo Already Issued To " & Trim(rsDataSet.Item("CusName") & "") & " On " & Format(rsDataSet.Item("RDate"), "dd/MMM/yyyy"))
                Exit Sub
            End If
            Txt1stLevel.Text = ""
            Txt1stName.Text = ""
            Txt2ndLevel.Text = ""
            Txt2ndName.Text = ""

            rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'", MainCon)
            If rsDataSet.Read() Then
                Txt1stLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                Txt1stName.Text = Trim(rsDataSet.Item("IntName") & "")
            End If

            rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(Txt1stLevel.Text), "'", "''") & "'", MainCon)
            If rsDataSet.Read() Then
                Txt2ndLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                Txt2ndName.Text = Trim(rsDataSet.Item("IntName") & "")
            End If
            rsDataSet.Close()
            TxtIssueQty.Focus()

        End If
    End Sub

    Private Sub TxtCardNo_Leave(sender As Object, e As EventArgs) Handles TxtCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub CboBranch_Enter(sender As Object, e As EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the party. F1 reloads the list: with a DEFAULTBRANCHCODE of 0, all active
    ''' branches are listed by name. Otherwise that branch comes first (Rno 1), then the rest (Rno
    ''' 2). For example, a parameter of 3 puts branch 3 at the top.
    ''' </summary>
    Private Sub CboBranch_KeyDown(sender As Object, e As KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items.Item(0)
            Else
                MsgBox("Branch Name Empty")
                CboBranch.Focus()
            End If

        End If
    End Sub

    Private Sub CboBranch_Leave(sender As Object, e As EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Traces the introducers again, because the card box may have changed since the party or card
    ''' lookup, and then saves.
    ''' </summary>
    Private Sub TxtIssueQty_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtIssueQty.KeyDown
        Dim rsDataSet As SqlDataReader
        If e.KeyCode = Keys.Enter Then

            Txt1stLevel.Text = ""
            Txt1stName.Text = ""
            Txt2ndLevel.Text = ""
            Txt2ndName.Text = ""

            rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'", MainCon)
            If rsDataSet.Read() Then
                Txt1stLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                Txt1stName.Text = Trim(rsDataSet.Item("IntName") & "")
            End If

            rsDataSet = SKDATA("Select (Select top 1 CusName from Customer where CusCode=(Select top 1 CusCode from CustCardMaster where CardNo=D.IntCardNo)) IntName,* from CustCardMaster D where isnull(IntCardNo,'')<>'' and CardNo='" & Replace(Trim(Txt1stLevel.Text), "'", "''") & "'", MainCon)
            If rsDataSet.Read() Then
                Txt2ndLevel.Text = Trim(rsDataSet.Item("IntCardNo") & "")
                Txt2ndName.Text = Trim(rsDataSet.Item("IntName") & "")
            End If
            rsDataSet.Close()
            Call Save()
        End If

    End Sub
    ''' <summary>
    ''' Runs all writes on a fresh connection inside one transaction. Any runtime error jumps to
    ''' Error1, which rolls back. Normal completion also falls through to Error1, where an empty
    ''' Err.Description means success.
    ''' </summary>
    Private Sub Save()
        If EntMode = 0 Then
            EntMode = 1
        End If

        Dim rsDataSet As SqlDataReader
        ' Answering anything other than Yes leaves without touching the database.
        Dim M = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If M <> vbYes Then Exit Sub


        On Error GoTo Error1
        rsDataSet = SKDATA("Select * from code", MainCon)
        ' Readers are closed before BeginTransaction, because SqlCommand cannot run on a
        ' connection that still has an open reader.
        If rsDataSet.IsClosed = False Then rsDataSet.Close()
        Dim TCon As New SqlConnection(MainStr)
        TCon.Open()
        Dim cmd As New SqlCommand("Select * from sysobjects", TCon)
        rsDataSet = cmd.ExecuteReader
        Dim BillNo As String
        Dim InBill As Double = 0
        If rsDataSet.IsClosed = False Then rsDataSet.Close()

        TRANS = TCon.BeginTransaction()
        cmd.Transaction = TRANS
        ' This update changes no values, but inside the transaction it locks the Code rows until
        ' commit or rollback. Concurrent saves therefore wait on the card counter.
        cmd.CommandText = "Update Code set CustCardNo=CustCardNo"
        cmd.ExecuteNonQuery()

        ' A blank card box gets a generated number: "1", then a 3-digit branch, then a 9-digit
        ' counter. With DefaultBRANCH 2 and InBill 1, that gives "1002000000001". InBill starts at
        ' 0 on each save, so the search begins at counter 1 and steps past every number that
        ' already exists.
        If Trim(TxtCardNo.Text) = "" Then
Begin2:
            InBill = InBill + 1
            BillNo = "1" & Format(DefaultBRANCH, "000") & Format(InBill, "000000000")
            rsDataSet = SKDATA("Select * from CustCardMaster with (nolock) where CardNo='" & Trim(BillNo) & "'", MainCon)
            If rsDataSet.Read Then GoTo Begin2
            TxtCardNo.Text = BillNo
        End If


        rsDataSet = SKDATA("Select * from CustCardMaster with (nolock) where CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'", MainCon)
        ' An existing card that already has a customer is left unchanged, and only the extra cards
        ' are issued. A card with no customer yet gets that customer, the issue date as RDate and
        ' edit audit fields.
        If rsDataSet.Read Then
            If Val(rsDataSet.Item("Cuscode") & "") > 0 Then
                GoTo Moved
            End If

            StrColumn = "RDate="
            StrColumn = StrColumn & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Edidated="
            StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Edistaff="
            StrColumn = StrColumn & "" & Val(Trim(MainForm.lblusercode.Text)) & ","
            StrColumn = StrColumn & "Editime="
            ' Hour, minute and second are not zero-padded, so 09:05:07 is stored as "9:5:7".
            StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi="
            StrColumn = StrColumn & "'Y',"
            StrColumn = StrColumn & "Cuscode="
            StrColumn = StrColumn & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""

            cmd.CommandText = "Update CustCard Set " & StrColumn & " where CardNo='" & Replace(Trim(TxtCardNo.Text), "'", "''") & "'"
            cmd.ExecuteNonQuery()

        Else
            ' A card number not yet in CustCardMaster is inserted as a new card. Its introducer is
            ' the first-level card, IDate and RDate are both the transaction date, and edi and de
            ' are both 'N'.
            StrColumn = "CardNo,"
            StrInsert = "'" & Replace(UCase(Trim(TxtCardNo.Text)), "'", "''") & "',"

            StrColumn = StrColumn & "IntCardNo,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(Txt1stLevel.Text)), "'", "''") & "',"

            StrColumn = StrColumn & "IDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"


            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(DefaultBRANCH) & ","
            StrColumn = StrColumn & "Cuscode"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""

            cmd.CommandText = "insert into CustCard(" & StrColumn & ") values (" & StrInsert & ")"
            cmd.ExecuteNonQuery()

        End If
Moved:
        ' Issues Val(TxtIssueQty.Text) extra cards; a blank or zero quantity runs no iterations.
        ' Each card takes the next free generated number, continuing from InBill, and records the
        ' main card as its IntCardNo. These cards get no customer and no RDate. For example, a
        ' quantity of 3 adds three rows pointing to the main card.
        For i As Integer = 1 To Val(TxtIssueQty.Text)
' The GoTo back to this label retries only the number search, so a taken number does not use up
' one of the loop's iterations.
Begin3:
            InBill = InBill + 1
            BillNo = "1" & Format(DefaultBRANCH, "000") & Format(InBill, "000000000")
            rsDataSet = SKDATA("Select * from CustCardMaster with (nolock) where CardNo='" & Trim(BillNo) & "'", MainCon)
            If rsDataSet.Read Then GoTo Begin3

            StrColumn = "CardNo,"
            StrInsert = "'" & UCase(Trim(BillNo)) & "',"

            StrColumn = StrColumn & "IntCardNo,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCardNo.Text)), "'", "''") & "',"

            StrColumn = StrColumn & "IDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(MainForm.lblusercode.Text)) & ","

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "Branch"
            StrInsert = StrInsert & "" & Val(DefaultBRANCH) & ""

            cmd.CommandText = "insert into CustCard(" & StrColumn & ") values (" & StrInsert & ")"
            cmd.ExecuteNonQuery()

        Next

        ' Stores the last counter value reached in Code.CustCardNo.
        cmd.CommandText = "Update Code set CustCardNo=" & InBill
        cmd.ExecuteNonQuery()

Error1:
        ' A non-empty description means a statement failed. The rollback is guarded because a
        ' transaction that has already finished has no Connection.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
        Else
            ' On success, the transaction is committed and the form is reset through CmdAdd_Click
            ' for the next issue.
            TRANS.Commit()
            MsgBox("Saved ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
            Call CmdAdd_Click(CmdAdd, SKClick)
        End If
        If TCon IsNot Nothing Then TCon.Dispose()
        Exit Sub

    End Sub

    Private Sub TxtIssueQty_TextChanged(sender As Object, e As EventArgs) Handles TxtIssueQty.TextChanged

    End Sub

    Private Sub TxtCardNo_TextChanged(sender As Object, e As EventArgs) Handles TxtCardNo.TextChanged

    End Sub
End Class
