' Sets up the barcode print form at a fixed 600 by 200 size with KeyPreview on, prefills the
' search box and starts SkTimer on load, and on close restores the main form's picture and view.
Partial Public Class FrmBarcodePrint
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdRefresh As Button

    Private Sub FrmBarcodePrint_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Width = 600
        Height = 200
        Me.KeyPreview = True
    End Sub

    Private Sub FrmBarcodePrint_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmBarcodePrint = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmBarcodePrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = 600
        Height = 200
        Me.KeyPreview = True
        TxtSearch.Text = "Roasted & Salted Cashew"
        TxtSearch.Focus()
        SkTimer.Enabled = True
    End Sub

    Private Sub CmbSubProduct_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Enter
        BackColorSk(sender, 1)
        TxtSearch.Visible = True
        ' Only the trimmed text before the first backtick is copied, so "Cashew 250g ` X1" gives
        ' "Cashew 250g". If there is no backtick, the search box keeps its current text.
        If InStr(Trim(CmbSubProduct.Text), "`") > 0 Then TxtSearch.Text = Trim(Mid(Trim(CmbSubProduct.Text), 1, InStr(Trim(CmbSubProduct.Text), "`") - 1))
        TxtSearch.Focus()
    End Sub

End Class
