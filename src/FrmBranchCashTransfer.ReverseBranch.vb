' Lets the user pick a reverse branch and then move on to bank selection, using keyboard and focus
' events. Entering a combo box calls BackColorSk with 1 and leaving calls it with 0, and LblHelp
' shows the keys that apply. Pressing Enter on CboReverse checks the branch, then either fills the
' bank and passes the same key event to CboBank_KeyDown, or focuses CboBank and opens its list. F1
' reloads the branch list.
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Private Sub LblHelp_Click(sender As System.Object, e As System.EventArgs) Handles LblHelp.Click

    End Sub

    Private Sub CmdAdd_Enter(sender As Object, e As System.EventArgs) Handles CmdAdd.Enter
        LblHelp.Text = "[ENTER] NEW ENTRY [CLICK] NEW ENTRY"
    End Sub


    Private Sub DataProduct_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    Private Sub Label14_Click(sender As System.Object, e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub ChkPettyCash_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkPettyCash.CheckedChanged

    End Sub


    Private Sub CboReverse_Enter(sender As Object, e As System.EventArgs) Handles CboReverse.Enter
        Call BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH  [F4] SHRINK/EXPAND"

    End Sub

    Private Sub CboReverse_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboReverse.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or whitespace-only branch shows a message and stops, so the bank step never
            ' runs.
            If Trim(CboReverse.Text) = "" Then MsgBox("Invalid To Branch") : Exit Sub
            ' With exactly one bank listed it is chosen automatically, and the same Enter event
            ' goes to CboBank_KeyDown so the user needs no second key press.
            If CboBank.Items.Count = 1 Then
                CboBank.Text = CboBank.Items(0)
                Call CboBank_KeyDown(CboBank, e)
            Else
                ' For these company codes a bank already typed is accepted straight away; for
                ' other codes the dropdown always opens.
                If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" _
                    Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" _
                    Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" _
                    Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" _
                    Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    If Trim(CboBank.Text) <> "" Then
                        Call CboBank_KeyDown(CboBank, e)
                    Else
                        CboBank.Focus()
                        ' Focus must come first, because SendKeys sends F4 to the focused control
                        ' and F4 opens its dropdown.
                        SendKeys.Send("{F4}")

                    End If
                Else
                    CboBank.Focus()
                    SendKeys.Send("{F4}")
                End If

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists active branches except the branch whose code equals the numeric value of the
            ' DEFAULTBRANCHCODE parameter.
            CboReverse = FillComboBox(CboReverse, "select Branch Name,CompCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboReverse_Leave(sender As Object, e As System.EventArgs) Handles CboReverse.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Enter(sender As Object, e As System.EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
