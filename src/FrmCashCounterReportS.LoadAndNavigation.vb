' Sets up and drives keyboard navigation for a cash counter report form that is always an MDI
' child of MainForm. On load it sizes the form, fills the cash counter and branch lists with rows
' not flagged inactive, defaults both dates to today and focuses the branch list. The Enter key
' then moves focus along branch, cash counter, user, from date, to date and the view button. The
' operator list is filled only when Enter is pressed on the cash counter list. The date range is
' checked before focus reaches the view button.
Partial Public Class FrmCashCounterReportS
    Inherits System.Windows.Forms.Form

    Dim R As Integer
    Friend WithEvents CmdSalesView As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Exit minimizes the form instead of closing it and shows MainForm's picture again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        MainForm.ViewSet()
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.MdiParent = MainForm
        MainForm.Show()


    End Sub

    ''' <summary>
    ''' Re-applies the fixed 1020 by 685 size at the top-left corner each time the form gains focus,
    ''' not only on first load.
    ''' </summary>
    Private Sub FrmCashCounterReportS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    Private Sub FrmCashCounterReportS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        StrToolTip.SetToolTip(CboCashCounter, "Cash Counter Name")
        StrToolTip.SetToolTip(C1FlexGrid1, "[Esc] Exit")
        StrToolTip.SetToolTip(C1FlexGrid2, "[R] SalesReturn   [C] CreditSales ")
        ' Case- and space-insensitive, so a company code of " fresh " still shows the sales view
        ' button.
        If UCase(Trim(compcode)) = "FRESH" Then
            CmdSalesView.Visible = True
            CmdSalesView.Enabled = True
        Else
            CmdSalesView.Visible = False
            CmdSalesView.Enabled = False
        End If

        ' isnull treats a null Active as active, so only counters marked 'N' are left out.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        CboCashCounter.Text = ""
        If Me.CboCashCounter.Items.Count > 1 Then
            ' Both branches pass E1, so the operator list loads here only if E1 carries the Enter
            ' key.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        ElseIf Me.CboCashCounter.Items.Count = 1 Then
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            MsgBox("Cash Counter Not Exsist")
        End If
        Me.DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        Me.DtpToDate.Value = Now.ToString("dd/MMM/yyyy")

        If Trim(CboBranch.Text) = "" Then
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
        End If
        CboBranch.Focus()
        SkTimer.Enabled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboCashCounter.Focus()
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboUser = FillComboBox1(CboUser, "select OperName Name,Oper_Code Code from Operator where isnull(Active,'')<>'N' ", MainCon, "", 1)
            CboUser.Focus()
        End If
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Equal dates pass, and an earlier To date keeps focus on the To picker.
            If Me.DtpToDate.Value < Me.DtpFrDate.Value Then
                MsgBox("Invalid Date")
                Exit Sub
            End If
            CmdView.Focus()
        End If
    End Sub


End Class
