''' <summary>The start: signing in against Operator.</summary>
Public Class StartTests
    <Fact>
    Public Sub SignInTakesTheRightPasswordOnly()
        Ui.Run(Sub()
                   Dim F As New FrmLogin
                   F.Show()
                   ' A wrong password leaves DialogResult short of OK, so the form stays open.
                   F.TxtUser.Text = "ADMIN" : F.TxtPassword.Text = "wrong" : F.CmdOk.PerformClick()
                   Assert.Contains("Invalid User Name or Password", Messages)
                   Assert.NotEqual(DialogResult.OK, F.DialogResult)
                   ' Stored as keys: letters whatever their case + 138, top-row digits + 186 (K9: 75+138, 57+186).
                   Exec("MAIN", "delete from Operator where Oper_Code=91", "insert into Operator (Oper_Code,OperName,OperPass,Active) values (91,'KEEPER',NCHAR(213)+NCHAR(243),'Y')")
                   F.TxtUser.Text = "KEEPER" : F.TxtPassword.Text = "k9" : F.CmdOk.PerformClick()
                   ' UserCode takes the signed-in operator's code as text.
                   Assert.Equal("91", UserCode)
                   ' The row is removed and ADMIN signs in again, since the other tests expect
                   ' user 1 in their posted rows.
                   Exec("MAIN", "delete from Operator where Oper_Code=91")
                   F.TxtUser.Text = "ADMIN" : F.TxtPassword.Text = "admin" : F.CmdOk.PerformClick()
                   Assert.Equal(DialogResult.OK, F.DialogResult)
                   Assert.Equal("1", UserCode) : Assert.Equal("ADMIN", Forms.MainForm.LBLUSERNAME.Text)
                   F.Close()
               End Sub)
    End Sub
End Class
