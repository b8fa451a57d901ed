<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAreaLineMasterJewellers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAreaLineMasterJewellers))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdRateShow = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CboDateDay = New System.Windows.Forms.ComboBox()
        Me.TxtCode = New System.Windows.Forms.TextBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboLineName = New System.Windows.Forms.ComboBox()
        Me.CboDayDate = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MsfAreaReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ChkTamil = New System.Windows.Forms.CheckBox()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ChkName = New System.Windows.Forms.CheckBox()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAreaReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdRateShow)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Location = New System.Drawing.Point(221, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 33)
        Me.GroupBox4.TabIndex = 326
        Me.GroupBox4.TabStop = False
        '
        'CmdRateShow
        '
        Me.CmdRateShow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdRateShow.AutoEllipsis = True
        Me.CmdRateShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdRateShow.BackColor = System.Drawing.Color.Transparent
        Me.CmdRateShow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdRateShow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdRateShow.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdRateShow.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdRateShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRateShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRateShow.ForeColor = System.Drawing.Color.Blue
        Me.CmdRateShow.Image = CType(resources.GetObject("CmdRateShow.Image"), System.Drawing.Image)
        Me.CmdRateShow.Location = New System.Drawing.Point(505, 8)
        Me.CmdRateShow.Name = "CmdRateShow"
        Me.CmdRateShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRateShow.Size = New System.Drawing.Size(83, 25)
        Me.CmdRateShow.TabIndex = 99
        Me.CmdRateShow.Text = "&REPORT"
        Me.CmdRateShow.UseVisualStyleBackColor = False
        Me.CmdRateShow.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdSave.Location = New System.Drawing.Point(85, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(83, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdView.Location = New System.Drawing.Point(337, 8)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(83, 25)
        Me.CmdView.TabIndex = 5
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
        Me.CmdAdd.Location = New System.Drawing.Point(1, 8)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(83, 25)
        Me.CmdAdd.TabIndex = 1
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
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(169, 8)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(83, 25)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdDelete.Location = New System.Drawing.Point(253, 8)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(83, 25)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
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
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdExit.Location = New System.Drawing.Point(422, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(83, 25)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CboDateDay)
        Me.GroupBox2.Controls.Add(Me.TxtCode)
        Me.GroupBox2.Controls.Add(Me.Msf)
        Me.GroupBox2.Controls.Add(Me.CboLineName)
        Me.GroupBox2.Controls.Add(Me.CboDayDate)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(222, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(589, 295)
        Me.GroupBox2.TabIndex = 327
        Me.GroupBox2.TabStop = False
        '
        'CboDateDay
        '
        Me.CboDateDay.BackColor = System.Drawing.Color.GhostWhite
        Me.CboDateDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDateDay.FormattingEnabled = True
        Me.CboDateDay.Location = New System.Drawing.Point(85, 16)
        Me.CboDateDay.Name = "CboDateDay"
        Me.CboDateDay.Size = New System.Drawing.Size(213, 28)
        Me.CboDateDay.TabIndex = 337
        '
        'TxtCode
        '
        Me.TxtCode.Location = New System.Drawing.Point(6, 128)
        Me.TxtCode.Name = "TxtCode"
        Me.TxtCode.Size = New System.Drawing.Size(62, 20)
        Me.TxtCode.TabIndex = 336
        Me.TxtCode.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(85, 82)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 21
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(484, 206)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 335
        '
        'CboLineName
        '
        Me.CboLineName.BackColor = System.Drawing.Color.GhostWhite
        Me.CboLineName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLineName.FormattingEnabled = True
        Me.CboLineName.Location = New System.Drawing.Point(85, 49)
        Me.CboLineName.Name = "CboLineName"
        Me.CboLineName.Size = New System.Drawing.Size(484, 28)
        Me.CboLineName.TabIndex = 0
        '
        'CboDayDate
        '
        Me.CboDayDate.BackColor = System.Drawing.Color.GhostWhite
        Me.CboDayDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDayDate.FormattingEnabled = True
        Me.CboDayDate.Location = New System.Drawing.Point(302, 16)
        Me.CboDayDate.Name = "CboDayDate"
        Me.CboDayDate.Size = New System.Drawing.Size(267, 28)
        Me.CboDayDate.TabIndex = 7
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(3, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "DAY / DATE"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "LINE NAME"
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(222, 351)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 21
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(589, 353)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 335
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'MsfAreaReport
        '
        Me.MsfAreaReport.AllowEditing = False
        Me.MsfAreaReport.BackColor = System.Drawing.Color.White
        Me.MsfAreaReport.ColumnInfo = "15,0,0,0,0,100,Columns:"
        Me.MsfAreaReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfAreaReport.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
        Me.MsfAreaReport.Location = New System.Drawing.Point(12, 352)
        Me.MsfAreaReport.Name = "MsfAreaReport"
        Me.MsfAreaReport.Rows.DefaultSize = 20
        Me.MsfAreaReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfAreaReport.Size = New System.Drawing.Size(988, 353)
        Me.MsfAreaReport.StyleInfo = resources.GetString("MsfAreaReport.StyleInfo")
        Me.MsfAreaReport.TabIndex = 336
        Me.MsfAreaReport.Visible = False
        '
        'ChkTamil
        '
        Me.ChkTamil.AutoSize = True
        Me.ChkTamil.BackColor = System.Drawing.Color.Transparent
        Me.ChkTamil.ForeColor = System.Drawing.Color.Blue
        Me.ChkTamil.Location = New System.Drawing.Point(817, 25)
        Me.ChkTamil.Name = "ChkTamil"
        Me.ChkTamil.Size = New System.Drawing.Size(58, 17)
        Me.ChkTamil.TabIndex = 337
        Me.ChkTamil.Text = "TAMIL"
        Me.ChkTamil.UseVisualStyleBackColor = False
        Me.ChkTamil.Visible = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SKPrint
        '
        '
        'ChkName
        '
        Me.ChkName.AutoSize = True
        Me.ChkName.BackColor = System.Drawing.Color.Transparent
        Me.ChkName.ForeColor = System.Drawing.Color.Blue
        Me.ChkName.Location = New System.Drawing.Point(881, 25)
        Me.ChkName.Name = "ChkName"
        Me.ChkName.Size = New System.Drawing.Size(89, 17)
        Me.ChkName.TabIndex = 338
        Me.ChkName.Text = "NAME ONLY"
        Me.ChkName.UseVisualStyleBackColor = False
        Me.ChkName.Visible = False
        '
        'FrmAreaLineMasterJewellers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.ChkName)
        Me.Controls.Add(Me.ChkTamil)
        Me.Controls.Add(Me.MsfAreaReport)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmAreaLineMasterJewellers"
        Me.Text = "AREA LINE MASTER"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAreaReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdRateShow As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CboLineName As System.Windows.Forms.ComboBox
    Friend WithEvents CboDayDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtCode As System.Windows.Forms.TextBox
    Friend WithEvents MsfAreaReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkTamil As System.Windows.Forms.CheckBox
    Friend WithEvents CboDateDay As System.Windows.Forms.ComboBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChkName As System.Windows.Forms.CheckBox

End Class
