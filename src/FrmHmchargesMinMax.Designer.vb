Partial Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHmchargesMinMax))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LstParty = New System.Windows.Forms.CheckedListBox()
        Me.LstProduct = New System.Windows.Forms.CheckedListBox()
        Me.LstSubProduct = New System.Windows.Forms.CheckedListBox()
        Me.LstBranch = New System.Windows.Forms.CheckedListBox()
        Me.LstSize = New System.Windows.Forms.CheckedListBox()
        Me.LstTagType = New System.Windows.Forms.CheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboMC = New System.Windows.Forms.ComboBox()
        Me.CboHm = New System.Windows.Forms.ComboBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CboWas = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ListBranch = New System.Windows.Forms.ListView()
        Me.ListSubProduct = New System.Windows.Forms.ListView()
        Me.ListProduct = New System.Windows.Forms.ListView()
        Me.ListParty = New System.Windows.Forms.ListView()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.ListSize = New System.Windows.Forms.ListView()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtHMPerMin = New System.Windows.Forms.TextBox()
        Me.TxtMcPerMin = New System.Windows.Forms.TextBox()
        Me.TxtWasPerMin = New System.Windows.Forms.TextBox()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.TxtToWt = New System.Windows.Forms.TextBox()
        Me.TxtFrWt = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkStockUpDate = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.ListTagType = New System.Windows.Forms.ListView()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LstParty
        '
        Me.LstParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstParty.FormattingEnabled = True
        Me.LstParty.Location = New System.Drawing.Point(87, -24)
        Me.LstParty.Name = "LstParty"
        Me.LstParty.Size = New System.Drawing.Size(483, 21)
        Me.LstParty.TabIndex = 148
        Me.LstParty.Visible = False
        '
        'LstProduct
        '
        Me.LstProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstProduct.FormattingEnabled = True
        Me.LstProduct.Location = New System.Drawing.Point(50, 14)
        Me.LstProduct.Name = "LstProduct"
        Me.LstProduct.Size = New System.Drawing.Size(520, 106)
        Me.LstProduct.TabIndex = 149
        '
        'LstSubProduct
        '
        Me.LstSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSubProduct.FormattingEnabled = True
        Me.LstSubProduct.Location = New System.Drawing.Point(50, 122)
        Me.LstSubProduct.Name = "LstSubProduct"
        Me.LstSubProduct.Size = New System.Drawing.Size(520, 140)
        Me.LstSubProduct.TabIndex = 113
        '
        'LstBranch
        '
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBranch.FormattingEnabled = True
        Me.LstBranch.Location = New System.Drawing.Point(802, 149)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(211, 140)
        Me.LstBranch.TabIndex = 144
        '
        'LstSize
        '
        Me.LstSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSize.FormattingEnabled = True
        Me.LstSize.Location = New System.Drawing.Point(802, 6)
        Me.LstSize.Name = "LstSize"
        Me.LstSize.Size = New System.Drawing.Size(211, 140)
        Me.LstSize.TabIndex = 146
        '
        'LstTagType
        '
        Me.LstTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstTagType.FormattingEnabled = True
        Me.LstTagType.Location = New System.Drawing.Point(802, 292)
        Me.LstTagType.Name = "LstTagType"
        Me.LstTagType.Size = New System.Drawing.Size(211, 89)
        Me.LstTagType.TabIndex = 151
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(224, 265)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 19)
        Me.Label2.TabIndex = 155
        Me.Label2.Text = "WAS"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboMC
        '
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(238, 329)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(68, 26)
        Me.CboMC.TabIndex = 153
        Me.CboMC.Visible = False
        '
        'CboHm
        '
        Me.CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHm.FormattingEnabled = True
        Me.CboHm.Location = New System.Drawing.Point(425, 339)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(68, 26)
        Me.CboHm.TabIndex = 154
        Me.CboHm.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdSave.Location = New System.Drawing.Point(99, 6)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(92, 26)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CboWas
        '
        Me.CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWas.FormattingEnabled = True
        Me.CboWas.Location = New System.Drawing.Point(50, 329)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(68, 26)
        Me.CboWas.TabIndex = 152
        Me.CboWas.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(83, 195)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 19)
        Me.Label18.TabIndex = 150
        Me.Label18.Text = "TagType"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(403, 224)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 23)
        Me.Label17.TabIndex = 147
        Me.Label17.Text = "Branch"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(160, 161)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 19)
        Me.Label16.TabIndex = 145
        Me.Label16.Text = "Size"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Visible = False
        '
        'ListBranch
        '
        Me.ListBranch.AllowColumnReorder = True
        Me.ListBranch.AllowDrop = True
        Me.ListBranch.AutoArrange = False
        Me.ListBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBranch.BackgroundImageTiled = True
        Me.ListBranch.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBranch.ForeColor = System.Drawing.Color.Black
        Me.ListBranch.FullRowSelect = True
        Me.ListBranch.GridLines = True
        Me.ListBranch.LabelEdit = True
        Me.ListBranch.Location = New System.Drawing.Point(804, 91)
        Me.ListBranch.MultiSelect = False
        Me.ListBranch.Name = "ListBranch"
        Me.ListBranch.Size = New System.Drawing.Size(208, 100)
        Me.ListBranch.TabIndex = 146
        Me.ListBranch.UseCompatibleStateImageBehavior = False
        Me.ListBranch.View = System.Windows.Forms.View.Details
        Me.ListBranch.Visible = False
        '
        'ListSubProduct
        '
        Me.ListSubProduct.AllowColumnReorder = True
        Me.ListSubProduct.AllowDrop = True
        Me.ListSubProduct.AutoArrange = False
        Me.ListSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSubProduct.BackgroundImageTiled = True
        Me.ListSubProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSubProduct.ForeColor = System.Drawing.Color.Black
        Me.ListSubProduct.FullRowSelect = True
        Me.ListSubProduct.GridLines = True
        Me.ListSubProduct.LabelEdit = True
        Me.ListSubProduct.Location = New System.Drawing.Point(8, 162)
        Me.ListSubProduct.MultiSelect = False
        Me.ListSubProduct.Name = "ListSubProduct"
        Me.ListSubProduct.Size = New System.Drawing.Size(208, 220)
        Me.ListSubProduct.TabIndex = 145
        Me.ListSubProduct.UseCompatibleStateImageBehavior = False
        Me.ListSubProduct.View = System.Windows.Forms.View.Details
        '
        'ListProduct
        '
        Me.ListProduct.AllowColumnReorder = True
        Me.ListProduct.AllowDrop = True
        Me.ListProduct.AutoArrange = False
        Me.ListProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListProduct.BackgroundImageTiled = True
        Me.ListProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProduct.ForeColor = System.Drawing.Color.Black
        Me.ListProduct.FullRowSelect = True
        Me.ListProduct.GridLines = True
        Me.ListProduct.LabelEdit = True
        Me.ListProduct.Location = New System.Drawing.Point(8, 4)
        Me.ListProduct.MultiSelect = False
        Me.ListProduct.Name = "ListProduct"
        Me.ListProduct.Size = New System.Drawing.Size(208, 155)
        Me.ListProduct.TabIndex = 144
        Me.ListProduct.UseCompatibleStateImageBehavior = False
        Me.ListProduct.View = System.Windows.Forms.View.Details
        '
        'ListParty
        '
        Me.ListParty.AllowColumnReorder = True
        Me.ListParty.AllowDrop = True
        Me.ListParty.AutoArrange = False
        Me.ListParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListParty.BackgroundImageTiled = True
        Me.ListParty.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListParty.ForeColor = System.Drawing.Color.Black
        Me.ListParty.FullRowSelect = True
        Me.ListParty.GridLines = True
        Me.ListParty.LabelEdit = True
        Me.ListParty.Location = New System.Drawing.Point(9, 4)
        Me.ListParty.MultiSelect = False
        Me.ListParty.Name = "ListParty"
        Me.ListParty.Size = New System.Drawing.Size(208, 10)
        Me.ListParty.TabIndex = 143
        Me.ListParty.UseCompatibleStateImageBehavior = False
        Me.ListParty.View = System.Windows.Forms.View.Details
        Me.ListParty.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPcs.Location = New System.Drawing.Point(244, 302)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(65, 26)
        Me.TxtWasPcs.TabIndex = 129
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(658, 2)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(131, 25)
        Me.DataProduct.TabIndex = 141
        Me.DataProduct.Visible = False
        '
        'TxtWasFix
        '
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasFix.Location = New System.Drawing.Point(244, 302)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(65, 26)
        Me.TxtWasFix.TabIndex = 128
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ListSize
        '
        Me.ListSize.AllowColumnReorder = True
        Me.ListSize.AllowDrop = True
        Me.ListSize.AutoArrange = False
        Me.ListSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSize.BackgroundImageTiled = True
        Me.ListSize.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSize.ForeColor = System.Drawing.Color.Black
        Me.ListSize.FullRowSelect = True
        Me.ListSize.GridLines = True
        Me.ListSize.LabelEdit = True
        Me.ListSize.Location = New System.Drawing.Point(803, 126)
        Me.ListSize.MultiSelect = False
        Me.ListSize.Name = "ListSize"
        Me.ListSize.Size = New System.Drawing.Size(208, 155)
        Me.ListSize.TabIndex = 147
        Me.ListSize.UseCompatibleStateImageBehavior = False
        Me.ListSize.View = System.Windows.Forms.View.Details
        Me.ListSize.Visible = False
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(8, 397)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(1003, 282)
        Me.LstAdd.TabIndex = 142
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'TxtWasgm
        '
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasgm.Location = New System.Drawing.Point(244, 302)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(65, 26)
        Me.TxtWasgm.TabIndex = 126
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.TxtHMPerMin)
        Me.GroupBox2.Controls.Add(Me.TxtMcPerMin)
        Me.GroupBox2.Controls.Add(Me.TxtWasPerMin)
        Me.GroupBox2.Controls.Add(Me.TxtRate)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.LstParty)
        Me.GroupBox2.Controls.Add(Me.LstProduct)
        Me.GroupBox2.Controls.Add(Me.LstSubProduct)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CboMC)
        Me.GroupBox2.Controls.Add(Me.CboHm)
        Me.GroupBox2.Controls.Add(Me.CboWas)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TxtWasPcs)
        Me.GroupBox2.Controls.Add(Me.TxtWasFix)
        Me.GroupBox2.Controls.Add(Me.TxtWasPer)
        Me.GroupBox2.Controls.Add(Me.TxtWasgm)
        Me.GroupBox2.Controls.Add(Me.TxtHMpcs)
        Me.GroupBox2.Controls.Add(Me.TxtHMfix)
        Me.GroupBox2.Controls.Add(Me.TxtHMper)
        Me.GroupBox2.Controls.Add(Me.TxtHMgm)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtMCpcs)
        Me.GroupBox2.Controls.Add(Me.TxtMCfix)
        Me.GroupBox2.Controls.Add(Me.TxtMCper)
        Me.GroupBox2.Controls.Add(Me.TxtMCgm)
        Me.GroupBox2.Controls.Add(Me.TxtToWt)
        Me.GroupBox2.Controls.Add(Me.TxtFrWt)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ChkStockUpDate)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Location = New System.Drawing.Point(220, 54)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(578, 337)
        Me.GroupBox2.TabIndex = 140
        Me.GroupBox2.TabStop = False
        '
        'TxtHMPerMin
        '
        Me.TxtHMPerMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMPerMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMPerMin.Location = New System.Drawing.Point(441, 303)
        Me.TxtHMPerMin.Name = "TxtHMPerMin"
        Me.TxtHMPerMin.Size = New System.Drawing.Size(58, 26)
        Me.TxtHMPerMin.TabIndex = 164
        Me.TxtHMPerMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMcPerMin
        '
        Me.TxtMcPerMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMcPerMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMcPerMin.Location = New System.Drawing.Point(313, 303)
        Me.TxtMcPerMin.Name = "TxtMcPerMin"
        Me.TxtMcPerMin.Size = New System.Drawing.Size(58, 26)
        Me.TxtMcPerMin.TabIndex = 163
        Me.TxtMcPerMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPerMin
        '
        Me.TxtWasPerMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPerMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPerMin.Location = New System.Drawing.Point(184, 303)
        Me.TxtWasPerMin.Name = "TxtWasPerMin"
        Me.TxtWasPerMin.Size = New System.Drawing.Size(58, 26)
        Me.TxtWasPerMin.TabIndex = 162
        Me.TxtWasPerMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(425, 208)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(68, 26)
        Me.TxtRate.TabIndex = 160
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRate.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(95, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 19)
        Me.Label5.TabIndex = 159
        Me.Label5.Text = "Weight"
        Me.Label5.Visible = False
        '
        'TxtWasPer
        '
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPer.Location = New System.Drawing.Point(244, 302)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(65, 26)
        Me.TxtWasPer.TabIndex = 127
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMpcs.Location = New System.Drawing.Point(500, 303)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(65, 26)
        Me.TxtHMpcs.TabIndex = 125
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMfix
        '
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMfix.Location = New System.Drawing.Point(500, 303)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(65, 26)
        Me.TxtHMfix.TabIndex = 124
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMper
        '
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMper.Location = New System.Drawing.Point(500, 303)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(65, 26)
        Me.TxtHMper.TabIndex = 123
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMgm
        '
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMgm.Location = New System.Drawing.Point(500, 303)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(65, 26)
        Me.TxtHMgm.TabIndex = 122
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(122, 265)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 19)
        Me.Label7.TabIndex = 120
        Me.Label7.Text = "TO"
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCpcs.Location = New System.Drawing.Point(372, 302)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(65, 26)
        Me.TxtMCpcs.TabIndex = 121
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCfix
        '
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCfix.Location = New System.Drawing.Point(372, 302)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(65, 26)
        Me.TxtMCfix.TabIndex = 120
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCper
        '
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCper.Location = New System.Drawing.Point(372, 302)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(65, 26)
        Me.TxtMCper.TabIndex = 119
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCgm
        '
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCgm.Location = New System.Drawing.Point(372, 302)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(65, 26)
        Me.TxtMCgm.TabIndex = 118
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtToWt
        '
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtToWt.Location = New System.Drawing.Point(94, 303)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(86, 26)
        Me.TxtToWt.TabIndex = 116
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtFrWt
        '
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrWt.Location = New System.Drawing.Point(6, 303)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(86, 26)
        Me.TxtFrWt.TabIndex = 115
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(-2, 122)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 19)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "SubProduct"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(-3, 14)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 19)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "Product"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, -24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Party"
        Me.Label1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(353, 265)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 19)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "MC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(481, 265)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 19)
        Me.Label4.TabIndex = 157
        Me.Label4.Text = "HM"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkStockUpDate
        '
        Me.ChkStockUpDate.AutoSize = True
        Me.ChkStockUpDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkStockUpDate.Location = New System.Drawing.Point(495, 213)
        Me.ChkStockUpDate.Name = "ChkStockUpDate"
        Me.ChkStockUpDate.Size = New System.Drawing.Size(135, 17)
        Me.ChkStockUpDate.TabIndex = 158
        Me.ChkStockUpDate.Text = "PRE STOCK CHANGE"
        Me.ChkStockUpDate.UseVisualStyleBackColor = True
        Me.ChkStockUpDate.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(22, 265)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 19)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "FROM"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(380, 212)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 19)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "RATE"
        Me.Label8.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(258, 285)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 19)
        Me.Label10.TabIndex = 166
        Me.Label10.Text = "Max"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(197, 285)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 19)
        Me.Label9.TabIndex = 165
        Me.Label9.Text = "Min"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(386, 285)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 19)
        Me.Label11.TabIndex = 168
        Me.Label11.Text = "Max"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(325, 285)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 19)
        Me.Label12.TabIndex = 167
        Me.Label12.Text = "Min"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(514, 285)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 19)
        Me.Label13.TabIndex = 170
        Me.Label13.Text = "Max"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(453, 285)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 19)
        Me.Label14.TabIndex = 169
        Me.Label14.Text = "Min"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdDelete.Location = New System.Drawing.Point(291, 6)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(92, 26)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdExit.Location = New System.Drawing.Point(483, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(92, 26)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Location = New System.Drawing.Point(220, 22)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 35)
        Me.GroupBox4.TabIndex = 139
        Me.GroupBox4.TabStop = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdView.Location = New System.Drawing.Point(387, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(92, 26)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdAdd.Location = New System.Drawing.Point(2, 6)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(93, 26)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdEdit.Location = New System.Drawing.Point(195, 6)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(92, 26)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdMain.Location = New System.Drawing.Point(50, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(43, 17)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.Button1.Location = New System.Drawing.Point(260, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(18, 12)
        Me.Button1.TabIndex = 100
        Me.Button1.Text = "&Main"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(221, 2)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(575, 20)
        Me.LblTrans.TabIndex = 138
        Me.LblTrans.Text = "Label1"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListTagType
        '
        Me.ListTagType.AllowColumnReorder = True
        Me.ListTagType.AllowDrop = True
        Me.ListTagType.AutoArrange = False
        Me.ListTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListTagType.BackgroundImageTiled = True
        Me.ListTagType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTagType.ForeColor = System.Drawing.Color.Black
        Me.ListTagType.FullRowSelect = True
        Me.ListTagType.GridLines = True
        Me.ListTagType.LabelEdit = True
        Me.ListTagType.Location = New System.Drawing.Point(803, 282)
        Me.ListTagType.MultiSelect = False
        Me.ListTagType.Name = "ListTagType"
        Me.ListTagType.Size = New System.Drawing.Size(208, 100)
        Me.ListTagType.TabIndex = 148
        Me.ListTagType.UseCompatibleStateImageBehavior = False
        Me.ListTagType.View = System.Windows.Forms.View.Details
        Me.ListTagType.Visible = False
        '
        'FrmHmchargesMinMax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.LstSize)
        Me.Controls.Add(Me.LstBranch)
        Me.Controls.Add(Me.DataProduct)
        Me.Controls.Add(Me.ListBranch)
        Me.Controls.Add(Me.ListSubProduct)
        Me.Controls.Add(Me.LstTagType)
        Me.Controls.Add(Me.ListProduct)
        Me.Controls.Add(Me.ListParty)
        Me.Controls.Add(Me.ListSize)
        Me.Controls.Add(Me.LstAdd)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.ListTagType)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmHmchargesMinMax"
        Me.Text = "HALLMARK CHARGES"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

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
End Class
