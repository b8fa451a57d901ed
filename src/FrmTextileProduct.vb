''' <summary>The product master that the item master opens with F3, in add mode, its department and
''' division preloaded.</summary>
Public Class FrmTextileProduct
    Inherits Form
    Public WithEvents CboDepartment As New ComboBox, CboDivision As New ComboBox, CmdAdd As New Button

    Public Sub New()
        Text = "PRODUCT MASTER" : ClientSize = New Size(360, 130) : MdiParent = MainForm
        CboDepartment.SetBounds(12, 12, 330, 22) : CboDivision.SetBounds(12, 45, 330, 22)
        CmdAdd.SetBounds(12, 85, 85, 28) : CmdAdd.Text = "&ADD"
        Controls.AddRange({CboDepartment, CboDivision, CmdAdd})
    End Sub

    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
    End Sub

    Private Sub FrmTextileProduct_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        VfrmSuperMarketProduct = False : MainForm.ViewSet()
    End Sub
End Class

''' <summary>The product-counter master that the item master opens with F3, in add mode.</summary>
Public Class FrmPCounter
    Inherits Form
    Public WithEvents CmdAdd As New Button

    Public Sub New()
        Text = "COUNTER MASTER" : ClientSize = New Size(360, 80) : MdiParent = MainForm
        CmdAdd.SetBounds(12, 40, 85, 28) : CmdAdd.Text = "&ADD" : Controls.Add(CmdAdd)
    End Sub

    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
    End Sub

    Private Sub FrmPCounter_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        VfrmPCounter = False : MainForm.ViewSet()
    End Sub
End Class
