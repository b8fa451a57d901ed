<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFestivalReceipt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFestivalReceipt))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CboBank = New System.Windows.Forms.ComboBox()
        Me.TxtTotDr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtTotCr = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboColl = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DtpChqdate = New System.Windows.Forms.DateTimePicker()
        Me.TxtChqNo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtTotBal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.ComboBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CboFestival = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DataSearch = New System.Windows.Forms.DataGridView()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtOthers = New System.Windows.Forms.TextBox()
        Me.CboOthers = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtTDS = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CHKCUSTOMER = New System.Windows.Forms.CheckBox()
        Me.TxtDiscount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox()
        Me.DataColl = New System.Windows.Forms.DataGridView()
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtToAmt = New System.Windows.Forms.TextBox()
        Me.CusflxE = New System.Windows.Forms.ListView()
        Me.TxtPanNoE = New System.Windows.Forms.TextBox()
        Me.TxtCusCodeE = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CmbParty1 = New System.Windows.Forms.ComboBox()
        Me.TxtPhoneE = New System.Windows.Forms.TextBox()
        Me.TxtAdd3E = New System.Windows.Forms.TextBox()
        Me.TxtDr = New System.Windows.Forms.TextBox()
        Me.TxtCr = New System.Windows.Forms.TextBox()
        Me.FrameCustomerE = New System.Windows.Forms.GroupBox()
        Me.TxtAdd2E = New System.Windows.Forms.TextBox()
        Me.CboCityE = New System.Windows.Forms.ComboBox()
        Me.CboAreaE = New System.Windows.Forms.ComboBox()
        Me.TxtAdd1E = New System.Windows.Forms.TextBox()
        Me.TxtDoorNoE = New System.Windows.Forms.TextBox()
        Me.TxtCoE = New System.Windows.Forms.TextBox()
        Me.TxtNameE = New System.Windows.Forms.TextBox()
        Me.TxtPinCodeE = New System.Windows.Forms.TextBox()
        Me.TxtCellE = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.LblAcName = New System.Windows.Forms.Label()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfSpecial = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtFilter = New System.Windows.Forms.TextBox()
        Me.CboFilter = New System.Windows.Forms.ComboBox()
        Me.TxtFrAmt = New System.Windows.Forms.TextBox()
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.FrameColl = New System.Windows.Forms.Panel()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cbouser = New System.Windows.Forms.ComboBox()
        Me.CboNode = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.DtpView = New System.Windows.Forms.DateTimePicker()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ChkRecdBy = New System.Windows.Forms.CheckBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.LstDetails = New System.Windows.Forms.ListView()
        Me.DataBal = New System.Windows.Forms.DataGridView()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.C1FlexGrid2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.TxtBal = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.DataAll = New System.Windows.Forms.DataGridView()
        Me.LstName = New System.Windows.Forms.ListView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCustomerE.SuspendLayout()
        Me.FrameView.SuspendLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameColl.SuspendLayout()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CboBank)
        Me.GroupBox2.Controls.Add(Me.TxtTotDr)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TxtTotCr)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TxtTotal)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.LstAdd)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtRemarks)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.CboColl)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.DtpChqdate)
        Me.GroupBox2.Controls.Add(Me.TxtChqNo)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TxtAmount)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpTranDate)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.TxtTotBal)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtSearch)
        Me.GroupBox2.Controls.Add(Me.CmbParty)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.CboFestival)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(804, 195)
        Me.GroupBox2.TabIndex = 202
        Me.GroupBox2.TabStop = False
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(64, 119)
        Me.CboBank.MaxDropDownItems = 14
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(362, 28)
        Me.CboBank.TabIndex = 185
        '
        'TxtTotDr
        '
        Me.TxtTotDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDr.Enabled = False
        Me.TxtTotDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDr.Location = New System.Drawing.Point(254, 275)
        Me.TxtTotDr.Name = "TxtTotDr"
        Me.TxtTotDr.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotDr.TabIndex = 167
        Me.TxtTotDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDr.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(2, 283)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "RECEIPT"
        Me.Label2.Visible = False
        '
        'TxtTotCr
        '
        Me.TxtTotCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotCr.Enabled = False
        Me.TxtTotCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotCr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotCr.Location = New System.Drawing.Point(64, 275)
        Me.TxtTotCr.Name = "TxtTotCr"
        Me.TxtTotCr.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotCr.TabIndex = 166
        Me.TxtTotCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotCr.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(4, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 173
        Me.Label9.Text = "NAME"
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(449, 276)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(125, 26)
        Me.TxtTotal.TabIndex = 166
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotal.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(195, 284)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 169
        Me.Label1.Text = "PAYMENT"
        Me.Label1.Visible = False
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.White
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(237, 307)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(10, 10)
        Me.LstAdd.TabIndex = 165
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(383, 243)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 167
        Me.Label7.Text = "Total"
        Me.Label7.Visible = False
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRemarks.Location = New System.Drawing.Point(63, 155)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(734, 26)
        Me.TxtRemarks.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(613, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 164
        Me.Label6.Text = "TYPE"
        '
        'CboColl
        '
        Me.CboColl.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboColl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboColl.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboColl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboColl.FormattingEnabled = True
        Me.CboColl.Location = New System.Drawing.Point(667, 83)
        Me.CboColl.Name = "CboColl"
        Me.CboColl.Size = New System.Drawing.Size(131, 28)
        Me.CboColl.TabIndex = 163
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(2, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "REMARKS"
        '
        'DtpChqdate
        '
        Me.DtpChqdate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.DtpChqdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqdate.Location = New System.Drawing.Point(667, 120)
        Me.DtpChqdate.Name = "DtpChqdate"
        Me.DtpChqdate.Size = New System.Drawing.Size(131, 26)
        Me.DtpChqdate.TabIndex = 18
        '
        'TxtChqNo
        '
        Me.TxtChqNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtChqNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChqNo.Location = New System.Drawing.Point(482, 120)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(125, 26)
        Me.TxtChqNo.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(427, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "CHQ.NO"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(427, 91)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "AMOUNT"
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtAmount.Location = New System.Drawing.Point(482, 84)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 26)
        Me.TxtAmount.TabIndex = 13
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(427, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 42
        Me.Label26.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(482, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(315, 28)
        Me.CboBranch.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(4, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "DATE"
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(64, 10)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(362, 29)
        Me.DtpTranDate.TabIndex = 8
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(2, 127)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 13)
        Me.Label20.TabIndex = 186
        Me.Label20.Text = "BANK NAME"
        '
        'TxtTotBal
        '
        Me.TxtTotBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotBal.Enabled = False
        Me.TxtTotBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotBal.ForeColor = System.Drawing.Color.Red
        Me.TxtTotBal.Location = New System.Drawing.Point(355, 339)
        Me.TxtTotBal.Name = "TxtTotBal"
        Me.TxtTotBal.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotBal.TabIndex = 168
        Me.TxtTotBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(392, 283)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 171
        Me.Label4.Text = "BALANCE"
        Me.Label4.Visible = False
        '
        'TxtSearch
        '
        Me.TxtSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtSearch.FormattingEnabled = True
        Me.TxtSearch.Location = New System.Drawing.Point(64, 47)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(734, 28)
        Me.TxtSearch.TabIndex = 213
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(64, 47)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(734, 28)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 172
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(4, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 13)
        Me.Label19.TabIndex = 216
        Me.Label19.Text = "FESTIVAL"
        '
        'CboFestival
        '
        Me.CboFestival.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFestival.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboFestival.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboFestival.FormattingEnabled = True
        Me.CboFestival.Location = New System.Drawing.Point(64, 83)
        Me.CboFestival.Name = "CboFestival"
        Me.CboFestival.Size = New System.Drawing.Size(362, 28)
        Me.CboFestival.TabIndex = 215
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(605, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "CHQ.DATE"
        '
        'DataSearch
        '
        Me.DataSearch.AllowUserToDeleteRows = False
        Me.DataSearch.AllowUserToResizeColumns = False
        Me.DataSearch.AllowUserToResizeRows = False
        Me.DataSearch.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSearch.ColumnHeadersVisible = False
        Me.DataSearch.Location = New System.Drawing.Point(77, 111)
        Me.DataSearch.MultiSelect = False
        Me.DataSearch.Name = "DataSearch"
        Me.DataSearch.ReadOnly = True
        Me.DataSearch.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSearch.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataSearch.Size = New System.Drawing.Size(33, 239)
        Me.DataSearch.TabIndex = 214
        Me.DataSearch.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(13, 84)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 192
        Me.Label18.Text = "Others"
        Me.Label18.Visible = False
        '
        'TxtOthers
        '
        Me.TxtOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthers.Location = New System.Drawing.Point(66, 77)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(125, 26)
        Me.TxtOthers.TabIndex = 191
        Me.TxtOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOthers.Visible = False
        '
        'CboOthers
        '
        Me.CboOthers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOthers.FormattingEnabled = True
        Me.CboOthers.Location = New System.Drawing.Point(261, 78)
        Me.CboOthers.MaxDropDownItems = 14
        Me.CboOthers.Name = "CboOthers"
        Me.CboOthers.Size = New System.Drawing.Size(314, 24)
        Me.CboOthers.TabIndex = 189
        Me.CboOthers.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(197, 84)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 13)
        Me.Label17.TabIndex = 190
        Me.Label17.Text = "Others A/C"
        Me.Label17.Visible = False
        '
        'TxtTDS
        '
        Me.TxtTDS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTDS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTDS.Location = New System.Drawing.Point(66, 109)
        Me.TxtTDS.Name = "TxtTDS"
        Me.TxtTDS.Size = New System.Drawing.Size(125, 26)
        Me.TxtTDS.TabIndex = 187
        Me.TxtTDS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTDS.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(11, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 188
        Me.Label16.Text = "TDS"
        Me.Label16.Visible = False
        '
        'CHKCUSTOMER
        '
        Me.CHKCUSTOMER.AutoSize = True
        Me.CHKCUSTOMER.Checked = True
        Me.CHKCUSTOMER.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKCUSTOMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHKCUSTOMER.ForeColor = System.Drawing.Color.Blue
        Me.CHKCUSTOMER.Location = New System.Drawing.Point(85, 83)
        Me.CHKCUSTOMER.Name = "CHKCUSTOMER"
        Me.CHKCUSTOMER.Size = New System.Drawing.Size(104, 20)
        Me.CHKCUSTOMER.TabIndex = 178
        Me.CHKCUSTOMER.Text = "CUSTOMER"
        Me.CHKCUSTOMER.UseVisualStyleBackColor = True
        Me.CHKCUSTOMER.Visible = False
        '
        'TxtDiscount
        '
        Me.TxtDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscount.Location = New System.Drawing.Point(257, 109)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(125, 26)
        Me.TxtDiscount.TabIndex = 176
        Me.TxtDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDiscount.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(197, 116)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 177
        Me.Label15.Text = "Discount"
        Me.Label15.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(63, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Cash"
        Me.Label12.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(121, 73)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 47
        Me.CboCashCounter.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(63, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "Project"
        Me.Label13.Visible = False
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(121, 105)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(247, 23)
        Me.cboProject.TabIndex = 44
        Me.cboProject.Visible = False
        '
        'TxtSearchBillNoTo
        '
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(682, 45)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNoTo.TabIndex = 205
        '
        'DataColl
        '
        Me.DataColl.AllowUserToDeleteRows = False
        Me.DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataColl.Location = New System.Drawing.Point(7, 6)
        Me.DataColl.MultiSelect = False
        Me.DataColl.Name = "DataColl"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColl.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataColl.Size = New System.Drawing.Size(440, 195)
        Me.DataColl.TabIndex = 87
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(682, 9)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(126, 24)
        Me.DtpViewTo.TabIndex = 204
        '
        'TxtToAmt
        '
        Me.TxtToAmt.Location = New System.Drawing.Point(1036, 45)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(179, 22)
        Me.TxtToAmt.TabIndex = 203
        '
        'CusflxE
        '
        Me.CusflxE.AllowColumnReorder = True
        Me.CusflxE.AllowDrop = True
        Me.CusflxE.AutoArrange = False
        Me.CusflxE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CusflxE.BackgroundImageTiled = True
        Me.CusflxE.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CusflxE.ForeColor = System.Drawing.Color.Black
        Me.CusflxE.FullRowSelect = True
        Me.CusflxE.GridLines = True
        Me.CusflxE.LabelEdit = True
        Me.CusflxE.Location = New System.Drawing.Point(6, 11)
        Me.CusflxE.MultiSelect = False
        Me.CusflxE.Name = "CusflxE"
        Me.CusflxE.Size = New System.Drawing.Size(529, 275)
        Me.CusflxE.TabIndex = 517
        Me.CusflxE.UseCompatibleStateImageBehavior = False
        Me.CusflxE.View = System.Windows.Forms.View.Details
        Me.CusflxE.Visible = False
        '
        'TxtPanNoE
        '
        Me.TxtPanNoE.AcceptsReturn = True
        Me.TxtPanNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNoE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPanNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNoE.Location = New System.Drawing.Point(339, 496)
        Me.TxtPanNoE.MaxLength = 0
        Me.TxtPanNoE.Name = "TxtPanNoE"
        Me.TxtPanNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNoE.Size = New System.Drawing.Size(197, 26)
        Me.TxtPanNoE.TabIndex = 61
        '
        'TxtCusCodeE
        '
        Me.TxtCusCodeE.AcceptsReturn = True
        Me.TxtCusCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCodeE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCusCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCodeE.Location = New System.Drawing.Point(443, 292)
        Me.TxtCusCodeE.MaxLength = 0
        Me.TxtCusCodeE.Name = "TxtCusCodeE"
        Me.TxtCusCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCodeE.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCodeE.TabIndex = 59
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(301, 441)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(32, 16)
        Me.Label24.TabIndex = 53
        Me.Label24.Text = "City"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(174, 354)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(58, 16)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "Address"
        '
        'CmbParty1
        '
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(61, 9)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(444, 24)
        Me.CmbParty1.TabIndex = 208
        '
        'TxtPhoneE
        '
        Me.TxtPhoneE.AcceptsReturn = True
        Me.TxtPhoneE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhoneE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPhoneE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhoneE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhoneE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhoneE.Location = New System.Drawing.Point(339, 467)
        Me.TxtPhoneE.MaxLength = 0
        Me.TxtPhoneE.Name = "TxtPhoneE"
        Me.TxtPhoneE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhoneE.Size = New System.Drawing.Size(198, 26)
        Me.TxtPhoneE.TabIndex = 47
        '
        'TxtAdd3E
        '
        Me.TxtAdd3E.AcceptsReturn = True
        Me.TxtAdd3E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd3E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAdd3E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd3E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd3E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd3E.Location = New System.Drawing.Point(60, 408)
        Me.TxtAdd3E.MaxLength = 0
        Me.TxtAdd3E.Name = "TxtAdd3E"
        Me.TxtAdd3E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd3E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd3E.TabIndex = 41
        '
        'TxtDr
        '
        Me.TxtDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDr.ForeColor = System.Drawing.Color.Red
        Me.TxtDr.Location = New System.Drawing.Point(140, 278)
        Me.TxtDr.Name = "TxtDr"
        Me.TxtDr.Size = New System.Drawing.Size(133, 29)
        Me.TxtDr.TabIndex = 164
        Me.TxtDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCr
        '
        Me.TxtCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCr.ForeColor = System.Drawing.Color.Red
        Me.TxtCr.Location = New System.Drawing.Point(6, 278)
        Me.TxtCr.Name = "TxtCr"
        Me.TxtCr.Size = New System.Drawing.Size(133, 29)
        Me.TxtCr.TabIndex = 163
        Me.TxtCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameCustomerE
        '
        Me.FrameCustomerE.Controls.Add(Me.CusflxE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPanNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCusCodeE)
        Me.FrameCustomerE.Controls.Add(Me.Label24)
        Me.FrameCustomerE.Controls.Add(Me.Label25)
        Me.FrameCustomerE.Controls.Add(Me.TxtPhoneE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd3E)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd2E)
        Me.FrameCustomerE.Controls.Add(Me.CboCityE)
        Me.FrameCustomerE.Controls.Add(Me.CboAreaE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd1E)
        Me.FrameCustomerE.Controls.Add(Me.TxtDoorNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtNameE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPinCodeE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCellE)
        Me.FrameCustomerE.Controls.Add(Me.Label41)
        Me.FrameCustomerE.Controls.Add(Me.Label42)
        Me.FrameCustomerE.Controls.Add(Me.Label43)
        Me.FrameCustomerE.Controls.Add(Me.Label44)
        Me.FrameCustomerE.Controls.Add(Me.Label45)
        Me.FrameCustomerE.Controls.Add(Me.Label47)
        Me.FrameCustomerE.Controls.Add(Me.Label48)
        Me.FrameCustomerE.Controls.Add(Me.Label50)
        Me.FrameCustomerE.Controls.Add(Me.Label51)
        Me.FrameCustomerE.Controls.Add(Me.Label54)
        Me.FrameCustomerE.Controls.Add(Me.Label55)
        Me.FrameCustomerE.Location = New System.Drawing.Point(224, 76)
        Me.FrameCustomerE.Name = "FrameCustomerE"
        Me.FrameCustomerE.Size = New System.Drawing.Size(541, 531)
        Me.FrameCustomerE.TabIndex = 196
        Me.FrameCustomerE.TabStop = False
        Me.FrameCustomerE.Visible = False
        '
        'TxtAdd2E
        '
        Me.TxtAdd2E.AcceptsReturn = True
        Me.TxtAdd2E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd2E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAdd2E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd2E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd2E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd2E.Location = New System.Drawing.Point(60, 379)
        Me.TxtAdd2E.MaxLength = 0
        Me.TxtAdd2E.Name = "TxtAdd2E"
        Me.TxtAdd2E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd2E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd2E.TabIndex = 40
        '
        'CboCityE
        '
        Me.CboCityE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCityE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCityE.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCityE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCityE.Location = New System.Drawing.Point(338, 437)
        Me.CboCityE.Name = "CboCityE"
        Me.CboCityE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCityE.Size = New System.Drawing.Size(201, 30)
        Me.CboCityE.TabIndex = 44
        '
        'CboAreaE
        '
        Me.CboAreaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaE.Location = New System.Drawing.Point(60, 437)
        Me.CboAreaE.Name = "CboAreaE"
        Me.CboAreaE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaE.Size = New System.Drawing.Size(233, 27)
        Me.CboAreaE.TabIndex = 43
        '
        'TxtAdd1E
        '
        Me.TxtAdd1E.AcceptsReturn = True
        Me.TxtAdd1E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd1E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAdd1E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd1E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd1E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd1E.Location = New System.Drawing.Point(233, 350)
        Me.TxtAdd1E.MaxLength = 0
        Me.TxtAdd1E.Name = "TxtAdd1E"
        Me.TxtAdd1E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd1E.Size = New System.Drawing.Size(303, 26)
        Me.TxtAdd1E.TabIndex = 39
        '
        'TxtDoorNoE
        '
        Me.TxtDoorNoE.AcceptsReturn = True
        Me.TxtDoorNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNoE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDoorNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNoE.Location = New System.Drawing.Point(60, 350)
        Me.TxtDoorNoE.MaxLength = 0
        Me.TxtDoorNoE.Name = "TxtDoorNoE"
        Me.TxtDoorNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNoE.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNoE.TabIndex = 38
        '
        'TxtCoE
        '
        Me.TxtCoE.AcceptsReturn = True
        Me.TxtCoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCoE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCoE.Location = New System.Drawing.Point(60, 321)
        Me.TxtCoE.MaxLength = 0
        Me.TxtCoE.Name = "TxtCoE"
        Me.TxtCoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCoE.Size = New System.Drawing.Size(476, 26)
        Me.TxtCoE.TabIndex = 37
        '
        'TxtNameE
        '
        Me.TxtNameE.AcceptsReturn = True
        Me.TxtNameE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNameE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNameE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNameE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNameE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNameE.Location = New System.Drawing.Point(60, 292)
        Me.TxtNameE.MaxLength = 0
        Me.TxtNameE.Name = "TxtNameE"
        Me.TxtNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNameE.Size = New System.Drawing.Size(328, 26)
        Me.TxtNameE.TabIndex = 36
        '
        'TxtPinCodeE
        '
        Me.TxtPinCodeE.AcceptsReturn = True
        Me.TxtPinCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPinCodeE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPinCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPinCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPinCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPinCodeE.Location = New System.Drawing.Point(60, 467)
        Me.TxtPinCodeE.MaxLength = 0
        Me.TxtPinCodeE.Name = "TxtPinCodeE"
        Me.TxtPinCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPinCodeE.Size = New System.Drawing.Size(231, 26)
        Me.TxtPinCodeE.TabIndex = 45
        '
        'TxtCellE
        '
        Me.TxtCellE.AcceptsReturn = True
        Me.TxtCellE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCellE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellE.Location = New System.Drawing.Point(60, 496)
        Me.TxtCellE.MaxLength = 0
        Me.TxtCellE.Name = "TxtCellE"
        Me.TxtCellE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellE.Size = New System.Drawing.Size(231, 26)
        Me.TxtCellE.TabIndex = 42
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(3, 500)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(54, 16)
        Me.Label41.TabIndex = 55
        Me.Label41.Text = "Cell No"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(0, 472)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(60, 16)
        Me.Label42.TabIndex = 54
        Me.Label42.Text = "Pincode"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(14, 443)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(38, 16)
        Me.Label43.TabIndex = 52
        Me.Label43.Text = "Area"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(3, 355)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(59, 16)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "Door No"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(12, 296)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(45, 16)
        Me.Label45.TabIndex = 49
        Me.Label45.Text = "Name"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(25, 328)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(29, 16)
        Me.Label47.TabIndex = 48
        Me.Label47.Text = "C/o"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(-1, 384)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(65, 16)
        Me.Label48.TabIndex = 56
        Me.Label48.Text = "Address1"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(-2, 414)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(65, 16)
        Me.Label50.TabIndex = 57
        Me.Label50.Text = "Address2"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(385, 296)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(64, 16)
        Me.Label51.TabIndex = 60
        Me.Label51.Text = "CusCode"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(292, 499)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(50, 16)
        Me.Label54.TabIndex = 62
        Me.Label54.Text = "PanNo"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(294, 471)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(49, 16)
        Me.Label55.TabIndex = 58
        Me.Label55.Text = "Phone"
        '
        'LblAcName
        '
        Me.LblAcName.BackColor = System.Drawing.Color.Transparent
        Me.LblAcName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAcName.ForeColor = System.Drawing.Color.Blue
        Me.LblAcName.Location = New System.Drawing.Point(5, 335)
        Me.LblAcName.Name = "LblAcName"
        Me.LblAcName.Size = New System.Drawing.Size(410, 25)
        Me.LblAcName.TabIndex = 172
        Me.LblAcName.Text = "Festival Receipts"
        Me.LblAcName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameView.Controls.Add(Me.Label22)
        Me.FrameView.Controls.Add(Me.MsfView)
        Me.FrameView.Controls.Add(Me.MsfSpecial)
        Me.FrameView.Controls.Add(Me.TxtFilter)
        Me.FrameView.Controls.Add(Me.CboFilter)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label58)
        Me.FrameView.Controls.Add(Me.FrameColl)
        Me.FrameView.Controls.Add(Me.FrameCustomerE)
        Me.FrameView.Controls.Add(Me.C1FlexGrid1)
        Me.FrameView.Controls.Add(Me.Label57)
        Me.FrameView.Controls.Add(Me.Label60)
        Me.FrameView.Controls.Add(Me.Label61)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label63)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.Label64)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Controls.Add(Me.ChkRecdBy)
        Me.FrameView.Controls.Add(Me.ComboBox2)
        Me.FrameView.Controls.Add(Me.Label21)
        Me.FrameView.Controls.Add(Me.Label62)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(17, 224)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1223, 391)
        Me.FrameView.TabIndex = 209
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(1000, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 16)
        Me.Label22.TabIndex = 216
        Me.Label22.Text = "To"
        '
        'MsfView
        '
        Me.MsfView.AllowEditing = False
        Me.MsfView.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfView.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfView.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfView.Location = New System.Drawing.Point(3, 90)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.DefaultSize = 23
        Me.MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfView.Size = New System.Drawing.Size(1212, 292)
        Me.MsfView.StyleInfo = resources.GetString("MsfView.StyleInfo")
        Me.MsfView.TabIndex = 213
        '
        'MsfSpecial
        '
        Me.MsfSpecial.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfSpecial.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfSpecial.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfSpecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSpecial.Location = New System.Drawing.Point(3, 90)
        Me.MsfSpecial.Name = "MsfSpecial"
        Me.MsfSpecial.Rows.DefaultSize = 23
        Me.MsfSpecial.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfSpecial.Size = New System.Drawing.Size(1207, 288)
        Me.MsfSpecial.StyleInfo = resources.GetString("MsfSpecial.StyleInfo")
        Me.MsfSpecial.TabIndex = 211
        Me.MsfSpecial.Visible = False
        '
        'TxtFilter
        '
        Me.TxtFilter.Location = New System.Drawing.Point(850, 89)
        Me.TxtFilter.Name = "TxtFilter"
        Me.TxtFilter.Size = New System.Drawing.Size(98, 22)
        Me.TxtFilter.TabIndex = 210
        Me.TxtFilter.Visible = False
        '
        'CboFilter
        '
        Me.CboFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFilter.FormattingEnabled = True
        Me.CboFilter.Location = New System.Drawing.Point(874, 9)
        Me.CboFilter.Name = "CboFilter"
        Me.CboFilter.Size = New System.Drawing.Size(126, 24)
        Me.CboFilter.TabIndex = 209
        '
        'TxtFrAmt
        '
        Me.TxtFrAmt.Location = New System.Drawing.Point(874, 45)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(126, 22)
        Me.TxtFrAmt.TabIndex = 202
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(555, 45)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(0, 13)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(45, 16)
        Me.Label58.TabIndex = 199
        Me.Label58.Text = "Name"
        '
        'FrameColl
        '
        Me.FrameColl.Controls.Add(Me.DataColl)
        Me.FrameColl.Location = New System.Drawing.Point(452, 79)
        Me.FrameColl.Name = "FrameColl"
        Me.FrameColl.Size = New System.Drawing.Size(453, 205)
        Me.FrameColl.TabIndex = 197
        Me.FrameColl.Visible = False
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowEditing = False
        Me.C1FlexGrid1.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.C1FlexGrid1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGrid1.Location = New System.Drawing.Point(467, 90)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 23
        Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid1.Size = New System.Drawing.Size(501, 520)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 195
        Me.C1FlexGrid1.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(807, 91)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(37, 16)
        Me.Label57.TabIndex = 98
        Me.Label57.Text = "Filter"
        Me.Label57.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(808, 48)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(65, 16)
        Me.Label60.TabIndex = 96
        Me.Label60.Text = "Amt From"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(508, 48)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(44, 16)
        Me.Label61.TabIndex = 94
        Me.Label61.Text = "BillNo"
        '
        'cbouser
        '
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(1036, 9)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(179, 24)
        Me.cbouser.TabIndex = 91
        '
        'CboNode
        '
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(851, -39)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(97, 24)
        Me.CboNode.TabIndex = 89
        Me.CboNode.Visible = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(805, -36)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(42, 16)
        Me.Label63.TabIndex = 88
        Me.Label63.Text = "Node"
        Me.Label63.Visible = False
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(555, 9)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 87
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(808, 13)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(40, 16)
        Me.Label64.TabIndex = 92
        Me.Label64.Text = "Type"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(508, 13)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(37, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "Date"
        '
        'ChkRecdBy
        '
        Me.ChkRecdBy.AutoSize = True
        Me.ChkRecdBy.ForeColor = System.Drawing.Color.Blue
        Me.ChkRecdBy.Location = New System.Drawing.Point(61, 68)
        Me.ChkRecdBy.Name = "ChkRecdBy"
        Me.ChkRecdBy.Size = New System.Drawing.Size(176, 20)
        Me.ChkRecdBy.TabIndex = 212
        Me.ChkRecdBy.Text = "Order by Received Type"
        Me.ChkRecdBy.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(61, 44)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(444, 24)
        Me.ComboBox2.TabIndex = 215
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(0, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(55, 16)
        Me.Label21.TabIndex = 214
        Me.Label21.Text = "Festival"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(1000, 13)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(37, 16)
        Me.Label62.TabIndex = 90
        Me.Label62.Text = "User"
        '
        'LstDetails
        '
        Me.LstDetails.AllowColumnReorder = True
        Me.LstDetails.AllowDrop = True
        Me.LstDetails.AutoArrange = False
        Me.LstDetails.BackColor = System.Drawing.Color.White
        Me.LstDetails.BackgroundImageTiled = True
        Me.LstDetails.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstDetails.ForeColor = System.Drawing.Color.Black
        Me.LstDetails.FullRowSelect = True
        Me.LstDetails.GridLines = True
        Me.LstDetails.LabelEdit = True
        Me.LstDetails.Location = New System.Drawing.Point(8, 240)
        Me.LstDetails.MultiSelect = False
        Me.LstDetails.Name = "LstDetails"
        Me.LstDetails.Size = New System.Drawing.Size(413, 152)
        Me.LstDetails.TabIndex = 170
        Me.LstDetails.UseCompatibleStateImageBehavior = False
        Me.LstDetails.View = System.Windows.Forms.View.Details
        Me.LstDetails.Visible = False
        '
        'DataBal
        '
        Me.DataBal.AllowUserToDeleteRows = False
        Me.DataBal.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataBal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataBal.Location = New System.Drawing.Point(794, 16)
        Me.DataBal.Name = "DataBal"
        Me.DataBal.ReadOnly = True
        Me.DataBal.RowHeadersVisible = False
        Me.DataBal.Size = New System.Drawing.Size(193, 281)
        Me.DataBal.TabIndex = 168
        Me.DataBal.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'C1FlexGrid2
        '
        Me.C1FlexGrid2.AllowEditing = False
        Me.C1FlexGrid2.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.C1FlexGrid2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGrid2.Location = New System.Drawing.Point(428, 336)
        Me.C1FlexGrid2.Name = "C1FlexGrid2"
        Me.C1FlexGrid2.Rows.DefaultSize = 23
        Me.C1FlexGrid2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid2.Size = New System.Drawing.Size(10, 29)
        Me.C1FlexGrid2.StyleInfo = resources.GetString("C1FlexGrid2.StyleInfo")
        Me.C1FlexGrid2.TabIndex = 208
        Me.C1FlexGrid2.Visible = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(13, 639)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(963, 32)
        Me.LblHelp.TabIndex = 207
        Me.LblHelp.Text = "FESTIVAL RECEIPT"
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtBal
        '
        Me.TxtBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBal.Enabled = False
        Me.TxtBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBal.ForeColor = System.Drawing.Color.Black
        Me.TxtBal.Location = New System.Drawing.Point(274, 278)
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Size = New System.Drawing.Size(133, 29)
        Me.TxtBal.TabIndex = 165
        Me.TxtBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtBal)
        Me.GroupBox3.Controls.Add(Me.TxtDr)
        Me.GroupBox3.Controls.Add(Me.TxtCr)
        Me.GroupBox3.Controls.Add(Me.DataProduct)
        Me.GroupBox3.Location = New System.Drawing.Point(704, 445)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(254, 159)
        Me.GroupBox3.TabIndex = 205
        Me.GroupBox3.TabStop = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(-244, 13)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        Me.DataProduct.Size = New System.Drawing.Size(402, 259)
        Me.DataProduct.TabIndex = 161
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(96, 4)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(95, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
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
        Me.GroupBox4.Location = New System.Drawing.Point(116, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 33)
        Me.GroupBox4.TabIndex = 201
        Me.GroupBox4.TabStop = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(384, 4)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 25)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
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
        Me.CmdAdd.Location = New System.Drawing.Point(0, 4)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(95, 25)
        Me.CmdAdd.TabIndex = 1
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
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(192, 4)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(95, 25)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&EDIT"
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
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(288, 4)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(95, 25)
        Me.CmdDelete.TabIndex = 4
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
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(480, 4)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 25)
        Me.CmdExit.TabIndex = 6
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
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'DataAll
        '
        Me.DataAll.AllowUserToDeleteRows = False
        Me.DataAll.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataAll.Location = New System.Drawing.Point(794, 16)
        Me.DataAll.Name = "DataAll"
        Me.DataAll.ReadOnly = True
        Me.DataAll.RowHeadersVisible = False
        Me.DataAll.Size = New System.Drawing.Size(193, 281)
        Me.DataAll.TabIndex = 162
        Me.DataAll.Visible = False
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.White
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(6, 1)
        Me.LstName.MultiSelect = False
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(413, 214)
        Me.LstName.TabIndex = 139
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.LstName)
        Me.GroupBox1.Controls.Add(Me.LblAcName)
        Me.GroupBox1.Controls.Add(Me.LstDetails)
        Me.GroupBox1.Controls.Add(Me.DataBal)
        Me.GroupBox1.Controls.Add(Me.DataAll)
        Me.GroupBox1.Controls.Add(Me.CboCashCounter)
        Me.GroupBox1.Controls.Add(Me.cboProject)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.TxtOthers)
        Me.GroupBox1.Controls.Add(Me.CboOthers)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TxtTDS)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.TxtDiscount)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.CHKCUSTOMER)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(820, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 215)
        Me.GroupBox1.TabIndex = 203
        Me.GroupBox1.TabStop = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(1, -43)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1018, 29)
        Me.LblTrans.TabIndex = 204
        Me.LblTrans.Text = "                             FESTIVAL RECEIPTS"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblTrans.Visible = False
        '
        'FrmFestivalReceipt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.DataSearch)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.C1FlexGrid2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblTrans)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmFestivalReceipt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FESTIVAL RECEIPT"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCustomerE.ResumeLayout(False)
        Me.FrameCustomerE.PerformLayout()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameColl.ResumeLayout(False)
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Friend WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPhoneE As System.Windows.Forms.TextBox
    Friend WithEvents TxtAdd3E As System.Windows.Forms.TextBox
    Friend WithEvents TxtDr As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkRecdBy As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
