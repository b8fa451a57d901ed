''' <summary>
''' The program's message box, driven by the Msg globals: MsgShow "1" shows a message, "2" asks Yes or
''' No, "3" and "4" take a typed answer in TxtInput. The answer goes to MsgReturn; closing the box
''' without a choice leaves MsgReturn as the caller set it.
''' </summary>
Public Class FrmMsgBox
    Inherits Form
    Friend WithEvents TxtInput As New TextBox, LblMessage As New Label, CmdYes As New Button, CmdNo As New Button

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterScreen : ClientSize = New Size(380, 140)
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        LblMessage.SetBounds(12, 12, 356, 40) : TxtInput.SetBounds(12, 58, 356, 22) : CmdYes.SetBounds(200, 100, 80, 28) : CmdNo.SetBounds(288, 100, 80, 28)
        Controls.AddRange({LblMessage, TxtInput, CmdYes, CmdNo}) : AcceptButton = CmdYes
    End Sub

    Private Sub FrmMsgBox_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Text = MsgTitle : LblMessage.Text = MsgMessage : TxtInput.Visible = MsgShow = "3" Or MsgShow = "4"
        CmdYes.Text = IIf(MsgShow = "2", "&Yes", "&OK") : CmdNo.Text = IIf(MsgShow = "2", "&No", "&Cancel") : CmdNo.Visible = MsgShow <> "1"
        If TxtInput.Visible Then TxtInput.SelectAll() : ActiveControl = TxtInput Else ActiveControl = IIf(MsgFocus = "1" And CmdNo.Visible, CmdNo, CmdYes)
    End Sub

    Private Sub CmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYes.Click
        If MsgShow = "2" Then MsgReturn = "Yes" Else If MsgShow <> "1" Then MsgReturn = TxtInput.Text
        Close()
    End Sub

    Private Sub CmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNo.Click
        MsgReturn = IIf(MsgShow = "2", "No", "") : Close()
    End Sub
End Class

''' <summary>The Yes/No box that the receipt forms ask before printing.</summary>
Public Class FrmMsgBox1
    Inherits FrmMsgBox
End Class

''' <summary>The box for a Tamil name (MsgShow "4"); the typed name comes back in MsgReturn.</summary>
Public Class FrmTamil
    Inherits FrmMsgBox

    Public Sub New()
        TxtInput.Font = New Font("Latha", 11)
    End Sub

    Public ReadOnly Property TxtTamilColourName As TextBox
        Get
            Return TxtInput
        End Get
    End Property
End Class

''' <summary>Shown while a long job runs; FrmEnableForm is the form it keeps disabled.</summary>
Public Class FrmPleaseWait
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow : StartPosition = FormStartPosition.CenterScreen : ClientSize = New Size(260, 60)
        Controls.Add(New Label With {.Text = "Please Wait ...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub

    Private Sub FrmPleaseWait_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If FrmEnableForm IsNot Nothing Then FrmEnableForm.Enabled = True
    End Sub
End Class
