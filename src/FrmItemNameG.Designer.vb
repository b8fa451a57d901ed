Partial Class FrmItemNameG
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmItemNameG))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataSearch = New System.Windows.Forms.DataGridView()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.ComboBox()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.cmdRun = New System.Windows.Forms.Button()
        Me.cboETagType = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtEEanCode = New System.Windows.Forms.TextBox()
        Me.cboEProName = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtEProcode = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtESubcode = New System.Windows.Forms.TextBox()
        Me.TxtMRP = New System.Windows.Forms.TextBox()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.TxtTamilName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmdTamil = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cusflx = New System.Windows.Forms.ListView()
        Me.CboPurchaseReturnBill = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtSubcode = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtSearchSpl = New System.Windows.Forms.ComboBox()
        Me.LblItem = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CboSalesReturnBill = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtTax = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.CboDivision = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtOpStk = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtWholeSaleRate5R = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate4R = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate3R = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate2R = New System.Windows.Forms.TextBox()
        Me.TxtWholeSaleRate1R = New System.Windows.Forms.TextBox()
        Me.TxtSalRateR = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtPurRateR = New System.Windows.Forms.TextBox()
        Me.TxtMRPR = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkBulkRate = New System.Windows.Forms.CheckBox()
        Me.TxtEanCode = New System.Windows.Forms.ComboBox()
        Me.CboActive = New System.Windows.Forms.ComboBox()
        Me.CboUnit = New System.Windows.Forms.ComboBox()
        Me.ChkIncentive = New System.Windows.Forms.CheckBox()
        Me.ChkUnit = New System.Windows.Forms.CheckBox()
        Me.ChkPurchaseReturn = New System.Windows.Forms.CheckBox()
        Me.ChkSalesReturn = New System.Windows.Forms.CheckBox()
        Me.ChkRate = New System.Windows.Forms.CheckBox()
        Me.ChkPurchase = New System.Windows.Forms.CheckBox()
        Me.ChkSales = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboTagType = New System.Windows.Forms.ComboBox()
        Me.CboProduct = New System.Windows.Forms.ComboBox()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.TxtDefaultWeight = New System.Windows.Forms.TextBox()
        Me.TxtPieces = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtSubProName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbProductCounter = New System.Windows.Forms.ComboBox()
        Me.lblSubcode = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtAscending = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.CboPurchaseBill = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboSalesBill = New System.Windows.Forms.ComboBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CboIssueBill = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CboReceiptBill = New System.Windows.Forms.ComboBox()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.cbostone = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CboTaged = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CmdExport = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButEanCode = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.TxtStock = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtReOrdDays = New System.Windows.Forms.TextBox()
        Me.TxtFIFOGP = New System.Windows.Forms.TextBox()
        Me.TxtProcode = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.BillGenerateBox = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.CboProjectHSN = New System.Windows.Forms.ListView()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameView.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.BillGenerateBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataSearch
        '
        Me.DataSearch.AllowUserToDeleteRows = False
        Me.DataSearch.AllowUserToResizeColumns = False
        Me.DataSearch.AllowUserToResizeRows = False
        Me.DataSearch.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSearch.Location = New System.Drawing.Point(63, 37)
        Me.DataSearch.MultiSelect = False
        Me.DataSearch.Name = "DataSearch"
        Me.DataSearch.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSearch.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataSearch.Size = New System.Drawing.Size(11, 77)
        Me.DataSearch.TabIndex = 167
        Me.DataSearch.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(4, 55)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(90, 20)
        Me.Label49.TabIndex = 320
        Me.Label49.Text = "தமிழ் பெயர்"
        '
        'TxtSearch
        '
        Me.TxtSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearch.FormattingEnabled = True
        Me.TxtSearch.Location = New System.Drawing.Point(261, 53)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(611, 28)
        Me.TxtSearch.TabIndex = 170
        '
        'CboSubProduct
        '
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(261, 53)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(611, 28)
        Me.CboSubProduct.TabIndex = 169
        '
        'cmdRun
        '
        Me.cmdRun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRun.AutoEllipsis = True
        Me.cmdRun.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdRun.BackColor = System.Drawing.Color.Transparent
        Me.cmdRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRun.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRun.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdRun.FlatAppearance.BorderSize = 0
        Me.cmdRun.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRun.ForeColor = System.Drawing.Color.Blue
        Me.cmdRun.Image = CType(resources.GetObject("cmdRun.Image"), System.Drawing.Image)
        Me.cmdRun.Location = New System.Drawing.Point(874, 51)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRun.Size = New System.Drawing.Size(143, 30)
        Me.cmdRun.TabIndex = 150
        Me.cmdRun.Text = "&View"
        Me.cmdRun.UseVisualStyleBackColor = False
        '
        'cboETagType
        '
        Me.cboETagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboETagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboETagType.FormattingEnabled = True
        Me.cboETagType.Location = New System.Drawing.Point(595, -7)
        Me.cboETagType.Name = "cboETagType"
        Me.cboETagType.Size = New System.Drawing.Size(228, 28)
        Me.cboETagType.TabIndex = 149
        Me.cboETagType.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(22, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 16)
        Me.Label11.TabIndex = 148
        Me.Label11.Text = "Brand"
        Me.Label11.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(718, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 16)
        Me.Label18.TabIndex = 147
        Me.Label18.Text = "EAN Code"
        Me.Label18.Visible = False
        '
        'TxtEEanCode
        '
        Me.TxtEEanCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEEanCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEEanCode.Location = New System.Drawing.Point(776, 5)
        Me.TxtEEanCode.Name = "TxtEEanCode"
        Me.TxtEEanCode.Size = New System.Drawing.Size(83, 26)
        Me.TxtEEanCode.TabIndex = 146
        Me.TxtEEanCode.Visible = False
        '
        'cboEProName
        '
        Me.cboEProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboEProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEProName.FormattingEnabled = True
        Me.cboEProName.Location = New System.Drawing.Point(261, 13)
        Me.cboEProName.Name = "cboEProName"
        Me.cboEProName.Size = New System.Drawing.Size(611, 28)
        Me.cboEProName.TabIndex = 143
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(169, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(84, 16)
        Me.Label28.TabIndex = 141
        Me.Label28.Text = "CommName"
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.DataSearch)
        Me.FrameView.Controls.Add(Me.Msf)
        Me.FrameView.Controls.Add(Me.TxtSearch)
        Me.FrameView.Controls.Add(Me.CboSubProduct)
        Me.FrameView.Controls.Add(Me.cmdRun)
        Me.FrameView.Controls.Add(Me.cboETagType)
        Me.FrameView.Controls.Add(Me.Label11)
        Me.FrameView.Controls.Add(Me.Label18)
        Me.FrameView.Controls.Add(Me.TxtEEanCode)
        Me.FrameView.Controls.Add(Me.cboEProName)
        Me.FrameView.Controls.Add(Me.Label28)
        Me.FrameView.Controls.Add(Me.Label29)
        Me.FrameView.Controls.Add(Me.TxtEProcode)
        Me.FrameView.Controls.Add(Me.Label30)
        Me.FrameView.Controls.Add(Me.Label31)
        Me.FrameView.Controls.Add(Me.TxtESubcode)
        Me.FrameView.Controls.Add(Me.TxtMRP)
        Me.FrameView.Controls.Add(Me.TxtRate)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(52, 560)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(894, 323)
        Me.FrameView.TabIndex = 239
        Me.FrameView.Visible = False
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(11, 87)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(958, 348)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 314
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(10, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 16)
        Me.Label29.TabIndex = 140
        Me.Label29.Text = "CommCode"
        '
        'TxtEProcode
        '
        Me.TxtEProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEProcode.Location = New System.Drawing.Point(80, 13)
        Me.TxtEProcode.Name = "TxtEProcode"
        Me.TxtEProcode.Size = New System.Drawing.Size(83, 26)
        Me.TxtEProcode.TabIndex = 139
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(168, 55)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 16)
        Me.Label30.TabIndex = 137
        Me.Label30.Text = "ItemName"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(10, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(66, 16)
        Me.Label31.TabIndex = 136
        Me.Label31.Text = "ItemCode"
        '
        'TxtESubcode
        '
        Me.TxtESubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtESubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtESubcode.Location = New System.Drawing.Point(80, 51)
        Me.TxtESubcode.Name = "TxtESubcode"
        Me.TxtESubcode.Size = New System.Drawing.Size(82, 26)
        Me.TxtESubcode.TabIndex = 135
        '
        'TxtMRP
        '
        Me.TxtMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMRP.Location = New System.Drawing.Point(383, 148)
        Me.TxtMRP.Name = "TxtMRP"
        Me.TxtMRP.Size = New System.Drawing.Size(129, 26)
        Me.TxtMRP.TabIndex = 171
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(409, 147)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(76, 29)
        Me.TxtRate.TabIndex = 172
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTamilName
        '
        Me.TxtTamilName.AcceptsReturn = True
        Me.TxtTamilName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTamilName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTamilName.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
        Me.TxtTamilName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTamilName.Location = New System.Drawing.Point(103, 53)
        Me.TxtTamilName.MaxLength = 0
        Me.TxtTamilName.Name = "TxtTamilName"
        Me.TxtTamilName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTamilName.Size = New System.Drawing.Size(372, 25)
        Me.TxtTamilName.TabIndex = 319
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(825, 303)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 16)
        Me.Label12.TabIndex = 208
        Me.Label12.Text = "SINGLE_TAG"
        Me.Label12.Visible = False
        '
        'CmdTamil
        '
        Me.CmdTamil.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.CmdTamil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdTamil.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.CmdTamil.Location = New System.Drawing.Point(476, 53)
        Me.CmdTamil.Name = "CmdTamil"
        Me.CmdTamil.Size = New System.Drawing.Size(96, 25)
        Me.CmdTamil.TabIndex = 321
        Me.CmdTamil.Text = "தமிழ் கீபோர்டு"
        Me.CmdTamil.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(918, 171)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(103, 16)
        Me.Label19.TabIndex = 210
        Me.Label19.Text = "DEPARTMENT"
        Me.Label19.Visible = False
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(9, 208)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(563, 399)
        Me.cusflx.TabIndex = 170
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        '
        'CboPurchaseReturnBill
        '
        Me.CboPurchaseReturnBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurchaseReturnBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPurchaseReturnBill.FormattingEnabled = True
        Me.CboPurchaseReturnBill.Location = New System.Drawing.Point(358, 64)
        Me.CboPurchaseReturnBill.Name = "CboPurchaseReturnBill"
        Me.CboPurchaseReturnBill.Size = New System.Drawing.Size(178, 21)
        Me.CboPurchaseReturnBill.TabIndex = 114
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(839, 83)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(197, 28)
        Me.CboCashCounter.TabIndex = 242
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(352, -19)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(220, 28)
        Me.CboBranch.TabIndex = 240
        Me.CboBranch.Visible = False
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(914, 66)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(60, 13)
        Me.Label65.TabIndex = 243
        Me.Label65.Text = "COUNTER"
        Me.Label65.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label24.Location = New System.Drawing.Point(256, 104)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 13)
        Me.Label24.TabIndex = 111
        Me.Label24.Text = "IssueBill"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(291, -13)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(65, 16)
        Me.Label44.TabIndex = 241
        Me.Label44.Text = "BRANCH"
        Me.Label44.Visible = False
        '
        'TxtSubcode
        '
        Me.TxtSubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubcode.Location = New System.Drawing.Point(33, 172)
        Me.TxtSubcode.Name = "TxtSubcode"
        Me.TxtSubcode.Size = New System.Drawing.Size(82, 26)
        Me.TxtSubcode.TabIndex = 220
        Me.TxtSubcode.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtSearchSpl)
        Me.Panel1.Controls.Add(Me.LblItem)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.ComboBox2)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(65, 76)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(54, 323)
        Me.Panel1.TabIndex = 244
        Me.Panel1.Visible = False
        '
        'TxtSearchSpl
        '
        Me.TxtSearchSpl.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSearchSpl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtSearchSpl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearchSpl.FormattingEnabled = True
        Me.TxtSearchSpl.Location = New System.Drawing.Point(4, 1)
        Me.TxtSearchSpl.Name = "TxtSearchSpl"
        Me.TxtSearchSpl.Size = New System.Drawing.Size(469, 28)
        Me.TxtSearchSpl.TabIndex = 171
        '
        'LblItem
        '
        Me.LblItem.BackColor = System.Drawing.Color.Transparent
        Me.LblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblItem.ForeColor = System.Drawing.Color.Blue
        Me.LblItem.Location = New System.Drawing.Point(479, 7)
        Me.LblItem.Name = "LblItem"
        Me.LblItem.Size = New System.Drawing.Size(482, 20)
        Me.LblItem.TabIndex = 152
        Me.LblItem.Text = "ITEM MASTER"
        Me.LblItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(145, 55)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(469, 24)
        Me.ComboBox1.TabIndex = 151
        Me.ComboBox1.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(-38, 94)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(187, 28)
        Me.ComboBox2.TabIndex = 323
        Me.ComboBox2.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(3, 31)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(958, 313)
        Me.DataGridView1.TabIndex = 110
        Me.DataGridView1.Visible = False
        '
        'CboSalesReturnBill
        '
        Me.CboSalesReturnBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalesReturnBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSalesReturnBill.FormattingEnabled = True
        Me.CboSalesReturnBill.Location = New System.Drawing.Point(83, 64)
        Me.CboSalesReturnBill.Name = "CboSalesReturnBill"
        Me.CboSalesReturnBill.Size = New System.Drawing.Size(162, 21)
        Me.CboSalesReturnBill.TabIndex = 108
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(5, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 13)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "SalesRetBill"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.TxtTax)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.TxtTamilName)
        Me.GroupBox1.Controls.Add(Me.CmdTamil)
        Me.GroupBox1.Controls.Add(Me.CboBranch)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Controls.Add(Me.cusflx)
        Me.GroupBox1.Controls.Add(Me.CboDivision)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.TxtOpStk)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate5R)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate4R)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate3R)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate2R)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate1R)
        Me.GroupBox1.Controls.Add(Me.TxtSalRateR)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.TxtPurRateR)
        Me.GroupBox1.Controls.Add(Me.TxtMRPR)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.chkBulkRate)
        Me.GroupBox1.Controls.Add(Me.TxtEanCode)
        Me.GroupBox1.Controls.Add(Me.CboActive)
        Me.GroupBox1.Controls.Add(Me.CboUnit)
        Me.GroupBox1.Controls.Add(Me.ChkIncentive)
        Me.GroupBox1.Controls.Add(Me.ChkUnit)
        Me.GroupBox1.Controls.Add(Me.ChkPurchaseReturn)
        Me.GroupBox1.Controls.Add(Me.ChkSalesReturn)
        Me.GroupBox1.Controls.Add(Me.ChkRate)
        Me.GroupBox1.Controls.Add(Me.ChkPurchase)
        Me.GroupBox1.Controls.Add(Me.ChkSales)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CboTagType)
        Me.GroupBox1.Controls.Add(Me.CboProduct)
        Me.GroupBox1.Controls.Add(Me.TxtShName)
        Me.GroupBox1.Controls.Add(Me.CboCategory)
        Me.GroupBox1.Controls.Add(Me.TxtDefaultWeight)
        Me.GroupBox1.Controls.Add(Me.TxtPieces)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtSubProName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmbProductCounter)
        Me.GroupBox1.Controls.Add(Me.lblSubcode)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.TxtAscending)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(252, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(579, 613)
        Me.GroupBox1.TabIndex = 226
        Me.GroupBox1.TabStop = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(4, 170)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 16)
        Me.Label52.TabIndex = 326
        Me.Label52.Text = "UNIT"
        '
        'TxtTax
        '
        Me.TxtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTax.Enabled = False
        Me.TxtTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTax.Location = New System.Drawing.Point(514, 127)
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(60, 26)
        Me.TxtTax.TabIndex = 325
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(4, -13)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 16)
        Me.Label50.TabIndex = 322
        Me.Label50.Text = "EAN CODE"
        Me.Label50.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(-204, 215)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 16)
        Me.Label48.TabIndex = 172
        Me.Label48.Text = "BRAND"
        Me.Label48.Visible = False
        '
        'CboDivision
        '
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.FormattingEnabled = True
        Me.CboDivision.Location = New System.Drawing.Point(-15, 88)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(12, 28)
        Me.CboDivision.TabIndex = 169
        Me.CboDivision.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(-114, 94)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(65, 16)
        Me.Label46.TabIndex = 168
        Me.Label46.Text = "DIVISION"
        Me.Label46.Visible = False
        '
        'TxtOpStk
        '
        Me.TxtOpStk.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpStk.Location = New System.Drawing.Point(467, 581)
        Me.TxtOpStk.Name = "TxtOpStk"
        Me.TxtOpStk.Size = New System.Drawing.Size(104, 26)
        Me.TxtOpStk.TabIndex = 161
        Me.TxtOpStk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtOpStk.Visible = False
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(467, 554)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(104, 26)
        Me.Label41.TabIndex = 160
        Me.Label41.Text = "Stock"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.Visible = False
        '
        'TxtWholeSaleRate5R
        '
        Me.TxtWholeSaleRate5R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate5R.Location = New System.Drawing.Point(467, 516)
        Me.TxtWholeSaleRate5R.Name = "TxtWholeSaleRate5R"
        Me.TxtWholeSaleRate5R.Size = New System.Drawing.Size(104, 26)
        Me.TxtWholeSaleRate5R.TabIndex = 155
        Me.TxtWholeSaleRate5R.Visible = False
        '
        'TxtWholeSaleRate4R
        '
        Me.TxtWholeSaleRate4R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate4R.Location = New System.Drawing.Point(281, 516)
        Me.TxtWholeSaleRate4R.Name = "TxtWholeSaleRate4R"
        Me.TxtWholeSaleRate4R.Size = New System.Drawing.Size(104, 26)
        Me.TxtWholeSaleRate4R.TabIndex = 154
        Me.TxtWholeSaleRate4R.Visible = False
        '
        'TxtWholeSaleRate3R
        '
        Me.TxtWholeSaleRate3R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate3R.Location = New System.Drawing.Point(102, 516)
        Me.TxtWholeSaleRate3R.Name = "TxtWholeSaleRate3R"
        Me.TxtWholeSaleRate3R.Size = New System.Drawing.Size(104, 26)
        Me.TxtWholeSaleRate3R.TabIndex = 153
        Me.TxtWholeSaleRate3R.Visible = False
        '
        'TxtWholeSaleRate2R
        '
        Me.TxtWholeSaleRate2R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate2R.Location = New System.Drawing.Point(467, 479)
        Me.TxtWholeSaleRate2R.Name = "TxtWholeSaleRate2R"
        Me.TxtWholeSaleRate2R.Size = New System.Drawing.Size(104, 26)
        Me.TxtWholeSaleRate2R.TabIndex = 152
        Me.TxtWholeSaleRate2R.Visible = False
        '
        'TxtWholeSaleRate1R
        '
        Me.TxtWholeSaleRate1R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate1R.Location = New System.Drawing.Point(281, 479)
        Me.TxtWholeSaleRate1R.Name = "TxtWholeSaleRate1R"
        Me.TxtWholeSaleRate1R.Size = New System.Drawing.Size(104, 26)
        Me.TxtWholeSaleRate1R.TabIndex = 151
        Me.TxtWholeSaleRate1R.Visible = False
        '
        'TxtSalRateR
        '
        Me.TxtSalRateR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalRateR.Location = New System.Drawing.Point(102, 479)
        Me.TxtSalRateR.Name = "TxtSalRateR"
        Me.TxtSalRateR.Size = New System.Drawing.Size(104, 26)
        Me.TxtSalRateR.TabIndex = 148
        Me.TxtSalRateR.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(4, 485)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 16)
        Me.Label36.TabIndex = 147
        Me.Label36.Text = "SALES_RATE"
        Me.Label36.Visible = False
        '
        'TxtPurRateR
        '
        Me.TxtPurRateR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurRateR.Location = New System.Drawing.Point(102, 442)
        Me.TxtPurRateR.Name = "TxtPurRateR"
        Me.TxtPurRateR.Size = New System.Drawing.Size(104, 26)
        Me.TxtPurRateR.TabIndex = 146
        Me.TxtPurRateR.Visible = False
        '
        'TxtMRPR
        '
        Me.TxtMRPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMRPR.Location = New System.Drawing.Point(281, 442)
        Me.TxtMRPR.Name = "TxtMRPR"
        Me.TxtMRPR.Size = New System.Drawing.Size(104, 26)
        Me.TxtMRPR.TabIndex = 144
        Me.TxtMRPR.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(226, 448)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(38, 16)
        Me.Label37.TabIndex = 143
        Me.Label37.Text = "MRP"
        Me.Label37.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(226, 485)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(45, 16)
        Me.Label38.TabIndex = 142
        Me.Label38.Text = "CASH"
        Me.Label38.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(4, 448)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(81, 16)
        Me.Label39.TabIndex = 145
        Me.Label39.Text = "PUR_RATE"
        Me.Label39.Visible = False
        '
        'chkBulkRate
        '
        Me.chkBulkRate.AutoSize = True
        Me.chkBulkRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBulkRate.ForeColor = System.Drawing.Color.Blue
        Me.chkBulkRate.Location = New System.Drawing.Point(272, 562)
        Me.chkBulkRate.Name = "chkBulkRate"
        Me.chkBulkRate.Size = New System.Drawing.Size(101, 20)
        Me.chkBulkRate.TabIndex = 137
        Me.chkBulkRate.Text = "BULK RATE"
        Me.chkBulkRate.UseVisualStyleBackColor = True
        Me.chkBulkRate.Visible = False
        '
        'TxtEanCode
        '
        Me.TxtEanCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEanCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtEanCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEanCode.FormattingEnabled = True
        Me.TxtEanCode.Location = New System.Drawing.Point(103, -19)
        Me.TxtEanCode.Name = "TxtEanCode"
        Me.TxtEanCode.Size = New System.Drawing.Size(187, 28)
        Me.TxtEanCode.TabIndex = 246
        Me.TxtEanCode.Visible = False
        '
        'CboActive
        '
        Me.CboActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboActive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboActive.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboActive.FormattingEnabled = True
        Me.CboActive.Location = New System.Drawing.Point(514, 165)
        Me.CboActive.Name = "CboActive"
        Me.CboActive.Size = New System.Drawing.Size(60, 26)
        Me.CboActive.TabIndex = 102
        '
        'CboUnit
        '
        Me.CboUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboUnit.FormattingEnabled = True
        Me.CboUnit.Location = New System.Drawing.Point(103, 165)
        Me.CboUnit.Name = "CboUnit"
        Me.CboUnit.Size = New System.Drawing.Size(124, 26)
        Me.CboUnit.TabIndex = 136
        '
        'ChkIncentive
        '
        Me.ChkIncentive.AutoSize = True
        Me.ChkIncentive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIncentive.ForeColor = System.Drawing.Color.Blue
        Me.ChkIncentive.Location = New System.Drawing.Point(376, 562)
        Me.ChkIncentive.Name = "ChkIncentive"
        Me.ChkIncentive.Size = New System.Drawing.Size(98, 20)
        Me.ChkIncentive.TabIndex = 122
        Me.ChkIncentive.Text = "INCENTIVE"
        Me.ChkIncentive.UseVisualStyleBackColor = True
        Me.ChkIncentive.Visible = False
        '
        'ChkUnit
        '
        Me.ChkUnit.AutoSize = True
        Me.ChkUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUnit.ForeColor = System.Drawing.Color.Blue
        Me.ChkUnit.Location = New System.Drawing.Point(376, 587)
        Me.ChkUnit.Name = "ChkUnit"
        Me.ChkUnit.Size = New System.Drawing.Size(76, 20)
        Me.ChkUnit.TabIndex = 121
        Me.ChkUnit.Text = "Unit Edit"
        Me.ChkUnit.UseVisualStyleBackColor = True
        Me.ChkUnit.Visible = False
        '
        'ChkPurchaseReturn
        '
        Me.ChkPurchaseReturn.AutoSize = True
        Me.ChkPurchaseReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurchaseReturn.ForeColor = System.Drawing.Color.Blue
        Me.ChkPurchaseReturn.Location = New System.Drawing.Point(140, 587)
        Me.ChkPurchaseReturn.Name = "ChkPurchaseReturn"
        Me.ChkPurchaseReturn.Size = New System.Drawing.Size(126, 20)
        Me.ChkPurchaseReturn.TabIndex = 120
        Me.ChkPurchaseReturn.Text = "Purchase Return"
        Me.ChkPurchaseReturn.UseVisualStyleBackColor = True
        Me.ChkPurchaseReturn.Visible = False
        '
        'ChkSalesReturn
        '
        Me.ChkSalesReturn.AutoSize = True
        Me.ChkSalesReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSalesReturn.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesReturn.Location = New System.Drawing.Point(140, 562)
        Me.ChkSalesReturn.Name = "ChkSalesReturn"
        Me.ChkSalesReturn.Size = New System.Drawing.Size(131, 20)
        Me.ChkSalesReturn.TabIndex = 119
        Me.ChkSalesReturn.Text = "SALES RETURN"
        Me.ChkSalesReturn.UseVisualStyleBackColor = True
        Me.ChkSalesReturn.Visible = False
        '
        'ChkRate
        '
        Me.ChkRate.AutoSize = True
        Me.ChkRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRate.ForeColor = System.Drawing.Color.Blue
        Me.ChkRate.Location = New System.Drawing.Point(282, 587)
        Me.ChkRate.Name = "ChkRate"
        Me.ChkRate.Size = New System.Drawing.Size(82, 20)
        Me.ChkRate.TabIndex = 118
        Me.ChkRate.Text = "Rate Edit"
        Me.ChkRate.UseVisualStyleBackColor = True
        Me.ChkRate.Visible = False
        '
        'ChkPurchase
        '
        Me.ChkPurchase.AutoSize = True
        Me.ChkPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurchase.ForeColor = System.Drawing.Color.Blue
        Me.ChkPurchase.Location = New System.Drawing.Point(13, 587)
        Me.ChkPurchase.Name = "ChkPurchase"
        Me.ChkPurchase.Size = New System.Drawing.Size(119, 20)
        Me.ChkPurchase.TabIndex = 117
        Me.ChkPurchase.Text = "Allow Purchase"
        Me.ChkPurchase.UseVisualStyleBackColor = True
        Me.ChkPurchase.Visible = False
        '
        'ChkSales
        '
        Me.ChkSales.AutoSize = True
        Me.ChkSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkSales.Location = New System.Drawing.Point(13, 562)
        Me.ChkSales.Name = "ChkSales"
        Me.ChkSales.Size = New System.Drawing.Size(119, 20)
        Me.ChkSales.TabIndex = 116
        Me.ChkSales.Text = "ALLOW SALES"
        Me.ChkSales.UseVisualStyleBackColor = True
        Me.ChkSales.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(4, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 16)
        Me.Label5.TabIndex = 212
        Me.Label5.Text = "CATEGORY"
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(-24, 168)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(8, 28)
        Me.CboTagType.TabIndex = 134
        Me.CboTagType.Visible = False
        '
        'CboProduct
        '
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.FormattingEnabled = True
        Me.CboProduct.Location = New System.Drawing.Point(103, 88)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.Size = New System.Drawing.Size(470, 28)
        Me.CboProduct.TabIndex = 109
        '
        'TxtShName
        '
        Me.TxtShName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtShName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShName.Location = New System.Drawing.Point(103, 250)
        Me.TxtShName.MaxLength = 10
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(103, 26)
        Me.TxtShName.TabIndex = 103
        Me.TxtShName.Visible = False
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(103, 126)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(358, 28)
        Me.CboCategory.TabIndex = 100
        '
        'TxtDefaultWeight
        '
        Me.TxtDefaultWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDefaultWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDefaultWeight.Location = New System.Drawing.Point(385, 165)
        Me.TxtDefaultWeight.Name = "TxtDefaultWeight"
        Me.TxtDefaultWeight.Size = New System.Drawing.Size(76, 26)
        Me.TxtDefaultWeight.TabIndex = 219
        '
        'TxtPieces
        '
        Me.TxtPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPieces.Location = New System.Drawing.Point(335, 257)
        Me.TxtPieces.Name = "TxtPieces"
        Me.TxtPieces.Size = New System.Drawing.Size(99, 26)
        Me.TxtPieces.TabIndex = 99
        Me.TxtPieces.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(4, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 16)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "HSN CODE / ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(-121, 174)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "BRAND"
        Me.Label4.Visible = False
        '
        'TxtSubProName
        '
        Me.TxtSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubProName.Location = New System.Drawing.Point(103, 17)
        Me.TxtSubProName.Name = "TxtSubProName"
        Me.TxtSubProName.Size = New System.Drawing.Size(469, 26)
        Me.TxtSubProName.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 16)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "ITEM_NAME"
        '
        'CmbProductCounter
        '
        Me.CmbProductCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbProductCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProductCounter.FormattingEnabled = True
        Me.CmbProductCounter.Location = New System.Drawing.Point(326, 289)
        Me.CmbProductCounter.Name = "CmbProductCounter"
        Me.CmbProductCounter.Size = New System.Drawing.Size(469, 28)
        Me.CmbProductCounter.TabIndex = 112
        Me.CmbProductCounter.Visible = False
        '
        'lblSubcode
        '
        Me.lblSubcode.AutoSize = True
        Me.lblSubcode.Location = New System.Drawing.Point(131, 57)
        Me.lblSubcode.Name = "lblSubcode"
        Me.lblSubcode.Size = New System.Drawing.Size(65, 13)
        Me.lblSubcode.TabIndex = 111
        Me.lblSubcode.Text = "ShorName"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(226, 522)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(51, 16)
        Me.Label32.TabIndex = 157
        Me.Label32.Text = "STAFF"
        Me.Label32.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(382, 522)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(93, 16)
        Me.Label34.TabIndex = 150
        Me.Label34.Text = "COMMISSION"
        Me.Label34.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(4, 522)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 16)
        Me.Label35.TabIndex = 149
        Me.Label35.Text = "FUNCTION"
        Me.Label35.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(382, 485)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(58, 16)
        Me.Label33.TabIndex = 156
        Me.Label33.Text = "CREDIT"
        Me.Label33.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(460, 170)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "ACTIVE"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(294, 255)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 16)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "RATE"
        Me.Label15.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(327, 170)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(62, 16)
        Me.Label40.TabIndex = 245
        Me.Label40.Text = "WEIGHT"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(460, 132)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(49, 16)
        Me.Label51.TabIndex = 324
        Me.Label51.Text = "TAX %"
        '
        'TxtAscending
        '
        Me.TxtAscending.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAscending.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAscending.Location = New System.Drawing.Point(263, 165)
        Me.TxtAscending.Name = "TxtAscending"
        Me.TxtAscending.Size = New System.Drawing.Size(63, 26)
        Me.TxtAscending.TabIndex = 328
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(229, 170)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(35, 16)
        Me.Label53.TabIndex = 327
        Me.Label53.Text = "ASC"
        '
        'CboPurchaseBill
        '
        Me.CboPurchaseBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurchaseBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPurchaseBill.FormattingEnabled = True
        Me.CboPurchaseBill.Location = New System.Drawing.Point(358, 28)
        Me.CboPurchaseBill.Name = "CboPurchaseBill"
        Me.CboPurchaseBill.Size = New System.Drawing.Size(178, 21)
        Me.CboPurchaseBill.TabIndex = 106
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(256, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "PurchaseBill"
        '
        'CboSalesBill
        '
        Me.CboSalesBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalesBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSalesBill.FormattingEnabled = True
        Me.CboSalesBill.Location = New System.Drawing.Point(83, 28)
        Me.CboSalesBill.Name = "CboSalesBill"
        Me.CboSalesBill.Size = New System.Drawing.Size(162, 21)
        Me.CboSalesBill.TabIndex = 98
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'CboIssueBill
        '
        Me.CboIssueBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboIssueBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboIssueBill.FormattingEnabled = True
        Me.CboIssueBill.Location = New System.Drawing.Point(358, 100)
        Me.CboIssueBill.Name = "CboIssueBill"
        Me.CboIssueBill.Size = New System.Drawing.Size(178, 21)
        Me.CboIssueBill.TabIndex = 112
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(-77, 460)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 237
        Me.Label17.Text = "Stone"
        '
        'CboReceiptBill
        '
        Me.CboReceiptBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboReceiptBill.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboReceiptBill.FormattingEnabled = True
        Me.CboReceiptBill.Location = New System.Drawing.Point(83, 100)
        Me.CboReceiptBill.Name = "CboReceiptBill"
        Me.CboReceiptBill.Size = New System.Drawing.Size(162, 21)
        Me.CboReceiptBill.TabIndex = 110
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(29, 4)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1021, 20)
        Me.LblTrans.TabIndex = 227
        Me.LblTrans.Text = "ITEM MASTER"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbostone
        '
        Me.cbostone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbostone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbostone.FormattingEnabled = True
        Me.cbostone.Location = New System.Drawing.Point(36, 318)
        Me.cbostone.Name = "cbostone"
        Me.cbostone.Size = New System.Drawing.Size(82, 21)
        Me.cbostone.TabIndex = 238
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(5, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 13)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "ReceiptBill"
        '
        'CmdPrint
        '
        Me.CmdPrint.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPrint.AutoEllipsis = True
        Me.CmdPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPrint.BackColor = System.Drawing.Color.Transparent
        Me.CmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPrint.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.ForeColor = System.Drawing.Color.Blue
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(878, 87)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPrint.Size = New System.Drawing.Size(96, 25)
        Me.CmdPrint.TabIndex = 215
        Me.CmdPrint.Text = "PRINT"
        Me.CmdPrint.UseVisualStyleBackColor = False
        Me.CmdPrint.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(49, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 223
        Me.Label7.Text = "ProCode"
        Me.Label7.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(5, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 97
        Me.Label16.Text = "SalesBill"
        '
        'CboTaged
        '
        Me.CboTaged.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaged.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaged.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTaged.FormattingEnabled = True
        Me.CboTaged.Location = New System.Drawing.Point(832, 338)
        Me.CboTaged.Name = "CboTaged"
        Me.CboTaged.Size = New System.Drawing.Size(103, 28)
        Me.CboTaged.TabIndex = 209
        Me.CboTaged.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(256, 68)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(97, 13)
        Me.Label25.TabIndex = 113
        Me.Label25.Text = "PurchaseReturnBill"
        '
        'CmdExport
        '
        Me.CmdExport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExport.AutoEllipsis = True
        Me.CmdExport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExport.BackColor = System.Drawing.Color.Transparent
        Me.CmdExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExport.ForeColor = System.Drawing.Color.Blue
        Me.CmdExport.Image = CType(resources.GetObject("CmdExport.Image"), System.Drawing.Image)
        Me.CmdExport.Location = New System.Drawing.Point(850, 122)
        Me.CmdExport.Name = "CmdExport"
        Me.CmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExport.Size = New System.Drawing.Size(96, 25)
        Me.CmdExport.TabIndex = 214
        Me.CmdExport.Text = "UPLOAD"
        Me.CmdExport.UseVisualStyleBackColor = False
        Me.CmdExport.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoEllipsis = True
        Me.Button2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(828, 176)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(96, 25)
        Me.Button2.TabIndex = 213
        Me.Button2.Text = "SPECIAL"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(313, 1)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(96, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(601, 1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(96, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(-92, 394)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 229
        Me.Label3.Text = "Metal Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.ButEanCode)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdView)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.cmdMain)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(37, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1013, 28)
        Me.GroupBox2.TabIndex = 224
        Me.GroupBox2.TabStop = False
        '
        'ButEanCode
        '
        Me.ButEanCode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButEanCode.AutoEllipsis = True
        Me.ButEanCode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButEanCode.BackColor = System.Drawing.Color.Transparent
        Me.ButEanCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButEanCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButEanCode.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.ButEanCode.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.ButEanCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButEanCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButEanCode.ForeColor = System.Drawing.Color.Blue
        Me.ButEanCode.Image = CType(resources.GetObject("ButEanCode.Image"), System.Drawing.Image)
        Me.ButEanCode.Location = New System.Drawing.Point(856, 0)
        Me.ButEanCode.Name = "ButEanCode"
        Me.ButEanCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButEanCode.Size = New System.Drawing.Size(96, 25)
        Me.ButEanCode.TabIndex = 101
        Me.ButEanCode.Text = "EANCODE"
        Me.ButEanCode.UseVisualStyleBackColor = False
        Me.ButEanCode.Visible = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(217, 1)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(96, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(409, 1)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(96, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(505, 1)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(96, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(697, 1)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(75, 30)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(79, 14)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(276, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(49, 13)
        Me.Button1.TabIndex = 100
        Me.Button1.Text = "&Main"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.GhostWhite
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(795, 223)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(252, 28)
        Me.CmbParty.TabIndex = 234
        Me.CmbParty.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(-105, 499)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 13)
        Me.Label14.TabIndex = 230
        Me.Label14.Text = "DefaultWeight"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label21.Location = New System.Drawing.Point(-95, 425)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 232
        Me.Label21.Text = "FIFO GP %"
        '
        'CboMetal
        '
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(43, 220)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(68, 21)
        Me.CboMetal.TabIndex = 231
        '
        'TxtStock
        '
        Me.TxtStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStock.Location = New System.Drawing.Point(885, 110)
        Me.TxtStock.Name = "TxtStock"
        Me.TxtStock.Size = New System.Drawing.Size(104, 26)
        Me.TxtStock.TabIndex = 250
        Me.TxtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtStock.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(923, 117)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(66, 16)
        Me.Label27.TabIndex = 236
        Me.Label27.Text = "VENDOR"
        Me.Label27.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(901, 129)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(45, 16)
        Me.Label42.TabIndex = 248
        Me.Label42.Text = "DATE"
        Me.Label42.Visible = False
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(874, 121)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.ShowCheckBox = True
        Me.DtpBillDate.Size = New System.Drawing.Size(147, 26)
        Me.DtpBillDate.TabIndex = 247
        Me.DtpBillDate.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(881, 319)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(90, 16)
        Me.Label47.TabIndex = 216
        Me.Label47.Text = "RACK_NAME"
        Me.Label47.Visible = False
        '
        'TxtReOrdDays
        '
        Me.TxtReOrdDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReOrdDays.Location = New System.Drawing.Point(858, 117)
        Me.TxtReOrdDays.Name = "TxtReOrdDays"
        Me.TxtReOrdDays.Size = New System.Drawing.Size(104, 26)
        Me.TxtReOrdDays.TabIndex = 252
        Me.TxtReOrdDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtReOrdDays.Visible = False
        '
        'TxtFIFOGP
        '
        Me.TxtFIFOGP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFIFOGP.Location = New System.Drawing.Point(37, 372)
        Me.TxtFIFOGP.Name = "TxtFIFOGP"
        Me.TxtFIFOGP.Size = New System.Drawing.Size(82, 20)
        Me.TxtFIFOGP.TabIndex = 233
        '
        'TxtProcode
        '
        Me.TxtProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProcode.Location = New System.Drawing.Point(35, 110)
        Me.TxtProcode.Name = "TxtProcode"
        Me.TxtProcode.Size = New System.Drawing.Size(83, 26)
        Me.TxtProcode.TabIndex = 222
        Me.TxtProcode.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(855, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 16)
        Me.Label20.TabIndex = 217
        Me.Label20.Text = "RACK NAME"
        Me.Label20.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(835, 171)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 16)
        Me.Label26.TabIndex = 228
        Me.Label26.Text = "UNIT"
        Me.Label26.Visible = False
        '
        'BillGenerateBox
        '
        Me.BillGenerateBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BillGenerateBox.BackColor = System.Drawing.Color.Transparent
        Me.BillGenerateBox.Controls.Add(Me.CboPurchaseReturnBill)
        Me.BillGenerateBox.Controls.Add(Me.Label25)
        Me.BillGenerateBox.Controls.Add(Me.CboIssueBill)
        Me.BillGenerateBox.Controls.Add(Me.Label24)
        Me.BillGenerateBox.Controls.Add(Me.CboReceiptBill)
        Me.BillGenerateBox.Controls.Add(Me.Label23)
        Me.BillGenerateBox.Controls.Add(Me.CboSalesReturnBill)
        Me.BillGenerateBox.Controls.Add(Me.Label22)
        Me.BillGenerateBox.Controls.Add(Me.CboPurchaseBill)
        Me.BillGenerateBox.Controls.Add(Me.Label2)
        Me.BillGenerateBox.Controls.Add(Me.CboSalesBill)
        Me.BillGenerateBox.Controls.Add(Me.Label16)
        Me.BillGenerateBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BillGenerateBox.Location = New System.Drawing.Point(726, 372)
        Me.BillGenerateBox.Name = "BillGenerateBox"
        Me.BillGenerateBox.Size = New System.Drawing.Size(281, 124)
        Me.BillGenerateBox.TabIndex = 235
        Me.BillGenerateBox.TabStop = False
        Me.BillGenerateBox.Text = "Bill Nos Generate"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(882, 91)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 225
        Me.Label13.Text = "BRAND"
        Me.Label13.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(43, 148)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 16)
        Me.Label9.TabIndex = 221
        Me.Label9.Text = "SubCode"
        Me.Label9.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(817, 139)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(94, 16)
        Me.Label45.TabIndex = 251
        Me.Label45.Text = "REORDDAYS"
        Me.Label45.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(882, 131)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 16)
        Me.Label43.TabIndex = 249
        Me.Label43.Text = "Stock"
        Me.Label43.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(885, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 16)
        Me.Label8.TabIndex = 218
        Me.Label8.Text = "EAN CODE"
        Me.Label8.Visible = False
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(839, 257)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(274, 28)
        Me.CboDepartment.TabIndex = 211
        Me.CboDepartment.Visible = False
        '
        'CboProjectHSN
        '
        Me.CboProjectHSN.AllowColumnReorder = True
        Me.CboProjectHSN.AllowDrop = True
        Me.CboProjectHSN.AutoArrange = False
        Me.CboProjectHSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProjectHSN.BackgroundImageTiled = True
        Me.CboProjectHSN.CheckBoxes = True
        Me.CboProjectHSN.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProjectHSN.ForeColor = System.Drawing.Color.Black
        Me.CboProjectHSN.FullRowSelect = True
        Me.CboProjectHSN.GridLines = True
        Me.CboProjectHSN.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProjectHSN.LabelEdit = True
        Me.CboProjectHSN.Location = New System.Drawing.Point(271, 291)
        Me.CboProjectHSN.Name = "CboProjectHSN"
        Me.CboProjectHSN.Size = New System.Drawing.Size(91, 149)
        Me.CboProjectHSN.TabIndex = 612
        Me.CboProjectHSN.UseCompatibleStateImageBehavior = False
        Me.CboProjectHSN.View = System.Windows.Forms.View.Details
        Me.CboProjectHSN.Visible = False
        '
        'FrmItemNameG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.CboProjectHSN)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.TxtSubcode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.cbostone)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CboTaged)
        Me.Controls.Add(Me.CmdExport)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.TxtStock)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.TxtReOrdDays)
        Me.Controls.Add(Me.TxtFIFOGP)
        Me.Controls.Add(Me.TxtProcode)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.BillGenerateBox)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CboDepartment)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmItemNameG"
        Me.Text = "ITEM NAME"
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.BillGenerateBox.ResumeLayout(False)
        Me.BillGenerateBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button1, Button2, CmdSave, CmdEdit, CmdDelete, CmdView, CmdPrint, CmdExport, CmdExit, cmdMain As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblTrans, Label1, Label2, Label3, Label4, Label6, Label7, Label10, Label14, Label15, Label16, Label17, Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23, Label25, Label27, Label32, Label33, Label34, Label35, Label42, Label47 As System.Windows.Forms.Label
    Friend WithEvents cbostone, CboMetal, CmbParty, CboIssueBill, CboPurchaseBill, CboReceiptBill, CboSalesBill As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSubProName As System.Windows.Forms.TextBox
End Class
