Partial Class FrmCustomerDetailsMaster
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCustomerDetailsMaster))
        Me.LblEmail = New System.Windows.Forms.Label()
        Me.CboCity = New System.Windows.Forms.ComboBox()
        Me.CboArea = New System.Windows.Forms.ComboBox()
        Me.TxtAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtSo = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.TxtDoorNo = New System.Windows.Forms.TextBox()
        Me.TxtCo = New System.Windows.Forms.TextBox()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.chkBadDebts = New System.Windows.Forms.CheckBox()
        Me.fraCustomer = New System.Windows.Forms.GroupBox()
        Me.cusflx = New System.Windows.Forms.ListView()
        Me.DtpRemainder = New System.Windows.Forms.DateTimePicker()
        Me.DtpWeddingDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpChildDob = New System.Windows.Forms.DateTimePicker()
        Me.CboSalutationSof = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.DtpCreatedDate = New System.Windows.Forms.DateTimePicker()
        Me.CboStaff = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtRemarks1 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CboStatus = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CboFollowUp = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboCategoryS = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ChkAlreadyMember = New System.Windows.Forms.CheckBox()
        Me.CboProfile = New System.Windows.Forms.ComboBox()
        Me.ChildBirth = New System.Windows.Forms.ListView()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CboSalutationMember = New System.Windows.Forms.ComboBox()
        Me.LblWeddingDate = New System.Windows.Forms.Label()
        Me.CboSof = New System.Windows.Forms.ComboBox()
        Me.CboOccupation = New System.Windows.Forms.ComboBox()
        Me.LblChildBirthDate = New System.Windows.Forms.Label()
        Me.cbomember = New System.Windows.Forms.ComboBox()
        Me.LblOccupation = New System.Windows.Forms.Label()
        Me.lblMember = New System.Windows.Forms.Label()
        Me.TxtCustID = New System.Windows.Forms.TextBox()
        Me.FrameMember = New System.Windows.Forms.Panel()
        Me.TxtEmployeeNo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtMemberNo = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CboOrganisation = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.DtpJDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtDepositAmt = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CboClass = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GBPersonal = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox()
        Me.LblBloodGroup = New System.Windows.Forms.Label()
        Me.FrameSavProposed = New System.Windows.Forms.Panel()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboScheme = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboState = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtChildName = New System.Windows.Forms.TextBox()
        Me.LblChildName = New System.Windows.Forms.Label()
        Me.CboAreaMaster = New System.Windows.Forms.ComboBox()
        Me.ChkDelete = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboAgent = New System.Windows.Forms.ComboBox()
        Me.ChkCredit = New System.Windows.Forms.CheckBox()
        Me.cbowholesalerate = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboSalutation = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CboReligion = New System.Windows.Forms.ComboBox()
        Me.LblReligion = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.TxtPincode = New System.Windows.Forms.TextBox()
        Me.TxtPhone = New System.Windows.Forms.TextBox()
        Me.TxtCellNo = New System.Windows.Forms.TextBox()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.LblPhone = New System.Windows.Forms.Label()
        Me.LblCellNo = New System.Windows.Forms.Label()
        Me.LblPincode = New System.Windows.Forms.Label()
        Me.LblCity = New System.Windows.Forms.Label()
        Me.LblArea = New System.Windows.Forms.Label()
        Me.LblDoorNo = New System.Windows.Forms.Label()
        Me.LblAddress = New System.Windows.Forms.Label()
        Me.LblName = New System.Windows.Forms.Label()
        Me.LblCategory = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LblCo = New System.Windows.Forms.Label()
        Me.TxtPanNo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkSms = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboDistrict = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboTaluca = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtGSTNo = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtAdharNo = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ChkShNameAsc = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtAddress2 = New System.Windows.Forms.ComboBox()
        Me.TxtAddress3 = New System.Windows.Forms.ComboBox()
        Me.TxtWhatsappNo = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.fraCustomer.SuspendLayout()
        Me.FrameMember.SuspendLayout()
        Me.GBPersonal.SuspendLayout()
        Me.FrameSavProposed.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.BackColor = System.Drawing.Color.Transparent
        Me.LblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblEmail.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmail.ForeColor = System.Drawing.Color.Blue
        Me.LblEmail.Location = New System.Drawing.Point(33, 686)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblEmail.Size = New System.Drawing.Size(48, 18)
        Me.LblEmail.TabIndex = 58
        Me.LblEmail.Text = "Email"
        Me.LblEmail.Visible = False
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(149, 281)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(436, 26)
        Me.CboCity.TabIndex = 15
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(127, 656)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(456, 26)
        Me.CboArea.TabIndex = 14
        Me.CboArea.Visible = False
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(127, 13)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(456, 26)
        Me.TxtAddress1.TabIndex = 11
        Me.TxtAddress1.Visible = False
        '
        'TxtSo
        '
        Me.TxtSo.AcceptsReturn = True
        Me.TxtSo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtSo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSo.Location = New System.Drawing.Point(235, 179)
        Me.TxtSo.MaxLength = 0
        Me.TxtSo.Name = "TxtSo"
        Me.TxtSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSo.Size = New System.Drawing.Size(350, 26)
        Me.TxtSo.TabIndex = 12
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
        Me.CmdSave.Enabled = False
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(91, 2)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(89, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(127, -25)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(453, 26)
        Me.TxtDoorNo.TabIndex = 9
        Me.TxtDoorNo.Visible = False
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(127, 680)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(456, 22)
        Me.TxtCo.TabIndex = 8
        Me.TxtCo.Visible = False
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(235, 145)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(350, 26)
        Me.TxtName.TabIndex = 9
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
        Me.CmdView.Location = New System.Drawing.Point(364, 2)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(89, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'chkBadDebts
        '
        Me.chkBadDebts.BackColor = System.Drawing.Color.Transparent
        Me.chkBadDebts.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBadDebts.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBadDebts.ForeColor = System.Drawing.Color.Blue
        Me.chkBadDebts.Location = New System.Drawing.Point(891, 43)
        Me.chkBadDebts.Name = "chkBadDebts"
        Me.chkBadDebts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBadDebts.Size = New System.Drawing.Size(83, 25)
        Me.chkBadDebts.TabIndex = 10
        Me.chkBadDebts.Text = "Bad Debts"
        Me.chkBadDebts.UseVisualStyleBackColor = False
        Me.chkBadDebts.Visible = False
        '
        'fraCustomer
        '
        Me.fraCustomer.BackColor = System.Drawing.Color.Transparent
        Me.fraCustomer.Controls.Add(Me.cusflx)
        Me.fraCustomer.Controls.Add(Me.DtpRemainder)
        Me.fraCustomer.Controls.Add(Me.DtpWeddingDate)
        Me.fraCustomer.Controls.Add(Me.DtpChildDob)
        Me.fraCustomer.Controls.Add(Me.CboSalutationSof)
        Me.fraCustomer.Controls.Add(Me.Label32)
        Me.fraCustomer.Controls.Add(Me.DtpCreatedDate)
        Me.fraCustomer.Controls.Add(Me.CboStaff)
        Me.fraCustomer.Controls.Add(Me.Label31)
        Me.fraCustomer.Controls.Add(Me.TxtRemarks1)
        Me.fraCustomer.Controls.Add(Me.Label30)
        Me.fraCustomer.Controls.Add(Me.Label28)
        Me.fraCustomer.Controls.Add(Me.CboStatus)
        Me.fraCustomer.Controls.Add(Me.Label27)
        Me.fraCustomer.Controls.Add(Me.CboFollowUp)
        Me.fraCustomer.Controls.Add(Me.Label26)
        Me.fraCustomer.Controls.Add(Me.CboCategoryS)
        Me.fraCustomer.Controls.Add(Me.Label25)
        Me.fraCustomer.Controls.Add(Me.ChkAlreadyMember)
        Me.fraCustomer.Controls.Add(Me.CboProfile)
        Me.fraCustomer.Controls.Add(Me.ChildBirth)
        Me.fraCustomer.Controls.Add(Me.Label24)
        Me.fraCustomer.Controls.Add(Me.CboSalutationMember)
        Me.fraCustomer.Controls.Add(Me.LblWeddingDate)
        Me.fraCustomer.Controls.Add(Me.CboSof)
        Me.fraCustomer.Controls.Add(Me.CboOccupation)
        Me.fraCustomer.Controls.Add(Me.LblChildBirthDate)
        Me.fraCustomer.Controls.Add(Me.cbomember)
        Me.fraCustomer.Controls.Add(Me.LblOccupation)
        Me.fraCustomer.Controls.Add(Me.lblMember)
        Me.fraCustomer.Controls.Add(Me.TxtCustID)
        Me.fraCustomer.Controls.Add(Me.FrameMember)
        Me.fraCustomer.Controls.Add(Me.GBPersonal)
        Me.fraCustomer.Controls.Add(Me.FrameSavProposed)
        Me.fraCustomer.Controls.Add(Me.CboState)
        Me.fraCustomer.Controls.Add(Me.Label34)
        Me.fraCustomer.Controls.Add(Me.TxtChildName)
        Me.fraCustomer.Controls.Add(Me.LblChildName)
        Me.fraCustomer.Controls.Add(Me.CboAreaMaster)
        Me.fraCustomer.Controls.Add(Me.ChkDelete)
        Me.fraCustomer.Controls.Add(Me.Label7)
        Me.fraCustomer.Controls.Add(Me.cboAgent)
        Me.fraCustomer.Controls.Add(Me.ChkCredit)
        Me.fraCustomer.Controls.Add(Me.cbowholesalerate)
        Me.fraCustomer.Controls.Add(Me.Label4)
        Me.fraCustomer.Controls.Add(Me.CboSalutation)
        Me.fraCustomer.Controls.Add(Me.GroupBox1)
        Me.fraCustomer.Controls.Add(Me.CboReligion)
        Me.fraCustomer.Controls.Add(Me.LblReligion)
        Me.fraCustomer.Controls.Add(Me.TxtEmail)
        Me.fraCustomer.Controls.Add(Me.LblEmail)
        Me.fraCustomer.Controls.Add(Me.chkBadDebts)
        Me.fraCustomer.Controls.Add(Me.CboCity)
        Me.fraCustomer.Controls.Add(Me.CboArea)
        Me.fraCustomer.Controls.Add(Me.TxtAddress1)
        Me.fraCustomer.Controls.Add(Me.TxtDoorNo)
        Me.fraCustomer.Controls.Add(Me.TxtCo)
        Me.fraCustomer.Controls.Add(Me.TxtName)
        Me.fraCustomer.Controls.Add(Me.TxtSo)
        Me.fraCustomer.Controls.Add(Me.TxtPincode)
        Me.fraCustomer.Controls.Add(Me.TxtPhone)
        Me.fraCustomer.Controls.Add(Me.TxtCellNo)
        Me.fraCustomer.Controls.Add(Me.CboCategory)
        Me.fraCustomer.Controls.Add(Me.LblPhone)
        Me.fraCustomer.Controls.Add(Me.LblCellNo)
        Me.fraCustomer.Controls.Add(Me.LblPincode)
        Me.fraCustomer.Controls.Add(Me.LblCity)
        Me.fraCustomer.Controls.Add(Me.LblArea)
        Me.fraCustomer.Controls.Add(Me.LblDoorNo)
        Me.fraCustomer.Controls.Add(Me.LblAddress)
        Me.fraCustomer.Controls.Add(Me.LblName)
        Me.fraCustomer.Controls.Add(Me.LblCategory)
        Me.fraCustomer.Controls.Add(Me.Label15)
        Me.fraCustomer.Controls.Add(Me.LblCo)
        Me.fraCustomer.Controls.Add(Me.TxtPanNo)
        Me.fraCustomer.Controls.Add(Me.Label6)
        Me.fraCustomer.Controls.Add(Me.chkSms)
        Me.fraCustomer.Controls.Add(Me.Label5)
        Me.fraCustomer.Controls.Add(Me.CboDistrict)
        Me.fraCustomer.Controls.Add(Me.Label8)
        Me.fraCustomer.Controls.Add(Me.CboTaluca)
        Me.fraCustomer.Controls.Add(Me.Label9)
        Me.fraCustomer.Controls.Add(Me.TxtGSTNo)
        Me.fraCustomer.Controls.Add(Me.Label41)
        Me.fraCustomer.Controls.Add(Me.TxtAdharNo)
        Me.fraCustomer.Controls.Add(Me.Label40)
        Me.fraCustomer.Controls.Add(Me.ChkShNameAsc)
        Me.fraCustomer.Controls.Add(Me.Label22)
        Me.fraCustomer.Controls.Add(Me.Label14)
        Me.fraCustomer.Controls.Add(Me.TxtAddress2)
        Me.fraCustomer.Controls.Add(Me.TxtAddress3)
        Me.fraCustomer.Controls.Add(Me.TxtWhatsappNo)
        Me.fraCustomer.Controls.Add(Me.Label23)
        Me.fraCustomer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCustomer.Location = New System.Drawing.Point(9, -36)
        Me.fraCustomer.Name = "fraCustomer"
        Me.fraCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCustomer.Size = New System.Drawing.Size(1304, 679)
        Me.fraCustomer.TabIndex = 19
        Me.fraCustomer.TabStop = False
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(103, 408)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(12, 169)
        Me.cusflx.TabIndex = 35
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.Visible = False
        '
        'DtpRemainder
        '
        Me.DtpRemainder.Checked = False
        Me.DtpRemainder.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRemainder.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRemainder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRemainder.Location = New System.Drawing.Point(722, 212)
        Me.DtpRemainder.Name = "DtpRemainder"
        Me.DtpRemainder.ShowCheckBox = True
        Me.DtpRemainder.Size = New System.Drawing.Size(181, 29)
        Me.DtpRemainder.TabIndex = 362
        '
        'DtpWeddingDate
        '
        Me.DtpWeddingDate.Checked = False
        Me.DtpWeddingDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpWeddingDate.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWeddingDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpWeddingDate.Location = New System.Drawing.Point(149, 586)
        Me.DtpWeddingDate.Name = "DtpWeddingDate"
        Me.DtpWeddingDate.ShowCheckBox = True
        Me.DtpWeddingDate.Size = New System.Drawing.Size(181, 29)
        Me.DtpWeddingDate.TabIndex = 361
        '
        'DtpChildDob
        '
        Me.DtpChildDob.Checked = False
        Me.DtpChildDob.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChildDob.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChildDob.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChildDob.Location = New System.Drawing.Point(149, 552)
        Me.DtpChildDob.Name = "DtpChildDob"
        Me.DtpChildDob.ShowCheckBox = True
        Me.DtpChildDob.Size = New System.Drawing.Size(181, 29)
        Me.DtpChildDob.TabIndex = 360
        '
        'CboSalutationSof
        '
        Me.CboSalutationSof.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalutationSof.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalutationSof.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboSalutationSof.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalutationSof.Location = New System.Drawing.Point(149, 179)
        Me.CboSalutationSof.Name = "CboSalutationSof"
        Me.CboSalutationSof.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalutationSof.Size = New System.Drawing.Size(85, 26)
        Me.CboSalutationSof.TabIndex = 11
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(593, 319)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(124, 18)
        Me.Label32.TabIndex = 359
        Me.Label32.Text = "CREATED TIME"
        '
        'DtpCreatedDate
        '
        Me.DtpCreatedDate.CustomFormat = "dd/MMM/yyyy     hh:mm tt"
        Me.DtpCreatedDate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.DtpCreatedDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpCreatedDate.Location = New System.Drawing.Point(722, 315)
        Me.DtpCreatedDate.Name = "DtpCreatedDate"
        Me.DtpCreatedDate.Size = New System.Drawing.Size(491, 26)
        Me.DtpCreatedDate.TabIndex = 33
        '
        'CboStaff
        '
        Me.CboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaff.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStaff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStaff.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboStaff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboStaff.Location = New System.Drawing.Point(722, 281)
        Me.CboStaff.Name = "CboStaff"
        Me.CboStaff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboStaff.Size = New System.Drawing.Size(491, 26)
        Me.CboStaff.TabIndex = 32
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(593, 285)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(58, 18)
        Me.Label31.TabIndex = 357
        Me.Label31.Text = "STAFF"
        '
        'TxtRemarks1
        '
        Me.TxtRemarks1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TxtRemarks1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtRemarks1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtRemarks1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtRemarks1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemarks1.Location = New System.Drawing.Point(722, 247)
        Me.TxtRemarks1.Name = "TxtRemarks1"
        Me.TxtRemarks1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemarks1.Size = New System.Drawing.Size(491, 26)
        Me.TxtRemarks1.TabIndex = 31
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(593, 251)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(87, 18)
        Me.Label30.TabIndex = 355
        Me.Label30.Text = "REMARKS"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(593, 217)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(102, 18)
        Me.Label28.TabIndex = 351
        Me.Label28.Text = "REMAINDER"
        '
        'CboStatus
        '
        Me.CboStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStatus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStatus.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboStatus.Location = New System.Drawing.Point(722, 179)
        Me.CboStatus.Name = "CboStatus"
        Me.CboStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboStatus.Size = New System.Drawing.Size(491, 26)
        Me.CboStatus.TabIndex = 29
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(593, 179)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(68, 18)
        Me.Label27.TabIndex = 349
        Me.Label27.Text = "STATUS"
        '
        'CboFollowUp
        '
        Me.CboFollowUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFollowUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboFollowUp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFollowUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboFollowUp.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboFollowUp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboFollowUp.Location = New System.Drawing.Point(722, 145)
        Me.CboFollowUp.Name = "CboFollowUp"
        Me.CboFollowUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboFollowUp.Size = New System.Drawing.Size(491, 26)
        Me.CboFollowUp.TabIndex = 28
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(593, 149)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(97, 18)
        Me.Label26.TabIndex = 347
        Me.Label26.Text = "FOLLOWUP"
        '
        'CboCategoryS
        '
        Me.CboCategoryS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategoryS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategoryS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCategoryS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCategoryS.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboCategoryS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategoryS.Location = New System.Drawing.Point(722, 111)
        Me.CboCategoryS.Name = "CboCategoryS"
        Me.CboCategoryS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategoryS.Size = New System.Drawing.Size(491, 26)
        Me.CboCategoryS.TabIndex = 27
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(593, 115)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(94, 18)
        Me.Label25.TabIndex = 345
        Me.Label25.Text = "CATEGORY"
        '
        'ChkAlreadyMember
        '
        Me.ChkAlreadyMember.AutoSize = True
        Me.ChkAlreadyMember.BackColor = System.Drawing.Color.Transparent
        Me.ChkAlreadyMember.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAlreadyMember.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ChkAlreadyMember.ForeColor = System.Drawing.Color.Blue
        Me.ChkAlreadyMember.Location = New System.Drawing.Point(596, 79)
        Me.ChkAlreadyMember.Name = "ChkAlreadyMember"
        Me.ChkAlreadyMember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAlreadyMember.Size = New System.Drawing.Size(165, 22)
        Me.ChkAlreadyMember.TabIndex = 26
        Me.ChkAlreadyMember.Text = "ALREADY VISITED"
        Me.ChkAlreadyMember.UseVisualStyleBackColor = False
        '
        'CboProfile
        '
        Me.CboProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboProfile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboProfile.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboProfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboProfile.Location = New System.Drawing.Point(149, 519)
        Me.CboProfile.Name = "CboProfile"
        Me.CboProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboProfile.Size = New System.Drawing.Size(436, 26)
        Me.CboProfile.TabIndex = 23
        '
        'ChildBirth
        '
        Me.ChildBirth.AllowColumnReorder = True
        Me.ChildBirth.AllowDrop = True
        Me.ChildBirth.AutoArrange = False
        Me.ChildBirth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChildBirth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildBirth.ForeColor = System.Drawing.Color.Black
        Me.ChildBirth.FullRowSelect = True
        Me.ChildBirth.GridLines = True
        Me.ChildBirth.LabelEdit = True
        Me.ChildBirth.Location = New System.Drawing.Point(593, 417)
        Me.ChildBirth.MultiSelect = False
        Me.ChildBirth.Name = "ChildBirth"
        Me.ChildBirth.Size = New System.Drawing.Size(620, 192)
        Me.ChildBirth.TabIndex = 95
        Me.ChildBirth.UseCompatibleStateImageBehavior = False
        Me.ChildBirth.View = System.Windows.Forms.View.Details
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(3, 523)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(75, 18)
        Me.Label24.TabIndex = 100
        Me.Label24.Text = "PROFILE"
        '
        'CboSalutationMember
        '
        Me.CboSalutationMember.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalutationMember.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalutationMember.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboSalutationMember.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalutationMember.Location = New System.Drawing.Point(149, 451)
        Me.CboSalutationMember.Name = "CboSalutationMember"
        Me.CboSalutationMember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalutationMember.Size = New System.Drawing.Size(85, 26)
        Me.CboSalutationMember.TabIndex = 20
        '
        'LblWeddingDate
        '
        Me.LblWeddingDate.AutoSize = True
        Me.LblWeddingDate.BackColor = System.Drawing.Color.Transparent
        Me.LblWeddingDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWeddingDate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblWeddingDate.ForeColor = System.Drawing.Color.Blue
        Me.LblWeddingDate.Location = New System.Drawing.Point(3, 591)
        Me.LblWeddingDate.Name = "LblWeddingDate"
        Me.LblWeddingDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWeddingDate.Size = New System.Drawing.Size(130, 18)
        Me.LblWeddingDate.TabIndex = 63
        Me.LblWeddingDate.Text = "WEDDING DATE"
        '
        'CboSof
        '
        Me.CboSof.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSof.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSof.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboSof.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSof.Location = New System.Drawing.Point(3, 179)
        Me.CboSof.Name = "CboSof"
        Me.CboSof.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSof.Size = New System.Drawing.Size(144, 26)
        Me.CboSof.TabIndex = 10
        '
        'CboOccupation
        '
        Me.CboOccupation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOccupation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOccupation.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOccupation.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboOccupation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOccupation.Location = New System.Drawing.Point(149, 485)
        Me.CboOccupation.Name = "CboOccupation"
        Me.CboOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOccupation.Size = New System.Drawing.Size(436, 26)
        Me.CboOccupation.TabIndex = 22
        '
        'LblChildBirthDate
        '
        Me.LblChildBirthDate.AutoSize = True
        Me.LblChildBirthDate.BackColor = System.Drawing.Color.Transparent
        Me.LblChildBirthDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildBirthDate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblChildBirthDate.ForeColor = System.Drawing.Color.Blue
        Me.LblChildBirthDate.Location = New System.Drawing.Point(3, 557)
        Me.LblChildBirthDate.Name = "LblChildBirthDate"
        Me.LblChildBirthDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildBirthDate.Size = New System.Drawing.Size(125, 18)
        Me.LblChildBirthDate.TabIndex = 64
        Me.LblChildBirthDate.Text = "DATE OF BIRTH"
        '
        'cbomember
        '
        Me.cbomember.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbomember.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbomember.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbomember.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbomember.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cbomember.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbomember.Location = New System.Drawing.Point(149, 417)
        Me.cbomember.Name = "cbomember"
        Me.cbomember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbomember.Size = New System.Drawing.Size(436, 26)
        Me.cbomember.TabIndex = 19
        '
        'LblOccupation
        '
        Me.LblOccupation.AutoSize = True
        Me.LblOccupation.BackColor = System.Drawing.Color.Transparent
        Me.LblOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOccupation.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblOccupation.ForeColor = System.Drawing.Color.Blue
        Me.LblOccupation.Location = New System.Drawing.Point(3, 489)
        Me.LblOccupation.Name = "LblOccupation"
        Me.LblOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOccupation.Size = New System.Drawing.Size(110, 18)
        Me.LblOccupation.TabIndex = 91
        Me.LblOccupation.Text = "OCCUPATION"
        '
        'lblMember
        '
        Me.lblMember.AutoSize = True
        Me.lblMember.BackColor = System.Drawing.Color.Transparent
        Me.lblMember.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMember.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lblMember.ForeColor = System.Drawing.Color.Blue
        Me.lblMember.Location = New System.Drawing.Point(3, 421)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMember.Size = New System.Drawing.Size(135, 18)
        Me.lblMember.TabIndex = 97
        Me.lblMember.Text = "FAMILY MEMBER"
        '
        'TxtCustID
        '
        Me.TxtCustID.AcceptsReturn = True
        Me.TxtCustID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCustID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCustID.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCustID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCustID.Location = New System.Drawing.Point(677, 43)
        Me.TxtCustID.MaxLength = 0
        Me.TxtCustID.Name = "TxtCustID"
        Me.TxtCustID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCustID.Size = New System.Drawing.Size(102, 25)
        Me.TxtCustID.TabIndex = 331
        '
        'FrameMember
        '
        Me.FrameMember.Controls.Add(Me.TxtEmployeeNo)
        Me.FrameMember.Controls.Add(Me.Label21)
        Me.FrameMember.Controls.Add(Me.TxtMemberNo)
        Me.FrameMember.Controls.Add(Me.Label20)
        Me.FrameMember.Controls.Add(Me.CboOrganisation)
        Me.FrameMember.Controls.Add(Me.Label19)
        Me.FrameMember.Controls.Add(Me.DtpJDate)
        Me.FrameMember.Controls.Add(Me.TxtDepositAmt)
        Me.FrameMember.Controls.Add(Me.Label16)
        Me.FrameMember.Controls.Add(Me.CboClass)
        Me.FrameMember.Controls.Add(Me.Label17)
        Me.FrameMember.Controls.Add(Me.Label18)
        Me.FrameMember.Location = New System.Drawing.Point(1255, 178)
        Me.FrameMember.Name = "FrameMember"
        Me.FrameMember.Size = New System.Drawing.Size(332, 168)
        Me.FrameMember.TabIndex = 243
        '
        'TxtEmployeeNo
        '
        Me.TxtEmployeeNo.AcceptsReturn = True
        Me.TxtEmployeeNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmployeeNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmployeeNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmployeeNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmployeeNo.Location = New System.Drawing.Point(68, 104)
        Me.TxtEmployeeNo.MaxLength = 0
        Me.TxtEmployeeNo.Name = "TxtEmployeeNo"
        Me.TxtEmployeeNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmployeeNo.Size = New System.Drawing.Size(261, 22)
        Me.TxtEmployeeNo.TabIndex = 250
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(2, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 251
        Me.Label21.Text = "Employee No"
        '
        'TxtMemberNo
        '
        Me.TxtMemberNo.AcceptsReturn = True
        Me.TxtMemberNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMemberNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMemberNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMemberNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMemberNo.Location = New System.Drawing.Point(68, 72)
        Me.TxtMemberNo.MaxLength = 0
        Me.TxtMemberNo.Name = "TxtMemberNo"
        Me.TxtMemberNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMemberNo.Size = New System.Drawing.Size(261, 22)
        Me.TxtMemberNo.TabIndex = 248
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(2, 77)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 249
        Me.Label20.Text = "Member No"
        '
        'CboOrganisation
        '
        Me.CboOrganisation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrganisation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOrganisation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrganisation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOrganisation.Location = New System.Drawing.Point(68, 40)
        Me.CboOrganisation.Name = "CboOrganisation"
        Me.CboOrganisation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOrganisation.Size = New System.Drawing.Size(261, 22)
        Me.CboOrganisation.TabIndex = 246
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(2, 45)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(66, 13)
        Me.Label19.TabIndex = 247
        Me.Label19.Text = "Organisation"
        '
        'DtpJDate
        '
        Me.DtpJDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpJDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpJDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpJDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpJDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpJDate.Location = New System.Drawing.Point(207, 135)
        Me.DtpJDate.Name = "DtpJDate"
        Me.DtpJDate.Size = New System.Drawing.Size(122, 24)
        Me.DtpJDate.TabIndex = 243
        '
        'TxtDepositAmt
        '
        Me.TxtDepositAmt.AcceptsReturn = True
        Me.TxtDepositAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepositAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDepositAmt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepositAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDepositAmt.Location = New System.Drawing.Point(68, 136)
        Me.TxtDepositAmt.MaxLength = 0
        Me.TxtDepositAmt.Name = "TxtDepositAmt"
        Me.TxtDepositAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDepositAmt.Size = New System.Drawing.Size(87, 22)
        Me.TxtDepositAmt.TabIndex = 240
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(2, 141)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(64, 13)
        Me.Label16.TabIndex = 241
        Me.Label16.Text = "Deposit Amt"
        '
        'CboClass
        '
        Me.CboClass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboClass.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboClass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboClass.Location = New System.Drawing.Point(68, 8)
        Me.CboClass.Name = "CboClass"
        Me.CboClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboClass.Size = New System.Drawing.Size(261, 22)
        Me.CboClass.TabIndex = 238
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(2, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(32, 13)
        Me.Label17.TabIndex = 239
        Me.Label17.Text = "Class"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(156, 141)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 242
        Me.Label18.Text = "Join Date"
        '
        'GBPersonal
        '
        Me.GBPersonal.BackColor = System.Drawing.Color.Transparent
        Me.GBPersonal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GBPersonal.Controls.Add(Me.Label3)
        Me.GBPersonal.Controls.Add(Me.CboBloodGroup)
        Me.GBPersonal.Controls.Add(Me.LblBloodGroup)
        Me.GBPersonal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBPersonal.ForeColor = System.Drawing.Color.Blue
        Me.GBPersonal.Location = New System.Drawing.Point(594, 698)
        Me.GBPersonal.Name = "GBPersonal"
        Me.GBPersonal.Size = New System.Drawing.Size(332, 166)
        Me.GBPersonal.TabIndex = 97
        Me.GBPersonal.TabStop = False
        Me.GBPersonal.Text = "******************  Personal Details  ****************** ***********************************************************"
        Me.GBPersonal.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(110, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(114, 14)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Press Escape to Save"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboBloodGroup
        '
        Me.CboBloodGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBloodGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBloodGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBloodGroup.Location = New System.Drawing.Point(111, 284)
        Me.CboBloodGroup.Name = "CboBloodGroup"
        Me.CboBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBloodGroup.Size = New System.Drawing.Size(202, 24)
        Me.CboBloodGroup.TabIndex = 89
        Me.CboBloodGroup.Visible = False
        '
        'LblBloodGroup
        '
        Me.LblBloodGroup.AutoSize = True
        Me.LblBloodGroup.BackColor = System.Drawing.Color.Transparent
        Me.LblBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblBloodGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBloodGroup.ForeColor = System.Drawing.Color.Blue
        Me.LblBloodGroup.Location = New System.Drawing.Point(8, 286)
        Me.LblBloodGroup.Name = "LblBloodGroup"
        Me.LblBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblBloodGroup.Size = New System.Drawing.Size(76, 16)
        Me.LblBloodGroup.TabIndex = 94
        Me.LblBloodGroup.Text = "BloodGroup"
        Me.LblBloodGroup.Visible = False
        '
        'FrameSavProposed
        '
        Me.FrameSavProposed.Controls.Add(Me.TxtRemarks)
        Me.FrameSavProposed.Controls.Add(Me.Label13)
        Me.FrameSavProposed.Controls.Add(Me.DtpDueDate)
        Me.FrameSavProposed.Controls.Add(Me.TxtAmount)
        Me.FrameSavProposed.Controls.Add(Me.Label11)
        Me.FrameSavProposed.Controls.Add(Me.CboScheme)
        Me.FrameSavProposed.Controls.Add(Me.Label10)
        Me.FrameSavProposed.Controls.Add(Me.Label12)
        Me.FrameSavProposed.Location = New System.Drawing.Point(1255, 79)
        Me.FrameSavProposed.Name = "FrameSavProposed"
        Me.FrameSavProposed.Size = New System.Drawing.Size(332, 94)
        Me.FrameSavProposed.TabIndex = 242
        '
        'TxtRemarks
        '
        Me.TxtRemarks.AcceptsReturn = True
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemarks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemarks.Location = New System.Drawing.Point(58, 64)
        Me.TxtRemarks.MaxLength = 0
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemarks.Size = New System.Drawing.Size(271, 22)
        Me.TxtRemarks.TabIndex = 245
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(0, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 244
        Me.Label13.Text = "REMARKS"
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(205, 35)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(124, 24)
        Me.DtpDueDate.TabIndex = 243
        '
        'TxtAmount
        '
        Me.TxtAmount.AcceptsReturn = True
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAmount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAmount.Location = New System.Drawing.Point(58, 36)
        Me.TxtAmount.MaxLength = 0
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAmount.Size = New System.Drawing.Size(87, 22)
        Me.TxtAmount.TabIndex = 240
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(0, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 241
        Me.Label11.Text = "AMOUNT"
        '
        'CboScheme
        '
        Me.CboScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboScheme.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboScheme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboScheme.Location = New System.Drawing.Point(58, 8)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboScheme.Size = New System.Drawing.Size(271, 22)
        Me.CboScheme.TabIndex = 238
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 239
        Me.Label10.Text = "SCHEME"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(145, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 242
        Me.Label12.Text = "DUE DATE"
        '
        'CboState
        '
        Me.CboState.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboState.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboState.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboState.Location = New System.Drawing.Point(127, 657)
        Me.CboState.Name = "CboState"
        Me.CboState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboState.Size = New System.Drawing.Size(223, 26)
        Me.CboState.TabIndex = 236
        Me.CboState.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(3, 661)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(57, 18)
        Me.Label34.TabIndex = 237
        Me.Label34.Text = "STATE"
        Me.Label34.Visible = False
        '
        'TxtChildName
        '
        Me.TxtChildName.AcceptsReturn = True
        Me.TxtChildName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChildName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtChildName.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtChildName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChildName.Location = New System.Drawing.Point(235, 451)
        Me.TxtChildName.MaxLength = 0
        Me.TxtChildName.Name = "TxtChildName"
        Me.TxtChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtChildName.Size = New System.Drawing.Size(350, 26)
        Me.TxtChildName.TabIndex = 21
        '
        'LblChildName
        '
        Me.LblChildName.AutoSize = True
        Me.LblChildName.BackColor = System.Drawing.Color.Transparent
        Me.LblChildName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildName.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblChildName.ForeColor = System.Drawing.Color.Blue
        Me.LblChildName.Location = New System.Drawing.Point(3, 455)
        Me.LblChildName.Name = "LblChildName"
        Me.LblChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildName.Size = New System.Drawing.Size(128, 18)
        Me.LblChildName.TabIndex = 65
        Me.LblChildName.Text = "MEMBER NAME"
        '
        'CboAreaMaster
        '
        Me.CboAreaMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaMaster.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaMaster.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaMaster.Location = New System.Drawing.Point(127, 736)
        Me.CboAreaMaster.Name = "CboAreaMaster"
        Me.CboAreaMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaMaster.Size = New System.Drawing.Size(456, 24)
        Me.CboAreaMaster.TabIndex = 219
        Me.CboAreaMaster.Visible = False
        '
        'ChkDelete
        '
        Me.ChkDelete.AutoSize = True
        Me.ChkDelete.BackColor = System.Drawing.Color.Transparent
        Me.ChkDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDelete.ForeColor = System.Drawing.Color.Blue
        Me.ChkDelete.Location = New System.Drawing.Point(593, 46)
        Me.ChkDelete.Name = "ChkDelete"
        Me.ChkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDelete.Size = New System.Drawing.Size(86, 18)
        Me.ChkDelete.TabIndex = 218
        Me.ChkDelete.Text = "With Deleted"
        Me.ChkDelete.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(35, 794)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(76, 18)
        Me.Label7.TabIndex = 194
        Me.Label7.Text = "Introducer"
        Me.Label7.Visible = False
        '
        'cboAgent
        '
        Me.cboAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAgent.FormattingEnabled = True
        Me.cboAgent.Location = New System.Drawing.Point(127, 792)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Size = New System.Drawing.Size(456, 23)
        Me.cboAgent.TabIndex = 193
        Me.cboAgent.Visible = False
        '
        'ChkCredit
        '
        Me.ChkCredit.AutoSize = True
        Me.ChkCredit.ForeColor = System.Drawing.Color.Blue
        Me.ChkCredit.Location = New System.Drawing.Point(509, 850)
        Me.ChkCredit.Name = "ChkCredit"
        Me.ChkCredit.Size = New System.Drawing.Size(84, 18)
        Me.ChkCredit.TabIndex = 112
        Me.ChkCredit.Text = "Credit Allow"
        Me.ChkCredit.UseVisualStyleBackColor = True
        Me.ChkCredit.Visible = False
        '
        'cbowholesalerate
        '
        Me.cbowholesalerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbowholesalerate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbowholesalerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbowholesalerate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbowholesalerate.Location = New System.Drawing.Point(127, 847)
        Me.cbowholesalerate.Name = "cbowholesalerate"
        Me.cbowholesalerate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbowholesalerate.Size = New System.Drawing.Size(372, 24)
        Me.cbowholesalerate.TabIndex = 110
        Me.cbowholesalerate.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(33, 850)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "Others"
        Me.Label4.Visible = False
        '
        'CboSalutation
        '
        Me.CboSalutation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalutation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalutation.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboSalutation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalutation.Location = New System.Drawing.Point(149, 145)
        Me.CboSalutation.Name = "CboSalutation"
        Me.CboSalutation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalutation.Size = New System.Drawing.Size(85, 26)
        Me.CboSalutation.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.cmdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(550, 28)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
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
        Me.CmdAdd.Location = New System.Drawing.Point(0, 2)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(89, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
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
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(182, 2)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(89, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(273, 2)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(89, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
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
        Me.CmdExit.Location = New System.Drawing.Point(455, 2)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(93, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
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
        Me.cmdMain.Location = New System.Drawing.Point(53, 25)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(18, 10)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CboReligion
        '
        Me.CboReligion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboReligion.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboReligion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboReligion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboReligion.Location = New System.Drawing.Point(127, 819)
        Me.CboReligion.Name = "CboReligion"
        Me.CboReligion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboReligion.Size = New System.Drawing.Size(372, 24)
        Me.CboReligion.TabIndex = 22
        Me.CboReligion.Visible = False
        '
        'LblReligion
        '
        Me.LblReligion.AutoSize = True
        Me.LblReligion.BackColor = System.Drawing.Color.Transparent
        Me.LblReligion.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblReligion.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReligion.ForeColor = System.Drawing.Color.Blue
        Me.LblReligion.Location = New System.Drawing.Point(33, 822)
        Me.LblReligion.Name = "LblReligion"
        Me.LblReligion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblReligion.Size = New System.Drawing.Size(65, 18)
        Me.LblReligion.TabIndex = 67
        Me.LblReligion.Text = "Religion"
        Me.LblReligion.Visible = False
        '
        'TxtEmail
        '
        Me.TxtEmail.AcceptsReturn = True
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmail.Location = New System.Drawing.Point(127, 684)
        Me.TxtEmail.MaxLength = 0
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmail.Size = New System.Drawing.Size(456, 22)
        Me.TxtEmail.TabIndex = 18
        Me.TxtEmail.Visible = False
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(149, 383)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(436, 26)
        Me.TxtPincode.TabIndex = 18
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(337, 681)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(223, 22)
        Me.TxtPhone.TabIndex = 15
        Me.TxtPhone.Visible = False
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(149, 77)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(436, 26)
        Me.TxtCellNo.TabIndex = 6
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(127, 764)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(456, 24)
        Me.CboCategory.TabIndex = 19
        Me.CboCategory.Visible = False
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.BackColor = System.Drawing.Color.Transparent
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPhone.ForeColor = System.Drawing.Color.Blue
        Me.LblPhone.Location = New System.Drawing.Point(278, 683)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(53, 18)
        Me.LblPhone.TabIndex = 30
        Me.LblPhone.Text = "Phone"
        Me.LblPhone.Visible = False
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(3, 81)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(75, 18)
        Me.LblCellNo.TabIndex = 29
        Me.LblCellNo.Text = "CELL NO"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(3, 387)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(80, 18)
        Me.LblPincode.TabIndex = 28
        Me.LblPincode.Text = "PINCODE"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(3, 285)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(41, 18)
        Me.LblCity.TabIndex = 27
        Me.LblCity.Text = "CITY"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(3, 660)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(52, 18)
        Me.LblArea.TabIndex = 26
        Me.LblArea.Text = "AREA"
        Me.LblArea.Visible = False
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(3, -21)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(78, 18)
        Me.LblDoorNo.TabIndex = 25
        Me.LblDoorNo.Text = "DOORNO"
        Me.LblDoorNo.Visible = False
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(3, 17)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(87, 18)
        Me.LblAddress.TabIndex = 24
        Me.LblAddress.Text = "ADDRESS"
        Me.LblAddress.Visible = False
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.BackColor = System.Drawing.Color.Transparent
        Me.LblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblName.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.LblName.ForeColor = System.Drawing.Color.Blue
        Me.LblName.Location = New System.Drawing.Point(3, 149)
        Me.LblName.Name = "LblName"
        Me.LblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblName.Size = New System.Drawing.Size(54, 18)
        Me.LblName.TabIndex = 22
        Me.LblName.Text = "NAME"
        '
        'LblCategory
        '
        Me.LblCategory.AutoSize = True
        Me.LblCategory.BackColor = System.Drawing.Color.Transparent
        Me.LblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCategory.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCategory.ForeColor = System.Drawing.Color.Blue
        Me.LblCategory.Location = New System.Drawing.Point(32, 767)
        Me.LblCategory.Name = "LblCategory"
        Me.LblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCategory.Size = New System.Drawing.Size(72, 18)
        Me.LblCategory.TabIndex = 21
        Me.LblCategory.Text = "Category"
        Me.LblCategory.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Aquamarine
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(10, 680)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(762, 29)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Created by Sample Vendor Contact : Cellno 5550100000"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(33, 682)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(33, 18)
        Me.LblCo.TabIndex = 19
        Me.LblCo.Text = "C/o"
        Me.LblCo.Visible = False
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(352, 714)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(150, 22)
        Me.TxtPanNo.TabIndex = 107
        Me.TxtPanNo.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(290, 716)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 18)
        Me.Label6.TabIndex = 108
        Me.Label6.Text = "PanNo"
        Me.Label6.Visible = False
        '
        'chkSms
        '
        Me.chkSms.AutoSize = True
        Me.chkSms.Checked = True
        Me.chkSms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSms.ForeColor = System.Drawing.Color.Blue
        Me.chkSms.Location = New System.Drawing.Point(506, 822)
        Me.chkSms.Name = "chkSms"
        Me.chkSms.Size = New System.Drawing.Size(76, 18)
        Me.chkSms.TabIndex = 109
        Me.chkSms.Text = "Send SMS"
        Me.chkSms.UseVisualStyleBackColor = True
        Me.chkSms.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(33, 739)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 18)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "AreaCode"
        Me.Label5.Visible = False
        '
        'CboDistrict
        '
        Me.CboDistrict.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDistrict.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDistrict.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboDistrict.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDistrict.Location = New System.Drawing.Point(149, 349)
        Me.CboDistrict.Name = "CboDistrict"
        Me.CboDistrict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDistrict.Size = New System.Drawing.Size(436, 26)
        Me.CboDistrict.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 353)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(78, 18)
        Me.Label8.TabIndex = 239
        Me.Label8.Text = "DISTRICT"
        '
        'CboTaluca
        '
        Me.CboTaluca.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaluca.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboTaluca.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CboTaluca.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboTaluca.Location = New System.Drawing.Point(149, 315)
        Me.CboTaluca.Name = "CboTaluca"
        Me.CboTaluca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboTaluca.Size = New System.Drawing.Size(436, 26)
        Me.CboTaluca.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(3, 319)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(70, 18)
        Me.Label9.TabIndex = 241
        Me.Label9.Text = "TALUCA"
        '
        'TxtGSTNo
        '
        Me.TxtGSTNo.AcceptsReturn = True
        Me.TxtGSTNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGSTNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGSTNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGSTNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGSTNo.Location = New System.Drawing.Point(360, 710)
        Me.TxtGSTNo.MaxLength = 0
        Me.TxtGSTNo.Name = "TxtGSTNo"
        Me.TxtGSTNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGSTNo.Size = New System.Drawing.Size(223, 22)
        Me.TxtGSTNo.TabIndex = 327
        Me.TxtGSTNo.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(301, 1004)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(64, 18)
        Me.Label41.TabIndex = 329
        Me.Label41.Text = "GST No"
        Me.Label41.Visible = False
        '
        'TxtAdharNo
        '
        Me.TxtAdharNo.AcceptsReturn = True
        Me.TxtAdharNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdharNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdharNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdharNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdharNo.Location = New System.Drawing.Point(127, 710)
        Me.TxtAdharNo.MaxLength = 0
        Me.TxtAdharNo.Name = "TxtAdharNo"
        Me.TxtAdharNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdharNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtAdharNo.TabIndex = 326
        Me.TxtAdharNo.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(33, 712)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(83, 18)
        Me.Label40.TabIndex = 328
        Me.Label40.Text = "Aadhar No"
        Me.Label40.Visible = False
        '
        'ChkShNameAsc
        '
        Me.ChkShNameAsc.AutoSize = True
        Me.ChkShNameAsc.BackColor = System.Drawing.Color.Transparent
        Me.ChkShNameAsc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShNameAsc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShNameAsc.ForeColor = System.Drawing.Color.Blue
        Me.ChkShNameAsc.Location = New System.Drawing.Point(781, 46)
        Me.ChkShNameAsc.Name = "ChkShNameAsc"
        Me.ChkShNameAsc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkShNameAsc.Size = New System.Drawing.Size(104, 18)
        Me.ChkShNameAsc.TabIndex = 330
        Me.ChkShNameAsc.Text = "Short Name Asc"
        Me.ChkShNameAsc.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(3, 251)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(70, 18)
        Me.Label22.TabIndex = 333
        Me.Label22.Text = "STREEY"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(3, 217)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(101, 18)
        Me.Label14.TabIndex = 332
        Me.Label14.Text = "LAND MARK"
        '
        'TxtAddress2
        '
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(149, 213)
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(436, 26)
        Me.TxtAddress2.TabIndex = 13
        '
        'TxtAddress3
        '
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(149, 247)
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(436, 26)
        Me.TxtAddress3.TabIndex = 14
        '
        'TxtWhatsappNo
        '
        Me.TxtWhatsappNo.AcceptsReturn = True
        Me.TxtWhatsappNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWhatsappNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtWhatsappNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TxtWhatsappNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtWhatsappNo.Location = New System.Drawing.Point(149, 111)
        Me.TxtWhatsappNo.MaxLength = 0
        Me.TxtWhatsappNo.Name = "TxtWhatsappNo"
        Me.TxtWhatsappNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtWhatsappNo.Size = New System.Drawing.Size(436, 26)
        Me.TxtWhatsappNo.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(3, 115)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(124, 18)
        Me.Label23.TabIndex = 337
        Me.Label23.Text = "WHATSAPP NO"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmCustomerDetailsMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 612)
        Me.Controls.Add(Me.fraCustomer)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmCustomerDetailsMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER MASTER"
        Me.fraCustomer.ResumeLayout(False)
        Me.fraCustomer.PerformLayout()
        Me.FrameMember.ResumeLayout(False)
        Me.FrameMember.PerformLayout()
        Me.GBPersonal.ResumeLayout(False)
        Me.GBPersonal.PerformLayout()
        Me.FrameSavProposed.ResumeLayout(False)
        Me.FrameSavProposed.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
