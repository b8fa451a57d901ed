' Holds the controls of a bank and cheque entry screen and handles a few of its window and
' keyboard events. Activation maximizes the form and turns on KeyPreview, which lets the
' form-level KeyDown see Ctrl+M before any child control does and route it to the exit button's
' click handler. Closing shows the main form's picture again, clears the open flag in conset and
' calls MainForm.ViewSet. The bank combo reloads its list from BankMaster on F1 and moves focus to
' the cheque number box on Enter.
Partial Public Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioJewel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPB As System.Windows.Forms.RadioButton
    Public WithEvents cmdSummary As System.Windows.Forms.Button
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioJewelView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPBView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllView As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSalary As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents TxtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.ComboBox

#Region "Events"

    Private Sub FrmHarvestEntry_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' KeyPreview is set again on every activation, so FrmHarvestEntry_KeyDown receives keys
        ' pressed while any child control has focus.
        WindowState = FormWindowState.Maximized : KeyPreview = True
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1) : LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The query skips banks whose Active flag is 'N' and rows whose BankAcCode is null or
            ' zero; a null Active counts as active because isnull turns it into an empty string.
            ' Rows are sorted by bank name, and the combo that FillComboBox1 returns is assigned
            ' back to CboBank.
            CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", conset.MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub FrmHarvestEntry_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' conset.VFrmHarvestEntry is cleared before MainForm.ViewSet runs, so the main form's view
        ' is rebuilt with this form already marked as closed.
        My.Forms.MainForm.Picture1.Visible = True : conset.VFrmHarvestEntry = False : My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub FrmHarvestEntry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.M
                ' e.Modifiers must equal Control exactly, so Ctrl+M closes the form but
                ' Ctrl+Shift+M does nothing; conset.SKClick is passed in as the event arguments.
                If e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, conset.SKClick)
        End Select
    End Sub

#End Region

End Class
