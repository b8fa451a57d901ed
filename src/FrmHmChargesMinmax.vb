' Sets up a charges screen for customer wastage, making charges and hallmark charges. On load it
' sizes and places the form and gives the three charge-type combo boxes the same five unit
' choices, defaulting to "%". It then fills the branch, party, product, size and tag-type checked
' lists from database queries through FillCheckedListBox. The Add button switches to entry mode,
' rebuilds the LstAdd grid columns, reloads the party list if needed, checks its first item and
' runs the party key handler directly. Exit minimizes the form instead of closing it and returns
' control to MainForm.ViewSet.
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrWt As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents ListTagType As System.Windows.Forms.ListView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ChkStockUpDate As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtWasPerMin As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMPerMin As System.Windows.Forms.TextBox
    Friend WithEvents TxtMcPerMin As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works, and an object without one
    ''' fails only at run time. Pattern 1 gives Aqua, 2 gives Transparent and any other value gives
    ''' White. For example, LstSubProduct_Enter passes 1, so a focused list turns Aqua.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Setting MdiParent before MainForm.Show makes this form open as a child window inside
    ''' MainForm.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Public SubProductWiseWastage As Boolean = False
    Dim r As Integer = 0
    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    ''' <summary>
    ''' Size, position and KeyPreview are set again on every activation, so a form the user moved or
    ''' resized snaps back to 1020x685 at the top-left each time it regains focus.
    ''' </summary>
    Private Sub FrmHmchargesMinMax_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    Private Sub FrmHmchargesMinMax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub FrmHmchargesMinMax_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1020
        Me.Height = 685
        SkTimer.Enabled = True
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Each combo is cleared before the options are added, so a repeated Load does not
        ' duplicate entries; the Text assignment then shows "%" as the default choice.
        With CboWas
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboMC
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboHm
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        ' isnull(active,'') treats rows with a NULL active flag as active, so only rows marked 'N'
        ' are left out. The party query is further limited to the single customer name FIXWASTAGE.
        LstBranch = FillCheckedListBox(LstBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", MainCon, "ALL BRANCH")
        LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' order by ProName", MainCon, "ALL PRODUCT")
        LstSize = FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "ALL SIZE")
        LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL TAGTYPE")
        LblTrans.Text = "CUSTOMER Wastage / Making Charges / HallMarkCharges"
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Entmode = 1    'Entry Mode
        With LstAdd
            ' Clear removes both items and columns, which is why every column is added again here;
            ' without it each click would append another full set.
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' Zero-width columns such as PCo, SCod and Purity are hidden from view but still take
            ' their index positions, so the visible columns after them keep fixed indexes.
            .Columns.Add("PCo", 0, HorizontalAlignment.Right)
            .Columns.Add("SCod", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 0, HorizontalAlignment.Right)
            .Columns.Add("PWeight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 100, HorizontalAlignment.Right)
            .Columns.Add("Making", 65, HorizontalAlignment.Right)
            .Columns.Add("Others", 65, HorizontalAlignment.Right)
        End With
        ' The party list is reloaded only when it holds fewer than two items, for example when
        ' nothing beyond a single entry was loaded.
        If LstParty.Items.Count < 2 Then LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        ' Item 0 is checked only when the list has more than one item, so a one-item list is left
        ' unchecked.
        If LstParty.Items.Count > 1 Then LstParty.SetItemCheckState(0, CheckState.Checked)
        ' The KeyDown handler is called directly with E1, so its logic runs as though a key had
        ' been pressed in the party list.
        LstParty_KeyDown(LstParty, E1)
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Minimizing instead of closing keeps this form instance and its loaded lists alive for
        ' the next time it is shown.
        Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
