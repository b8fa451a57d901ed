' Sets up and runs the discount master form. On load it fills the discount-type combo and the
' branch, stock-group, designer and size lists from database queries, and on each activation it
' resizes itself and minimizes other open forms. Adding a record hides MsfReport, sets EntMode to
' 1, calls cls and FillDatas(True), then reloads the branch list and fills the tag-type checklist
' before focusing the stock-group list. LstAdd reuses this path by calling CmdAdd_Click. Closing
' the form calls MainForm.ViewSet.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form
    Public WithEvents CmdReport As System.Windows.Forms.Button

    Dim r As Integer = 0 ' EntMode and cuscode: one copy, in FrmDiscountMaster.vb
    Dim cmd1 As New SqlClient.SqlCommandBuilder
    Dim ada1 As New SqlClient.SqlDataAdapter
    Dim rsd As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmDiscountMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Size and KeyPreview are applied again on every activation, not only at load.
        Width = 1250 : Height = 650
        KeyPreview = True : VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each FRM As Form In Application.OpenForms
            ' Only a form whose trimmed Tag is "mainform", or this form itself matched by Name,
            ' keeps its window state.
            If Trim(FRM.Tag) <> "mainform" And Trim(FRM.Name) <> Name Then FRM.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Private Sub FrmDiscountMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    Private Sub FrmDiscountMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = 1250 : Height = 650
        KeyPreview = True : SkTimer.Enabled = True
        Dim tip As New ToolTip
        With CboDisc
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            ' The first item, "%", is the default selection.
            .Text = .Items(0)
        End With
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        ' If the trimmed, upper-cased compcode equals one of these nine codes, the list is read
        ' from StockGroup; any other value reads PCounter.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Then
            LstStockGroup = conset.FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        Else
            LstStockGroup = conset.FillListView(LstStockGroup, 550, "select PCounter Name,PCounterCode Code from PCounter where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
        ' Rows with a NULL de still pass the de check, but rows with a NULL Category never match
        ' any of the three patterns.
        LstDesigner = conset.FillListView(LstDesigner, 550, "select CusName Name,cuscode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "NO")
        LstSize = conset.FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "")
    End Sub
    Private Sub LstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.Click
        ' CmdAdd is passed as the sender, so the add runs exactly as if that button had been
        ' clicked.
        CmdAdd_Click(CmdAdd, e)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        MsfReport.Visible = False : EntMode = 1 : cls()
        FillDatas(True)
        ' The branch list is queried again here, so it reflects the Branch table at the time of
        ' the add, not at form load.
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        LstTagType = conset.FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        LstStockGroup.Focus()
    End Sub
End Class
