''' <summary>
''' Design master form whose Add button handler currently does nothing.
''' </summary>
Public Class FrmDesignMaster

    Public Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

    End Sub
End Class
