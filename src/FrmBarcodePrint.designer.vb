Partial Class FrmBarcodePrint : Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBarcodePrint))
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtEanCode = New System.Windows.Forms.TextBox()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CmbSubProduct = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblcompname = New System.Windows.Forms.Label()
        Me.lbladdress = New System.Windows.Forms.Label()
        Me.lblPKD = New System.Windows.Forms.Label()
        Me.lblMRP = New System.Windows.Forms.Label()
        Me.lblRs = New System.Windows.Forms.Label()
        Me.lbltax = New System.Windows.Forms.Label()
        Me.lblproname = New System.Windows.Forms.Label()
        Me._c1BarCode = New C1.Win.C1BarCode.C1BarCode()
        Me.lblprocode = New System.Windows.Forms.Label()
        Me.LblExpDate = New System.Windows.Forms.Label()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtMRP = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtNo_Tags = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdPrintSettings = New System.Windows.Forms.Button()
        Me.comboPaperSource = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.comboPrintResolution = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.comboPaperSize = New System.Windows.Forms.ComboBox()
        Me.DtpExpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.ComboBox()
        Me.DataSearch = New System.Windows.Forms.DataGridView()
        Me.TxtBarTagNo = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtPProName = New System.Windows.Forms.TextBox()
        Me.TxtPBarcode = New System.Windows.Forms.TextBox()
        Me.TxtPNetWt = New System.Windows.Forms.TextBox()
        Me.TxtPPacked = New System.Windows.Forms.TextBox()
        Me.TxtPBefore = New System.Windows.Forms.TextBox()
        Me.TxtPMrp = New System.Windows.Forms.TextBox()
        Me.TxtPTax = New System.Windows.Forms.TextBox()
        Me.TxtPLotNo = New System.Windows.Forms.TextBox()
        Me.TxtPProcessPacked = New System.Windows.Forms.TextBox()
        Me.TxtPPCompName = New System.Windows.Forms.TextBox()
        Me.TxtPFSSAINo = New System.Windows.Forms.TextBox()
        Me.TxtPCompAddress = New System.Windows.Forms.TextBox()
        Me.TxtPMarketed = New System.Windows.Forms.TextBox()
        Me.TxtPMarketAddress = New System.Windows.Forms.TextBox()
        Me.TxtPFeedBack = New System.Windows.Forms.TextBox()
        Me.TxtPMarketerFSSAINo = New System.Windows.Forms.TextBox()
        Me.TxtPMarketerEmail = New System.Windows.Forms.TextBox()
        Me.TxtPRemarks = New System.Windows.Forms.TextBox()
        Me.CmdPPrint = New System.Windows.Forms.Button()
        Me.TxtPNoOfPrint = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TxtPrintFormat = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmdRefresh = New System.Windows.Forms.Button()
        Me.FrameBarCode = New System.Windows.Forms.Panel()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.FrameBarCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = Global.CALRITEC.My.Resources.Resources.GodLostFocusButtonNew
        Me.Button1.Location = New System.Drawing.Point(607, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 26)
        Me.Button1.TabIndex = 170
        Me.Button1.Text = "PRINT"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'TxtEanCode
        '
        Me.TxtEanCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtEanCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEanCode.Location = New System.Drawing.Point(604, 122)
        Me.TxtEanCode.Name = "TxtEanCode"
        Me.TxtEanCode.Size = New System.Drawing.Size(76, 22)
        Me.TxtEanCode.TabIndex = 168
        Me.TxtEanCode.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.Image = Global.CALRITEC.My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdPrint.Location = New System.Drawing.Point(442, 190)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(88, 26)
        Me.cmdPrint.TabIndex = 161
        Me.cmdPrint.Text = "PRINT"
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(652, 90)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(76, 29)
        Me.TxtRate.TabIndex = 167
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(9, 26)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(87, 20)
        Me.Label21.TabIndex = 32
        Me.Label21.Text = "PRODUCT"
        '
        'CmbSubProduct
        '
        Me.CmbSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSubProduct.FormattingEnabled = True
        Me.CmbSubProduct.Location = New System.Drawing.Point(69, -29)
        Me.CmbSubProduct.Name = "CmbSubProduct"
        Me.CmbSubProduct.Size = New System.Drawing.Size(521, 28)
        Me.CmbSubProduct.TabIndex = 31
        Me.CmbSubProduct.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.LblExpDate)
        Me.Panel2.Controls.Add(Me.lblprocode)
        Me.Panel2.Controls.Add(Me._c1BarCode)
        Me.Panel2.Controls.Add(Me.lblproname)
        Me.Panel2.Controls.Add(Me.lbltax)
        Me.Panel2.Controls.Add(Me.lblRs)
        Me.Panel2.Controls.Add(Me.lblMRP)
        Me.Panel2.Controls.Add(Me.lblPKD)
        Me.Panel2.Controls.Add(Me.lbladdress)
        Me.Panel2.Controls.Add(Me.lblcompname)
        Me.Panel2.Location = New System.Drawing.Point(625, 14)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(206, 116)
        Me.Panel2.TabIndex = 33
        Me.Panel2.Visible = False
        '
        'lblcompname
        '
        Me.lblcompname.AutoSize = True
        Me.lblcompname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcompname.Location = New System.Drawing.Point(3, 4)
        Me.lblcompname.Name = "lblcompname"
        Me.lblcompname.Size = New System.Drawing.Size(156, 15)
        Me.lblcompname.TabIndex = 33
        Me.lblcompname.Text = "SAMPLE STORES"
        '
        'lbladdress
        '
        Me.lbladdress.AutoSize = True
        Me.lbladdress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbladdress.Location = New System.Drawing.Point(8, 18)
        Me.lbladdress.Name = "lbladdress"
        Me.lbladdress.Size = New System.Drawing.Size(10, 15)
        Me.lbladdress.TabIndex = 34
        Me.lbladdress.Text = " "
        '
        'lblPKD
        '
        Me.lblPKD.AutoSize = True
        Me.lblPKD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPKD.Location = New System.Drawing.Point(113, 22)
        Me.lblPKD.Name = "lblPKD"
        Me.lblPKD.Size = New System.Drawing.Size(90, 13)
        Me.lblPKD.TabIndex = 35
        Me.lblPKD.Text = "PKD 15/10/12"
        '
        'lblMRP
        '
        Me.lblMRP.AutoSize = True
        Me.lblMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMRP.Location = New System.Drawing.Point(24, 22)
        Me.lblMRP.Name = "lblMRP"
        Me.lblMRP.Size = New System.Drawing.Size(34, 13)
        Me.lblMRP.TabIndex = 36
        Me.lblMRP.Text = "MRP"
        Me.lblMRP.Visible = False
        '
        'lblRs
        '
        Me.lblRs.AutoSize = True
        Me.lblRs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRs.Location = New System.Drawing.Point(112, 97)
        Me.lblRs.Name = "lblRs"
        Me.lblRs.Size = New System.Drawing.Size(67, 16)
        Me.lblRs.TabIndex = 37
        Me.lblRs.Text = "Rs.82.00"
        '
        'lbltax
        '
        Me.lbltax.AutoSize = True
        Me.lbltax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltax.Location = New System.Drawing.Point(112, 62)
        Me.lbltax.Name = "lbltax"
        Me.lbltax.Size = New System.Drawing.Size(91, 13)
        Me.lbltax.TabIndex = 38
        Me.lbltax.Text = "INCL OF TAXS"
        '
        'lblproname
        '
        Me.lblproname.AutoSize = True
        Me.lblproname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproname.Location = New System.Drawing.Point(4, 79)
        Me.lblproname.Name = "lblproname"
        Me.lblproname.Size = New System.Drawing.Size(129, 13)
        Me.lblproname.TabIndex = 39
        Me.lblproname.Text = "THOOR DAL PRE 1 KGS"
        '
        '_c1BarCode
        '
        Me._c1BarCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me._c1BarCode.BarHeight = 30
        Me._c1BarCode.Font = New System.Drawing.Font("Bodoni MT Poster Compressed", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._c1BarCode.Location = New System.Drawing.Point(8, 44)
        Me._c1BarCode.Name = "_c1BarCode"
        Me._c1BarCode.Size = New System.Drawing.Size(106, 31)
        Me._c1BarCode.TabIndex = 255
        Me._c1BarCode.Text = "123456"
        Me._c1BarCode.Visible = False
        '
        'lblprocode
        '
        Me.lblprocode.AutoSize = True
        Me.lblprocode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprocode.Location = New System.Drawing.Point(6, 97)
        Me.lblprocode.Name = "lblprocode"
        Me.lblprocode.Size = New System.Drawing.Size(49, 15)
        Me.lblprocode.TabIndex = 256
        Me.lblprocode.Text = "123456"
        '
        'LblExpDate
        '
        Me.LblExpDate.AutoSize = True
        Me.LblExpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpDate.Location = New System.Drawing.Point(114, 42)
        Me.LblExpDate.Name = "LblExpDate"
        Me.LblExpDate.Size = New System.Drawing.Size(89, 13)
        Me.LblExpDate.TabIndex = 257
        Me.LblExpDate.Text = "EXP 15/10/12"
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(135, 79)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.ShowCheckBox = True
        Me.DtpTranDate.Size = New System.Drawing.Size(181, 27)
        Me.DtpTranDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "PKD DATE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(333, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 20)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "RATE"
        '
        'TxtMRP
        '
        Me.TxtMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMRP.Location = New System.Drawing.Point(403, 78)
        Me.TxtMRP.Name = "TxtMRP"
        Me.TxtMRP.Size = New System.Drawing.Size(181, 29)
        Me.TxtMRP.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(322, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 20)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "NO_TAG"
        '
        'TxtNo_Tags
        '
        Me.TxtNo_Tags.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNo_Tags.Location = New System.Drawing.Point(403, 135)
        Me.TxtNo_Tags.Name = "TxtNo_Tags"
        Me.TxtNo_Tags.Size = New System.Drawing.Size(181, 29)
        Me.TxtNo_Tags.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.comboPaperSize)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.comboPrintResolution)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.comboPaperSource)
        Me.Panel3.Controls.Add(Me.cmdPrintSettings)
        Me.Panel3.Location = New System.Drawing.Point(92, 242)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(412, 155)
        Me.Panel3.TabIndex = 162
        Me.Panel3.Visible = False
        '
        'cmdPrintSettings
        '
        Me.cmdPrintSettings.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintSettings.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPrintSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrintSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintSettings.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrintSettings.Image = Global.CALRITEC.My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdPrintSettings.Location = New System.Drawing.Point(172, 98)
        Me.cmdPrintSettings.Name = "cmdPrintSettings"
        Me.cmdPrintSettings.Size = New System.Drawing.Size(98, 25)
        Me.cmdPrintSettings.TabIndex = 157
        Me.cmdPrintSettings.Text = "SETTINGS"
        Me.cmdPrintSettings.UseVisualStyleBackColor = False
        '
        'comboPaperSource
        '
        Me.comboPaperSource.FormattingEnabled = True
        Me.comboPaperSource.Location = New System.Drawing.Point(111, 72)
        Me.comboPaperSource.Name = "comboPaperSource"
        Me.comboPaperSource.Size = New System.Drawing.Size(241, 21)
        Me.comboPaperSource.TabIndex = 156
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(41, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 158
        Me.Label5.Text = "Paper Size"
        '
        'comboPrintResolution
        '
        Me.comboPrintResolution.FormattingEnabled = True
        Me.comboPrintResolution.Location = New System.Drawing.Point(111, 47)
        Me.comboPrintResolution.Name = "comboPrintResolution"
        Me.comboPrintResolution.Size = New System.Drawing.Size(241, 21)
        Me.comboPrintResolution.TabIndex = 155
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(39, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 160
        Me.Label4.Text = "Source"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(40, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 159
        Me.Label6.Text = "ReSolution"
        '
        'comboPaperSize
        '
        Me.comboPaperSize.FormattingEnabled = True
        Me.comboPaperSize.Location = New System.Drawing.Point(111, 24)
        Me.comboPaperSize.Name = "comboPaperSize"
        Me.comboPaperSize.Size = New System.Drawing.Size(241, 21)
        Me.comboPaperSize.TabIndex = 154
        '
        'DtpExpDate
        '
        Me.DtpExpDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpExpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpExpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpExpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpExpDate.Location = New System.Drawing.Point(135, 136)
        Me.DtpExpDate.Name = "DtpExpDate"
        Me.DtpExpDate.ShowCheckBox = True
        Me.DtpExpDate.Size = New System.Drawing.Size(181, 27)
        Me.DtpExpDate.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(9, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 20)
        Me.Label7.TabIndex = 164
        Me.Label7.Text = "EXP DATE"
        '
        'TxtSearch
        '
        Me.TxtSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearch.FormattingEnabled = True
        Me.TxtSearch.Location = New System.Drawing.Point(135, 22)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(449, 28)
        Me.TxtSearch.TabIndex = 0
        '
        'DataSearch
        '
        Me.DataSearch.AllowUserToDeleteRows = False
        Me.DataSearch.AllowUserToResizeColumns = False
        Me.DataSearch.AllowUserToResizeRows = False
        Me.DataSearch.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSearch.Location = New System.Drawing.Point(632, 155)
        Me.DataSearch.MultiSelect = False
        Me.DataSearch.Name = "DataSearch"
        Me.DataSearch.ReadOnly = True
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSearch.RowsDefaultCellStyle = DataGridViewCellStyle21
        Me.DataSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataSearch.Size = New System.Drawing.Size(580, 325)
        Me.DataSearch.TabIndex = 165
        Me.DataSearch.Visible = False
        '
        'TxtBarTagNo
        '
        Me.TxtBarTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBarTagNo.Location = New System.Drawing.Point(72, 194)
        Me.TxtBarTagNo.Name = "TxtBarTagNo"
        Me.TxtBarTagNo.Size = New System.Drawing.Size(129, 26)
        Me.TxtBarTagNo.TabIndex = 169
        Me.TxtBarTagNo.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtBarTagNo)
        Me.Panel1.Controls.Add(Me.DataSearch)
        Me.Panel1.Controls.Add(Me.TxtSearch)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.DtpExpDate)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.TxtNo_Tags)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TxtMRP)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.DtpTranDate)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.CmbSubProduct)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.TxtRate)
        Me.Panel1.Controls.Add(Me.cmdPrint)
        Me.Panel1.Controls.Add(Me.TxtEanCode)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Location = New System.Drawing.Point(6, -8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1009, 592)
        Me.Panel1.TabIndex = 35
        '
        'TxtPProName
        '
        Me.TxtPProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPProName.Location = New System.Drawing.Point(8, 15)
        Me.TxtPProName.Name = "TxtPProName"
        Me.TxtPProName.Size = New System.Drawing.Size(996, 32)
        Me.TxtPProName.TabIndex = 0
        Me.TxtPProName.Text = "                 LOOSE PONNI BOILED RICE"
        '
        'TxtPBarcode
        '
        Me.TxtPBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPBarcode.Location = New System.Drawing.Point(8, 49)
        Me.TxtPBarcode.Name = "TxtPBarcode"
        Me.TxtPBarcode.Size = New System.Drawing.Size(996, 32)
        Me.TxtPBarcode.TabIndex = 1
        Me.TxtPBarcode.Text = "                             490201501"
        '
        'TxtPNetWt
        '
        Me.TxtPNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPNetWt.Location = New System.Drawing.Point(87, 83)
        Me.TxtPNetWt.Name = "TxtPNetWt"
        Me.TxtPNetWt.Size = New System.Drawing.Size(917, 29)
        Me.TxtPNetWt.TabIndex = 2
        Me.TxtPNetWt.Text = "25 KG"
        '
        'TxtPPacked
        '
        Me.TxtPPacked.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPPacked.Location = New System.Drawing.Point(87, 114)
        Me.TxtPPacked.Name = "TxtPPacked"
        Me.TxtPPacked.Size = New System.Drawing.Size(917, 29)
        Me.TxtPPacked.TabIndex = 3
        Me.TxtPPacked.Text = "20/08/18"
        '
        'TxtPBefore
        '
        Me.TxtPBefore.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPBefore.Location = New System.Drawing.Point(8, 145)
        Me.TxtPBefore.Name = "TxtPBefore"
        Me.TxtPBefore.Size = New System.Drawing.Size(996, 26)
        Me.TxtPBefore.TabIndex = 4
        Me.TxtPBefore.Text = "BEST BEFORE TWELVE MONTHS FROM PACKING"
        '
        'TxtPMrp
        '
        Me.TxtPMrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPMrp.Location = New System.Drawing.Point(8, 173)
        Me.TxtPMrp.Name = "TxtPMrp"
        Me.TxtPMrp.Size = New System.Drawing.Size(996, 29)
        Me.TxtPMrp.TabIndex = 5
        Me.TxtPMrp.Text = "MRP : Rs.1250.00"
        '
        'TxtPTax
        '
        Me.TxtPTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPTax.Location = New System.Drawing.Point(8, 204)
        Me.TxtPTax.Name = "TxtPTax"
        Me.TxtPTax.Size = New System.Drawing.Size(996, 26)
        Me.TxtPTax.TabIndex = 6
        Me.TxtPTax.Text = "(Incl.of all taxes)"
        '
        'TxtPLotNo
        '
        Me.TxtPLotNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPLotNo.Location = New System.Drawing.Point(8, 232)
        Me.TxtPLotNo.Name = "TxtPLotNo"
        Me.TxtPLotNo.Size = New System.Drawing.Size(996, 29)
        Me.TxtPLotNo.TabIndex = 7
        Me.TxtPLotNo.Text = "Lot No : 20/08/2018"
        '
        'TxtPProcessPacked
        '
        Me.TxtPProcessPacked.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPProcessPacked.Location = New System.Drawing.Point(8, 263)
        Me.TxtPProcessPacked.Name = "TxtPProcessPacked"
        Me.TxtPProcessPacked.Size = New System.Drawing.Size(996, 26)
        Me.TxtPProcessPacked.TabIndex = 8
        Me.TxtPProcessPacked.Text = "Processed & Packed By:"
        '
        'TxtPPCompName
        '
        Me.TxtPPCompName.Enabled = False
        Me.TxtPPCompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPPCompName.Location = New System.Drawing.Point(8, 291)
        Me.TxtPPCompName.Name = "TxtPPCompName"
        Me.TxtPPCompName.Size = New System.Drawing.Size(996, 38)
        Me.TxtPPCompName.TabIndex = 9
        Me.TxtPPCompName.Text = "SAMPLE PACKERS"
        '
        'TxtPFSSAINo
        '
        Me.TxtPFSSAINo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPFSSAINo.Location = New System.Drawing.Point(8, 331)
        Me.TxtPFSSAINo.Name = "TxtPFSSAINo"
        Me.TxtPFSSAINo.Size = New System.Drawing.Size(996, 29)
        Me.TxtPFSSAINo.TabIndex = 10
        Me.TxtPFSSAINo.Text = "FSSAI NO : 00000000000000"
        '
        'TxtPCompAddress
        '
        Me.TxtPCompAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPCompAddress.Location = New System.Drawing.Point(8, 362)
        Me.TxtPCompAddress.Name = "TxtPCompAddress"
        Me.TxtPCompAddress.Size = New System.Drawing.Size(996, 26)
        Me.TxtPCompAddress.TabIndex = 11
        Me.TxtPCompAddress.Text = "1, EXAMPLE ROAD, EXAMPLE TOWN - 000000."
        '
        'TxtPMarketed
        '
        Me.TxtPMarketed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPMarketed.Location = New System.Drawing.Point(8, 390)
        Me.TxtPMarketed.Name = "TxtPMarketed"
        Me.TxtPMarketed.Size = New System.Drawing.Size(996, 26)
        Me.TxtPMarketed.TabIndex = 12
        Me.TxtPMarketed.Text = "Marketed by:Example Marketing Co., Shed No:1/2,Example Estate"
        '
        'TxtPMarketAddress
        '
        Me.TxtPMarketAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPMarketAddress.Location = New System.Drawing.Point(8, 418)
        Me.TxtPMarketAddress.Name = "TxtPMarketAddress"
        Me.TxtPMarketAddress.Size = New System.Drawing.Size(996, 26)
        Me.TxtPMarketAddress.TabIndex = 13
        Me.TxtPMarketAddress.Text = "Warehouse,Example Lane,Example Town-000 000, Example State."
        '
        'TxtPFeedBack
        '
        Me.TxtPFeedBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPFeedBack.Location = New System.Drawing.Point(8, 446)
        Me.TxtPFeedBack.Name = "TxtPFeedBack"
        Me.TxtPFeedBack.Size = New System.Drawing.Size(996, 26)
        Me.TxtPFeedBack.TabIndex = 14
        Me.TxtPFeedBack.Text = "feedback / complaints please write to CUSTOMER MANAGER"
        '
        'TxtPMarketerFSSAINo
        '
        Me.TxtPMarketerFSSAINo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPMarketerFSSAINo.Location = New System.Drawing.Point(8, 474)
        Me.TxtPMarketerFSSAINo.Name = "TxtPMarketerFSSAINo"
        Me.TxtPMarketerFSSAINo.Size = New System.Drawing.Size(996, 26)
        Me.TxtPMarketerFSSAINo.TabIndex = 15
        Me.TxtPMarketerFSSAINo.Text = "of the marketer at the address given on the pack or FSSAI NO : 00000000000000"
        '
        'TxtPMarketerEmail
        '
        Me.TxtPMarketerEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPMarketerEmail.Location = New System.Drawing.Point(8, 502)
        Me.TxtPMarketerEmail.Name = "TxtPMarketerEmail"
        Me.TxtPMarketerEmail.Size = New System.Drawing.Size(996, 26)
        Me.TxtPMarketerEmail.TabIndex = 16
        Me.TxtPMarketerEmail.Text = "email to care@marketer.example or cell +91-00-00000000"
        '
        'TxtPRemarks
        '
        Me.TxtPRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPRemarks.Location = New System.Drawing.Point(8, 532)
        Me.TxtPRemarks.Name = "TxtPRemarks"
        Me.TxtPRemarks.Size = New System.Drawing.Size(996, 26)
        Me.TxtPRemarks.TabIndex = 17
        Me.TxtPRemarks.Text = "(STORE IN A CLEAN, DRY & HYGIENIC PLACE)"
        '
        'CmdPPrint
        '
        Me.CmdPPrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdPPrint.AutoEllipsis = True
        Me.CmdPPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPPrint.BackColor = System.Drawing.Color.Transparent
        Me.CmdPPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPPrint.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPPrint.ForeColor = System.Drawing.Color.Blue
        Me.CmdPPrint.Image = CType(resources.GetObject("CmdPPrint.Image"), System.Drawing.Image)
        Me.CmdPPrint.Location = New System.Drawing.Point(923, 564)
        Me.CmdPPrint.Name = "CmdPPrint"
        Me.CmdPPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPPrint.Size = New System.Drawing.Size(0, 29)
        Me.CmdPPrint.TabIndex = 18
        Me.CmdPPrint.Text = "PRINT"
        Me.CmdPPrint.UseVisualStyleBackColor = False
        '
        'TxtPNoOfPrint
        '
        Me.TxtPNoOfPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPNoOfPrint.Location = New System.Drawing.Point(818, 564)
        Me.TxtPNoOfPrint.Name = "TxtPNoOfPrint"
        Me.TxtPNoOfPrint.Size = New System.Drawing.Size(99, 29)
        Me.TxtPNoOfPrint.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(712, 566)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 24)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "No Of Print"
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(8, 83)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(79, 29)
        Me.TextBox1.TabIndex = 21
        Me.TextBox1.Text = "NetWt :"
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(8, 114)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(79, 29)
        Me.TextBox2.TabIndex = 22
        Me.TextBox2.Text = "PKD:"
        '
        'TxtPrintFormat
        '
        Me.TxtPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintFormat.Location = New System.Drawing.Point(127, 564)
        Me.TxtPrintFormat.Name = "TxtPrintFormat"
        Me.TxtPrintFormat.Size = New System.Drawing.Size(99, 29)
        Me.TxtPrintFormat.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(8, 566)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(111, 24)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Print Format"
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdRefresh.AutoEllipsis = True
        Me.CmdRefresh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdRefresh.BackColor = System.Drawing.Color.Transparent
        Me.CmdRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdRefresh.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRefresh.ForeColor = System.Drawing.Color.Blue
        Me.CmdRefresh.Image = CType(resources.GetObject("CmdRefresh.Image"), System.Drawing.Image)
        Me.CmdRefresh.Location = New System.Drawing.Point(232, 564)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRefresh.Size = New System.Drawing.Size(0, 29)
        Me.CmdRefresh.TabIndex = 25
        Me.CmdRefresh.Text = "REFRESH"
        Me.CmdRefresh.UseVisualStyleBackColor = False
        '
        'FrameBarCode
        '
        Me.FrameBarCode.BackColor = System.Drawing.Color.Transparent
        Me.FrameBarCode.Controls.Add(Me.CmdRefresh)
        Me.FrameBarCode.Controls.Add(Me.Label9)
        Me.FrameBarCode.Controls.Add(Me.TxtPrintFormat)
        Me.FrameBarCode.Controls.Add(Me.TextBox2)
        Me.FrameBarCode.Controls.Add(Me.TextBox1)
        Me.FrameBarCode.Controls.Add(Me.Label8)
        Me.FrameBarCode.Controls.Add(Me.TxtPNoOfPrint)
        Me.FrameBarCode.Controls.Add(Me.CmdPPrint)
        Me.FrameBarCode.Controls.Add(Me.TxtPRemarks)
        Me.FrameBarCode.Controls.Add(Me.TxtPMarketerEmail)
        Me.FrameBarCode.Controls.Add(Me.TxtPMarketerFSSAINo)
        Me.FrameBarCode.Controls.Add(Me.TxtPFeedBack)
        Me.FrameBarCode.Controls.Add(Me.TxtPMarketAddress)
        Me.FrameBarCode.Controls.Add(Me.TxtPMarketed)
        Me.FrameBarCode.Controls.Add(Me.TxtPCompAddress)
        Me.FrameBarCode.Controls.Add(Me.TxtPFSSAINo)
        Me.FrameBarCode.Controls.Add(Me.TxtPPCompName)
        Me.FrameBarCode.Controls.Add(Me.TxtPProcessPacked)
        Me.FrameBarCode.Controls.Add(Me.TxtPLotNo)
        Me.FrameBarCode.Controls.Add(Me.TxtPTax)
        Me.FrameBarCode.Controls.Add(Me.TxtPMrp)
        Me.FrameBarCode.Controls.Add(Me.TxtPBefore)
        Me.FrameBarCode.Controls.Add(Me.TxtPPacked)
        Me.FrameBarCode.Controls.Add(Me.TxtPNetWt)
        Me.FrameBarCode.Controls.Add(Me.TxtPBarcode)
        Me.FrameBarCode.Controls.Add(Me.TxtPProName)
        Me.FrameBarCode.Location = New System.Drawing.Point(-30, 36)
        Me.FrameBarCode.Name = "FrameBarCode"
        Me.FrameBarCode.Size = New System.Drawing.Size(12, 619)
        Me.FrameBarCode.TabIndex = 37
        Me.FrameBarCode.Visible = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(205, 4)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(575, 23)
        Me.LblTrans.TabIndex = 36
        Me.LblTrans.Text = "BARCODE PRINT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmBarcodePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.CALRITEC.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(594, 172)
        Me.Controls.Add(Me.FrameBarCode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblTrans)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmBarcodePrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BARCODE PRINT"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FrameBarCode.ResumeLayout(False)
        Me.FrameBarCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
