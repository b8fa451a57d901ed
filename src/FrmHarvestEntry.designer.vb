<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHarvestEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Public WithEvents TxtPhoneE As System.Windows.Forms.TextBox
    Public WithEvents TxtAdd3E As System.Windows.Forms.TextBox
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSearchBillNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtProName As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents FrameColl As System.Windows.Forms.Panel
    Friend WithEvents FrameCustomerE As System.Windows.Forms.GroupBox
    Public WithEvents TxtAdd2E As System.Windows.Forms.TextBox
    Public WithEvents CboCityE As System.Windows.Forms.ComboBox
    Public WithEvents CboAreaE As System.Windows.Forms.ComboBox
    Public WithEvents TxtAdd1E As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCoE As System.Windows.Forms.TextBox
    Public WithEvents TxtNameE As System.Windows.Forms.TextBox
    Public WithEvents TxtPinCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtCellE As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataView As System.Windows.Forms.DataGridView
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtCr As System.Windows.Forms.TextBox
    Friend WithEvents TxtBal As System.Windows.Forms.TextBox
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboPayRec As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCash As System.Windows.Forms.ComboBox
    Friend WithEvents CmbTally As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Public WithEvents CmdSave As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' A plain layout of the controls the code uses: the buttons, the entry fields, the member's open
    ' bills (Msf) and, over them when the list is shown, FrameView with its filters, DataView and MsfReport.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        CmdAdd = New Button : CmdSave = New Button : CmdEdit = New Button : CmdDelete = New Button : CmdView = New Button : CmdExit = New Button : cmdSummary = New Button
        DtpTranDate = New DateTimePicker : DtpChqdate = New DateTimePicker : DtpDueDate = New DateTimePicker : DtpView = New DateTimePicker : DtpViewTo = New DateTimePicker
        CboCategory = New ComboBox : CboBranch = New ComboBox : CboPBranch = New ComboBox : cboProject = New ComboBox : CmbParty = New ComboBox : TxtSearch = New ComboBox
        CboTranNo = New ComboBox : CboColl = New ComboBox : CboBank = New ComboBox : CboCashCounter = New ComboBox : TxtRemarks = New ComboBox : cboPayRec = New ComboBox
        CmbCash = New ComboBox : CmbTally = New ComboBox : CmbParty1 = New ComboBox : CboBranchV = New ComboBox : CboNode = New ComboBox : cbouser = New ComboBox : CboFind = New ComboBox
        TxtAmount = New TextBox : TxtChqNo = New TextBox : TxtDiscount = New TextBox : TxtTotal = New TextBox : TxtTotCr = New TextBox : TxtTotDr = New TextBox : TxtTotBal = New TextBox
        TxtCr = New TextBox : TxtDr = New TextBox : TxtBal = New TextBox : TxtSearchBillNo = New TextBox : TxtSearchBillNoTo = New TextBox : TxtProName = New TextBox : TxtFrAmt = New TextBox : TxtToAmt = New TextBox
        RadioPB = New RadioButton : RadioJewel = New RadioButton : RadioPBView = New RadioButton : RadioJewelView = New RadioButton : RadioAllView = New RadioButton
        ChkOpening = New CheckBox : ChkSalary = New CheckBox : ChkSummary = New CheckBox : LstName = New ListView : LstAdd = New ListView : LblHelp = New Label
        Msf = New C1.Win.C1FlexGrid.C1FlexGrid : MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid : DataSearch = New DataGridView : DataView = New DataGridView : DataGrid = New DataGridView
        FrameView = New Panel : PanelFind = New Panel
        SuspendLayout()
        PanelFind.SetBounds(237, 78, 523, 220) : PanelFind.BorderStyle = BorderStyle.FixedSingle : PanelFind.Visible = False : Place(PanelFind, CboFind, "NEW BRANCH", 100, 90, 400)
        FrameView.SetBounds(15, 60, 981, 610) : FrameView.BorderStyle = BorderStyle.FixedSingle : FrameView.Visible = False
        Place(FrameView, DtpView, "FROM", 90, 8, 120) : Place(FrameView, DtpViewTo, "TO", 300, 8, 120) : Place(FrameView, TxtSearchBillNo, "BILL NO", 510, 8, 70)
        Place(FrameView, TxtSearchBillNoTo, "TO", 670, 8, 70) : Place(FrameView, TxtProName, "PRODUCT", 830, 8, 140) : Place(FrameView, CmbParty1, "NAME", 90, 38, 320)
        Place(FrameView, CboBranchV, "BRANCH", 510, 38, 220) : Place(FrameView, CboNode, "NODE", 830, 38, 60) : Place(FrameView, cbouser, "USER", 90, 68, 170)
        Place(FrameView, TxtFrAmt, "AMOUNT", 350, 68, 80) : Place(FrameView, TxtToAmt, "TO", 510, 68, 70) : Place(FrameView, ChkSummary, "", 600, 66, 90)
        Place(FrameView, RadioPBView, "", 690, 66, 50) : Place(FrameView, RadioJewelView, "", 740, 66, 70) : Place(FrameView, RadioAllView, "", 810, 66, 50) : Place(FrameView, cmdSummary, "", 880, 64, 73, 25)
        Place(FrameView, DataView, "", 5, 95, 968, 510) : Place(FrameView, MsfReport, "", 5, 95, 968, 510) : MsfReport.Visible = False : MsfReport.AllowEditing = False
        Dim X = 10
        For Each B As Button In {CmdAdd, CmdSave, CmdEdit, CmdDelete, CmdView, CmdExit}
            Place(Me, B, "", X, 8, 90, 28) : X += 95
        Next
        Place(Me, DtpTranDate, "DATE", 90, 50, 240) : Place(Me, CboCategory, "CATEGORY", 425, 50, 200) : Place(Me, CboBranch, "BRANCH", 720, 50, 260)
        Place(Me, CboPBranch, "P.BRANCH", 90, 80, 240) : Place(Me, cboProject, "PROJECT", 425, 80, 200) : Place(Me, RadioPB, "", 720, 80, 60) : Place(Me, RadioJewel, "", 785, 80, 80)
        Place(Me, DataSearch, "", 90, 136, 535, 200) : Place(Me, TxtSearch, "", 90, 110, 535) : Place(Me, CmbParty, "NAME", 90, 110, 535)
        Place(Me, ChkOpening, "", 720, 110, 100) : Place(Me, ChkSalary, "", 840, 110, 100)
        Place(Me, CboTranNo, "BILL NO", 90, 140, 240) : Place(Me, CboColl, "TYPE", 425, 140, 200) : Place(Me, TxtAmount, "AMOUNT", 720, 140, 260)
        Place(Me, CboBank, "BANK", 90, 170, 240) : Place(Me, TxtChqNo, "CHQ.NO", 425, 170, 200) : Place(Me, DtpChqdate, "CHQ.DATE", 720, 170, 260)
        Place(Me, DtpDueDate, "DUE DATE", 90, 200, 240) : Place(Me, TxtDiscount, "DISCOUNT", 425, 200, 200) : Place(Me, CboCashCounter, "COUNTER", 720, 200, 260)
        Place(Me, TxtRemarks, "REMARKS", 90, 230, 890) : Place(Me, Msf, "", 10, 265, 620, 250) : Place(Me, LstName, "", 640, 265, 340, 250)
        Place(Me, TxtTotCr, "RECEIPT", 90, 525, 110) : Place(Me, TxtTotDr, "PAYMENT", 290, 525, 110) : Place(Me, TxtTotBal, "BALANCE", 490, 525, 110) : Place(Me, TxtTotal, "TOTAL", 720, 525, 110)
        Place(Me, TxtCr, "", 90, 555, 110) : Place(Me, TxtDr, "", 290, 555, 110) : Place(Me, TxtBal, "", 490, 555, 110) : Place(Me, LstAdd, "", 640, 555, 340, 70) : Place(Me, LblHelp, "", 10, 640, 970, 25)
        For Each C As Control In {cboPayRec, CmbCash, CmbTally, DataGrid} : C.Visible = False : Place(Me, C, "", 0, 0, 10) : Next
        For Each C As ComboBox In {CboColl, cboProject, CboBranch, CboCashCounter} : C.DropDownStyle = ComboBoxStyle.DropDownList : Next
        TxtSearch.DropDownStyle = ComboBoxStyle.Simple : TxtSearch.Visible = False
        With DataSearch : .ReadOnly = True : .AllowUserToDeleteRows = False : .RowHeadersVisible = False : .ColumnHeadersVisible = False : .Visible = False : End With
        With DataView : .ReadOnly = True : .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .SelectionMode = DataGridViewSelectionMode.FullRowSelect : End With
        For Each L As ListView In {LstName, LstAdd} : L.View = View.Details : L.FullRowSelect = True : Next
        For Each D As DateTimePicker In {DtpTranDate, DtpChqdate, DtpDueDate, DtpView, DtpViewTo} : D.Format = DateTimePickerFormat.Custom : D.CustomFormat = "dd/MMM/yyyy" : Next
        Msf.Cols.Fixed = 0 : Msf.AllowEditing = False : LblHelp.ForeColor = Color.Blue : LblHelp.TextAlign = ContentAlignment.MiddleCenter
        CmdAdd.Text = "&ADD" : CmdSave.Text = "&SAVE" : CmdEdit.Text = "&EDIT" : CmdDelete.Text = "&DELETE" : CmdView.Text = "&VIEW" : CmdExit.Text = "E&XIT" : cmdSummary.Text = "SUMMARY"
        RadioPB.Text = "PB" : RadioJewel.Text = "JEWEL" : ChkOpening.Text = "OPENING" : ChkSalary.Text = "SALARY" : ChkSummary.Text = "SUMMARY"
        RadioPBView.Text = "PB" : RadioJewelView.Text = "JEWEL" : RadioAllView.Text = "ALL" : RadioAllView.Checked = True : LblHelp.Text = "HARVEST ENTRY"
        Controls.Add(FrameView) : Controls.Add(PanelFind) : Controls.SetChildIndex(FrameView, 0) : Controls.SetChildIndex(PanelFind, 0) : Controls.SetChildIndex(DataSearch, 0)
        ClientSize = New Size(1000, 680) : BackgroundImage = My.Resources.Resources._30 : BackgroundImageLayout = ImageLayout.Stretch
        Name = "FrmHarvestEntry" : Text = "HARVEST ENTRY" : StartPosition = FormStartPosition.CenterScreen
        ResumeLayout(False) : PerformLayout()
    End Sub

    ' Puts the control at X, Y with the given width (and height, when given), its caption in a label to its left.
    Private Sub Place(ByVal Parent As Control, ByVal Ctl As Control, ByVal Caption As String, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, Optional ByVal H As Integer = 0)
        If Caption <> "" Then Parent.Controls.Add(New Label With {.Text = Caption, .BackColor = Color.Transparent, .Bounds = New Rectangle(X - 82, Y + 3, 80, 18)})
        Ctl.SetBounds(X, Y, W, If(H = 0, Ctl.Height, H)) : Ctl.TabIndex = Parent.Controls.Count : Parent.Controls.Add(Ctl)
    End Sub
End Class
