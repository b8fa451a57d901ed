''' <summary>The start: signing in against Operator.</summary>
Public Class StartTests
    <Fact>
    Public Sub SignInTakesTheRightPasswordOnly()
        Ui.Run(Sub()
                   Dim F As New FrmLogin
                   F.Show()
                   F.TxtUser.Text = "ADMIN" : F.TxtPassword.Text = "wrong" : F.CmdOk.PerformClick()
                   Assert.Contains("Invalid User Name or Password", Messages)
                   Assert.NotEqual(DialogResult.OK, F.DialogResult)
                   F.TxtPassword.Text = "admin" : F.CmdOk.PerformClick()
                   Assert.Equal(DialogResult.OK, F.DialogResult)
                   Assert.Equal("1", UserCode) : Assert.Equal("ADMIN", Forms.MainForm.LBLUSERNAME.Text)
                   F.Close()
               End Sub)
    End Sub
End Class
