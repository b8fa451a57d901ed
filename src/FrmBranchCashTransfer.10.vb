' FrmBranchCashTransfer: the handlers no piece holds, written for the build from their callers and the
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

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboReverse.Focus()
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then CboTranType.Focus()
    End Sub

    Private Sub ChkPettyCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPettyCash.KeyDown
        If e.KeyCode = Keys.Enter Then CboTranType.Focus()
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter And Val(TxtAmount.Text) <> 0 Then CmbParty.Focus()
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode Code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y'  Order By Name", TranCon, "")
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : Exit Sub
            TxtRemarks.Focus()
        End If
    End Sub

    ' Enter adds the account line (Nos, AcctCode, Name, Amount, Remarks) and goes back for the next amount.
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        With LstAdd.Items.Add(LstAdd.Items.Count + 1)
            .SubItems.Add(Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            .SubItems.Add(Trim(Mid(CmbParty.Text, 1, InStr(CmbParty.Text, "`") - 1)))
            .SubItems.Add(Format(Val(TxtAmount.Text), "0.00"))
            .SubItems.Add(Trim(TxtRemarks.Text))
        End With
        calc()
        TxtAmount.Text = ""
        TxtAmount.Focus()
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then RadioAll.Focus()
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTranType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub
    Private Sub CboTranType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.SelectedIndexChanged
    End Sub
    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged
    End Sub
    Private Sub DtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged
    End Sub
    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged
    End Sub
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
    End Sub
    Private Sub Label12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label12.Click
    End Sub
    Private Sub cmdMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMaster.Click
    End Sub
End Class
