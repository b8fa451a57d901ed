' Runs an MDI child window that lists branches and a date range. The constructor attaches it to
' MainForm. Load sizes it, fills CboBranch and sets both date pickers from ServerDate. Each
' activation resizes it and minimizes the other open forms. Any close shows MainForm's Picture1
' again and calls ViewSet.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button

    Private Sub FrmDeleteTransactions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Height = 650 : Me.Width = 1250
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        ' Runs on every activation, not only the first, so returning to this window also minimizes
        ' forms opened in the meantime.
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim VFRM As Form
        For Each VFRM In Application.OpenForms
            ' Only forms whose trimmed Tag is "mainform", and this form itself (matched by Name),
            ' stay as they are.
            If Trim(VFRM.Tag) <> "mainform" And Trim(VFRM.Name) <> Me.Name Then
                VFRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Public Sub New()
        InitializeComponent()
        ' MdiParent is set before MainForm.Show, so creating this form also brings its parent up.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmDeleteTransactions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires for CmdExit and for any other way of closing, so the parent's view is
        ' restored in both cases.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDeleteTransactions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        emp()
        StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
        ' The formatted string holds no time part, so converting it back to a Date leaves the
        ' picker at midnight of ServerDate.
        Me.DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        Me.DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub emp()
        ' If DEFAULTBRANCHCODE reads as 0, active branches are listed by name. Otherwise a union
        ' tags that branch with Rno 1 and the rest with Rno 2. With code 3, branch 3 is listed
        ' first.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, _
                                                       "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", _
                                                       "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), _
                                                       MainCon, "")
    End Sub
End Class
