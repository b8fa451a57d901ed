' Handles entry and Enter-key behaviour for the transaction-type and party combos: entering either
' one highlights it through BackColorSk and shows a key hint in LblHelp, while Enter on the type
' combo moves on to the date.
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CboTranType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE TYPE (RECEIPT/PAYMENT)"
    End Sub

    Private Sub CboTranType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' compcode is trimmed and upper-cased first, so padding or case never affects the
            ' match. For listed codes, the same Enter event is passed to DtpDate_KeyDown as though
            ' pressed there.
            If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                Call DtpDate_KeyDown(DtpDate, e)
            Else
                ' For any other code, focus simply lands on the date picker.
                DtpDate.Focus()
            End If
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

End Class
