Imports ADODB.Connection
Imports ADODB.Recordset
Imports ADODB
Imports VB = Microsoft.VisualBasic

Public Class FrmDivision


    ''' <summary>
    ''' Public, so other code can call it directly, not only clicks.
    ''' </summary>
    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

    End Sub

    Private Sub FrmDivision_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The item master's F3 and the menu show the form only while this flag is off.
        VFrmDivision = False : MainForm.ViewSet()
    End Sub
End Class
