' Handles keystrokes on the customer details form: Enter on the created-date picker enables the
' save button and moves focus to it, and typed child-name characters are converted to upper case.
Partial Public Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form

    Private Sub DtpCreatedDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpCreatedDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdSave.Enabled = True : CmdSave.Focus()
        End If
    End Sub

    Private Sub TxtChildName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChildName.KeyPress
        ' Replacing KeyChar before the text box handles it makes each typed letter appear in upper
        ' case.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff.SelectedIndexChanged

    End Sub
End Class
