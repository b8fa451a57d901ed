' FrmBranchCashTransfer: the entry handlers, in the
' form's entry order (project, counter, branch, to branch, cash a/c, type, date, amount, account, remarks).
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the branch to the to-branch box (CboReverse), whose backtick code SAV later
    ''' matches against Branch.compcode.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboReverse.Focus()
    End Sub

    ''' <summary>
    ''' The cash account box and the petty-cash check both hand Enter on to the transaction type, so
    ''' either can be the last stop before it.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then CboTranType.Focus()
    End Sub

    Private Sub ChkPettyCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPettyCash.KeyDown
        If e.KeyCode = Keys.Enter Then CboTranType.Focus()
    End Sub

    ''' <summary>
    ''' Val turns blank or non-numeric text into 0, so Enter on an empty amount leaves focus here
    ''' instead of moving to the party.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter And Val(TxtAmount.Text) <> 0 Then CmbParty.Focus()
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list from AcHeadMaster, taking each name from the customer
            ' table in the MAINDB database and skipping heads whose de flag is 'Y' (a null flag
            ' counts as not 'Y').
            CmbParty = FillComboBox(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode Code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y'  Order By Name", TranCon, "")
        ElseIf e.KeyCode = Keys.Enter Then
            ' Party text has the form "Name`Code" and only the number after the backtick is
            ' checked: "Cash A`1042" gives 1042 and passes, while a plain name with no backtick
            ' makes Mid start at 1, Val reads 0, and the entry is refused.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            TxtRemarks.Focus()
        End If
    End Sub

    ' Enter adds the account line (Nos, AcctCode, Name, Amount, Remarks) and goes back for the next amount.
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        ' Keys other than Enter fall through untouched, so typing in the remarks box is
        ' unaffected.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        ' The row number is the count before adding plus one (1, 2, 3...), and the subitem order
        ' matters: SAV reads SubItems(1) as the account code, (3) as the amount and (4) as the
        ' remarks, and calc sums (3).
        With LstAdd.Items.Add(LstAdd.Items.Count + 1)
            .SubItems.Add(Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            ' The name is the text before the backtick, so "Cash A`1042" shows "Cash A" while 1042
            ' goes into the hidden AcctCode column above it.
            .SubItems.Add(Trim(Mid(CmbParty.Text, 1, InStr(CmbParty.Text, "`") - 1)))
            .SubItems.Add(Format(Val(TxtAmount.Text), "0.00"))
            .SubItems.Add(Trim(TxtRemarks.Text))
        End With
        ' calc re-sums every row into TxtTotal; the amount is then cleared so the next line starts
        ' from the amount box.
        calc()
        TxtAmount.Text = ""
        TxtAmount.Focus()
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        ' Enter on the node runs the view as if CmdView had been clicked, passing the shared
        ' SKClick event args.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then RadioAll.Focus()
    End Sub

    ''' <summary>
    ''' Swallowing every key press keeps the total read-only, so calc is the only thing that sets
    ''' it.
    ''' </summary>
    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Entering one of these fields calls BackColorSk with 1 and leaving calls it with 0;
    ''' cboProject and TxtTotal have their own Enter handlers, which also pass 1.
    ''' </summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboNode.Enter, TxtAmount.Enter, TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboCashCounter.Leave, CboNode.Leave, CboTranType.Leave, CmbParty.Leave, TxtAmount.Leave, TxtRemarks.Leave, TxtTotal.Leave, cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ' Joined, with nothing in the form's code for them to do.
    Private Sub NoAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged, CboCashCounter.SelectedIndexChanged, CboTranType.SelectedIndexChanged, cboProject.SelectedIndexChanged, DtpDate.ValueChanged, DtpFrDate.ValueChanged, DtpToDate.ValueChanged, TxtAmount.TextChanged, TxtRemarks.TextChanged, Label4.Click, Label12.Click, cmdMaster.Click
    End Sub
End Class
