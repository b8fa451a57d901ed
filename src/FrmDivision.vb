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
End Class
