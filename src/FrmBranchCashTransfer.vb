' Prepares a cash transfer entry form when it opens and keeps the window at a fixed size and
' position. Load reads the global company code to decide whether the petty cash box is shown and
' whether the reverse combo is enabled. It then fills the lookup lists from two connections: cash
' counters, cash-group account heads, nodes other than the current one, and projects. Activated
' repeats the size and position settings, so Load's values are reapplied whenever the form regains
' focus. The timer starts only after every list has been filled.
Partial Public Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents declarations let these controls' event handlers bind through Handles clauses,
    ''' and they are also what the form's code reads and sets.
    ''' </summary>
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents CmdSales As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CboReverse As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCrDr As System.Windows.Forms.TextBox
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtBOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBCrDr As System.Windows.Forms.TextBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOtherRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CboTranTypeV As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioAudit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOAudit As System.Windows.Forms.RadioButton

    Private Sub FrmBranchCashTransfer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, not once, so any resize or move by the user is undone
        ' when the form is brought back to the front.
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        ' KeyPreview sends key presses to the form before the focused control, so form-level key
        ' handling works whichever field has focus.
        Me.KeyPreview = True
    End Sub
    Private Sub FrmBranchCashTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Formatting Now as day/month-name/year and parsing it back drops the time, so a load at
        ' 14:30 sets the picker to midnight of the same day.
        DtpDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))

        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GGGGG" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "FFFFF" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRAG" Or UCase(Trim(compcode)) = "SRR98" Or UCase(Trim(compcode)) = "SRR90" Or UCase(Trim(compcode)) = "SRR91" Or UCase(Trim(compcode)) = "SRR92" Or UCase(Trim(compcode)) = "SRRAC" Or UCase(Trim(compcode)) = "SRRAD" Or UCase(Trim(compcode)) = "SRRAE" Or UCase(Trim(compcode)) = "SRRAV" Or UCase(Trim(compcode)) = "SRRA9" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
            ChkPettyCash.Visible = True
        Else
            ' Clearing the box before hiding it ensures a hidden petty cash option can never stay
            ' ticked.
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If

        If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR10" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR15" Then
            ' There is no Else branch, so for every other company code the combo keeps whatever
            ' Enabled state it already had.
            CboReverse.Enabled = True
        End If

        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        ' Only account heads whose subgroup begins with CASH are listed, joined to the customer
        ' table in the main database for their names, and rows flagged Y in either DE column are
        ' left out.
        CboBank = FillComboBox1(CboBank, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(A.AcSubGroup,'') like 'CASH%' Order By B.CusName", TranCon, "", 1)
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        With CboTranType
            .Items.Clear()
            .Items.Add("PAYMENT")
            .Items.Add("RECEIPT")
            ' PAYMENT, the first item, is the default for entry, while the view filter below
            ' defaults to ALL.
            .Text = .Items.Item(0)
        End With
        With CboTranTypeV
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("PAYMENT")
            .Items.Add("RECEIPT")
            .Text = .Items.Item(0)
        End With
        ' Single quotes in the node ID are doubled so the ID stays one literal inside the SQL
        ' text, and the form's own node is excluded from the list.
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter where node_id <>'" & Replace(Trim(Node_Id), "'", "''") & "' order by Node_Id", MainCon, Trim(Node_Id))
        ' This guard is needed because Items.Item(0) on an empty list would throw when no other
        ' node exists.
        If CboNode.Items.Count >= 1 Then
            CboNode.Text = CboNode.Items.Item(0)
        End If


        If UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            ' For this set of company codes, the project list is limited to project code 13 alone.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        End If
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            ' An empty project list only raises a message and does not stop Load, so the form
            ' still opens without a project selected.
            MsgBox("Project Name Empty")
        End If

        CmdAdd.Focus()
        SkTimer.Enabled = True
    End Sub
End Class
