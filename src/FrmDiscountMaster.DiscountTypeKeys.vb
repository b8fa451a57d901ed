' Handles focus and keyboard events for the discount option combo box. Entering and leaving it
' call BackColorSk with 1 and then 0. Pressing Enter shows a message when the trimmed text is
' blank, and otherwise moves focus on to TxtMaxPcs.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboDisc_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDisc.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboDisc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDisc.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDisc.Text) = "" Then
                MsgBox("Invalid Discount Option Select")
            Else
                TxtMaxPcs.Focus()
            End If
        End If
    End Sub

    Private Sub CboDisc_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDisc.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
