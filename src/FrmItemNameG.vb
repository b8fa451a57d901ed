' Runs an MDI child window for maintaining item master records, with its lists and grid taken from
' the head-office connection held by conset. Load sizes the window, sets company-specific captions
' and buttons, and stops early if the head-office check fails. Otherwise it fills every dropdown
' with fixed choices or with active rows from the database. CmdAdd_Click reloads the category,
' department and product lists and clears the entry fields for a new record. Closing the window
' hands control back to MainForm.
Partial Public Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtReOrdDays As System.Windows.Forms.TextBox
    Friend WithEvents TxtFIFOGP As System.Windows.Forms.TextBox
    Friend WithEvents TxtProcode As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents BillGenerateBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtDefaultWeight As System.Windows.Forms.TextBox
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TxtAscending As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents ButEanCode As System.Windows.Forms.Button
    ''' <summary>
    ''' A ComponentOne FlexGrid, kept as a Friend field so other code in the project can reach it.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Declared as a ListView even though its name has the combo-box prefix used elsewhere.
    ''' </summary>
    Friend WithEvents CboProjectHSN As System.Windows.Forms.ListView

    ''' <summary>
    ''' Activated fires each time the window regains focus, not only once. The size, position and
    ''' hidden controls are reapplied on each activation, so setting these controls visible anywhere
    ''' else has no lasting effect.
    ''' </summary>
    Private Sub FrmItemNameG_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Me.BillGenerateBox.Visible = False
        Me.TxtFIFOGP.Visible = False
        Me.cbostone.Visible = False
        Me.CboMetal.Visible = False
        Me.Label3.Visible = False
        Me.Label21.Visible = False
        Me.Label17.Visible = False
        Me.Label14.Visible = False
    End Sub

    ''' <summary>
    ''' Undoes the main-form state that applies while this window is open, so it can be opened again
    ''' later.
    ''' </summary>
    Private Sub FrmItemNameG_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmItemMaster = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmItemNameG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' The branch name is read once at load, so the caption does not follow later branch
        ' changes made elsewhere.
        LblTrans.Text = "ITEM MASTER [" & conset.DefaultBranchName & "]"
        Dim Qsr As String
        ' A compcode value of exactly "SRR71", after trimming and upper-casing, shows the EAN
        ' button; every other company code hides it.
        If UCase(Trim(conset.compcode)) = "SRR71" Then ButEanCode.Visible = True Else ButEanCode.Visible = False
        ' Only compcode "SRR06" relabels the field as RATE; all others show QTY. Refresh repaints
        ' the label at once, before the slower database loads below.
        If UCase(Trim(conset.compcode)) = "SRR06" Then Label15.Text = "RATE" Else Label15.Text = "QTY"
        Label15.Refresh()
        HoConChk()
        ' If the head-office check fails, every list below stays empty, because they all read
        ' through HeadMainCon.
        If HoCon = False Then MsgBox("Head Office Not Set") : Exit Sub
        ' The four bill-type lists get the same six choices. The receipt and issue lists below add
        ' a seventh, REC/ISS TYPE.
        With CboSalesBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
        End With
        With CboPurchaseBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
        End With
        With CboSalesReturnBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
        End With
        With CboPurchaseReturnBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
        End With
        With CboReceiptBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
            .Items.Add("REC/ISS TYPE")
        End With
        With CboIssueBill
            .Items.Clear()
            .Items.Add("CATEGORY")
            .Items.Add("GENERAL")
            .Items.Add("METAL")
            .Items.Add("PRODUCT")
            .Items.Add("SUBPRODUCT")
            .Items.Add("TAX")
            .Items.Add("REC/ISS TYPE")
        End With
        With CboActive
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With
        With CboStone
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = "NO"
        End With
        With CboTaged
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = "NO"
        End With
        ' Active defaults to YES, while the stone and tagged flags above default to NO.
        CboActive.Text = "YES"
        With CmbProductCounter
            .Items.Clear()
            ' Each item is stored as "Name`Code", with a backtick separator. ALL is given code 0
            ' so it can stand for no counter filter.
            .Items.Add("ALL" & "`" & 0)
            MainForm.StrSql = New SqlClient.SqlCommand("select Counter ProName,counterCode ProCode from PCounter  where isnull(Active,'')<>'N' order by Counter", conset.HeadMainCon)
            ' A nonzero State, such as Open, closes the shared connection first, so Open below
            ' does not fail on an already-open connection.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read()
                ' Null or empty name or code columns become empty strings, so a missing value
                ' still gives a "Name`Code" item with an empty part.
                .Items.Add(If(MainForm.RSS("ProName") & "" = "", "", Trim(MainForm.RSS("ProName"))) & "`" & IIf(MainForm.RSS("ProCode") & "" = "", "", MainForm.RSS("ProCode")))
                R = R + 1
            End While
            ' Because ALL is always added first, the text is set to ALL only when the query
            ' returned at least one counter.
            If R > 0 Then .Text = .Items(0)
        End With
        CboDivision = conset.FillComboBox1(CboDivision, "select Distinct Division Name,Divisioncode Code from Division where isnull(Active,'')<>'N' order by Division", conset.HeadMainCon, "", 1)
        If CboDivision.Items.Count > 0 Then CboDivision.Text = CboDivision.Items(0)
        CboTagType = conset.FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", conset.HeadMainCon, "", 1)
        If CboTagType.Items.Count > 0 Then CboTagType.Text = CboTagType.Items(0)
        With CboBranch
            ' If DEFAULTBRANCHCODE is 0 or not numeric, branches are listed alphabetically.
            ' Otherwise a union tags the default branch with Rno 1 and the others with Rno 2, and
            ' ordering by rno puts the default first. For example, with a default of 3, branch 3
            ' becomes Items(0) and is selected next.
            CboBranch = conset.FillComboBox1(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.HeadMainCon, "", 1)
            If CboBranch.Items.Count > 0 Then
                .Text = .Items(0)
            Else
                MsgBox("Branch Name Empty")
            End If
        End With
        ' Single quotes in Node_Id are doubled so the value stays inside its SQL string literal.
        ' Only cash counters for this node are listed.
        Qsr = "select CashCounter Name,CashcounterCode Code, 0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'"
        ' The list is filled only when nothing is selected yet, so an existing cash-counter choice
        ' is kept.
        If CboCashCounter.Text = "" Then
            CboCashCounter = conset.FillComboBox1(CboCashCounter, Qsr, conset.HeadMainCon, "", 0)
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
        CboCategory = conset.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' order by CategoryName", conset.HeadMainCon, "", 0)
        CboDepartment = conset.FillComboBox1(CboDepartment, "select Distinct PDepartment Name,PDepartmentcode Code from PDepartment where isnull(Active,'')<>'N' order by PDepartment", conset.HeadMainCon, "", 1)
    End Sub
    ''' <summary>
    ''' Makes the form a child of MainForm before it is shown, and makes sure the parent window is
    ''' visible.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Prepares the form for a new entry. The lookup lists are queried again so that categories,
    ''' departments or products added since load also appear.
    ''' </summary>
    Public Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Entmode = 1
        TxtOpStk.Text = ""
        CboCategory = conset.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' order by CategoryName", conset.HeadMainCon, "", 0)
        CboDepartment = conset.FillComboBox1(CboDepartment, "select Distinct PDepartment Name,PDepartmentcode Code from PDepartment where isnull(Active,'')<>'N' order by PDepartment", conset.HeadMainCon, "", 1)
        If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items(0)
        ' The value follows the same "Name`Code" format used by the other lists.
        CboMetal.Text = "OTHERS`O"
        Dim Qsr As String
        Qsr = "select CashCounter Name,CashcounterCode Code, 0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'"
        If CboCashCounter.Text = "" Then
            CboCashCounter = conset.FillComboBox1(CboCashCounter, Qsr, conset.HeadMainCon, "", 0)
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If

        ' Unlike the other lists, products are loaded by name only, with no code column.
        CboProduct = conset.FillComboBoxNormal(CboProduct, "select ProName Name from Product where isnull(Active,'')<>'N' Order by name", conset.HeadMainCon, "")
        TxtShName.Text = ""
        ChkIncentive.Checked = False
        chkBulkRate.Checked = False
        ' A new item defaults to being allowed in purchase, sales and both return types, with the
        ' incentive and bulk-rate options off.
        ChkPurchase.Checked = True
        ChkSales.Checked = True
        ChkSalesReturn.Checked = True
        ChkPurchaseReturn.Checked = True
        TxtSubProName.Text = ""
        TxtTamilName.Text = ""
        TxtSalRateR.Text = ""
        TxtMRPR.Text = ""
        TxtPurRateR.Text = ""
        TxtWholeSaleRate1R.Text = ""
        TxtWholeSaleRate2R.Text = ""
        TxtWholeSaleRate3R.Text = ""
        TxtWholeSaleRate4R.Text = ""
        TxtWholeSaleRate5R.Text = ""
        TxtReOrdDays.Text = ""
        TxtEanCode.Text = ""
        ' Focus goes to the sub-product name, which makes it the first field the user types in for
        ' a new item.
        TxtSubProName.Focus()

    End Sub

    Private Sub TxtProcode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtProcode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtProcode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProcode.KeyDown
        ' Enter moves to the product list, and the F4 key sent to it opens its dropdown. This lets
        ' the user pick a product without using the mouse.
        If e.KeyCode = Keys.Enter Then CboProduct.Focus() : SendKeys.Send("{F4}")
    End Sub
End Class
