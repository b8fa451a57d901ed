''' <summary>The sign-in at start: an operator's name and password, checked against Operator.</summary>
Public Class FrmLogin
    Inherits Form
    ''' <summary>
    ''' Collects an operator's name and password and returns DialogResult.OK only when SignIn
    ''' returns True for them. A failed check shows a message, clears the password and keeps the
    ''' dialog open for another try, while Cancel returns DialogResult.Cancel.
    ''' </summary>
    Friend WithEvents TxtUser As New TextBox, TxtPassword As New TextBox, CmdOk As New Button, CmdCancel As New Button

    Public Sub New()
        Text = CompName & " - Sign In" : FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 130) : MaximizeBox = False : MinimizeBox = False
        Controls.Add(New Label With {.Text = "User Name", .Left = 12, .Top = 15, .Width = 80})
        Controls.Add(New Label With {.Text = "Password", .Left = 12, .Top = 48, .Width = 80})
        TxtUser.SetBounds(100, 12, 185, 22) : TxtPassword.SetBounds(100, 45, 185, 22) : TxtPassword.PasswordChar = "*"c
        CmdOk.SetBounds(100, 88, 85, 28) : CmdOk.Text = "&OK" : CmdCancel.SetBounds(200, 88, 85, 28) : CmdCancel.Text = "&Cancel"
        ' AcceptButton lets Enter press OK and CancelButton lets Escape press Cancel, so both keys
        ' reach the same handlers as the buttons.
        Controls.AddRange({TxtUser, TxtPassword, CmdOk, CmdCancel}) : AcceptButton = CmdOk : CancelButton = CmdCancel
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOk.Click
        If SignIn(TxtUser.Text, TxtPassword.Text) Then
            DialogResult = DialogResult.OK
        Else
            MsgBox("Invalid User Name or Password", MsgBoxStyle.Exclamation, CompName)
            ' Only the password is cleared, so the typed user name stays for the retry.
            TxtPassword.Text = "" : TxtPassword.Focus()
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
