<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RepBranchIssueReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RepBranchIssueReport))
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdFindIcon = New System.Windows.Forms.Button()
        Me.CmdFirstPageIcon = New System.Windows.Forms.Button()
        Me.CmdPrintIcon = New System.Windows.Forms.Button()
        Me.CmdPreviousPageIcon = New System.Windows.Forms.Button()
        Me.CmdNextPageIcon = New System.Windows.Forms.Button()
        Me.AxCrystalActiveXReportViewer1 = New AxCrystalActiveXReportViewerLib105.AxCrystalActiveXReportViewer()
        Me.CmdReport = New System.Windows.Forms.Button()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CmdLastPageIcon = New System.Windows.Forms.Button()
        Me.LblMeterial = New System.Windows.Forms.Label()
        Me.LblVehicle = New System.Windows.Forms.Label()
        Me.LblSite = New System.Windows.Forms.Label()
        Me.LblDate = New System.Windows.Forms.Label()
        Me.LblReportName = New System.Windows.Forms.Label()
        Me.LblHead = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        CType(Me.AxCrystalActiveXReportViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdSave
        '
        Me.CmdSave.BackgroundImage = My.Resources.Resources.Save
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Navy
        Me.CmdSave.Location = New System.Drawing.Point(273, 93)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(25, 22)
        Me.CmdSave.TabIndex = 395
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'CmdFindIcon
        '
        Me.CmdFindIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.CmdFindIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdFindIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFindIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdFindIcon.Location = New System.Drawing.Point(553, 84)
        Me.CmdFindIcon.Name = "CmdFindIcon"
        Me.CmdFindIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdFindIcon.TabIndex = 394
        Me.CmdFindIcon.UseVisualStyleBackColor = True
        Me.CmdFindIcon.Visible = False
        '
        'CmdFirstPageIcon
        '
        Me.CmdFirstPageIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdFirstPageIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFirstPageIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdFirstPageIcon.Location = New System.Drawing.Point(95, 106)
        Me.CmdFirstPageIcon.Name = "CmdFirstPageIcon"
        Me.CmdFirstPageIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdFirstPageIcon.TabIndex = 393
        Me.CmdFirstPageIcon.Text = "|<"
        Me.CmdFirstPageIcon.UseVisualStyleBackColor = True
        '
        'CmdPrintIcon
        '
        Me.CmdPrintIcon.BackgroundImage = My.Resources.Resources.Print
        Me.CmdPrintIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPrintIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdPrintIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrintIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdPrintIcon.Location = New System.Drawing.Point(28, 84)
        Me.CmdPrintIcon.Name = "CmdPrintIcon"
        Me.CmdPrintIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdPrintIcon.TabIndex = 392
        Me.CmdPrintIcon.UseVisualStyleBackColor = True
        '
        'CmdPreviousPageIcon
        '
        Me.CmdPreviousPageIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdPreviousPageIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPreviousPageIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdPreviousPageIcon.Location = New System.Drawing.Point(126, 106)
        Me.CmdPreviousPageIcon.Name = "CmdPreviousPageIcon"
        Me.CmdPreviousPageIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdPreviousPageIcon.TabIndex = 391
        Me.CmdPreviousPageIcon.Text = "<"
        Me.CmdPreviousPageIcon.UseVisualStyleBackColor = True
        '
        'CmdNextPageIcon
        '
        Me.CmdNextPageIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdNextPageIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNextPageIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdNextPageIcon.Location = New System.Drawing.Point(189, 106)
        Me.CmdNextPageIcon.Name = "CmdNextPageIcon"
        Me.CmdNextPageIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdNextPageIcon.TabIndex = 390
        Me.CmdNextPageIcon.Text = ">"
        Me.CmdNextPageIcon.UseVisualStyleBackColor = True
        '
        'AxCrystalActiveXReportViewer1
        '
        Me.AxCrystalActiveXReportViewer1.Enabled = True
        Me.AxCrystalActiveXReportViewer1.Location = New System.Drawing.Point(0, 37)
        Me.AxCrystalActiveXReportViewer1.Name = "AxCrystalActiveXReportViewer1"
        Me.AxCrystalActiveXReportViewer1.OcxState = CType(resources.GetObject("AxCrystalActiveXReportViewer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxCrystalActiveXReportViewer1.Size = New System.Drawing.Size(1016, 690)
        Me.AxCrystalActiveXReportViewer1.TabIndex = 388
        '
        'CmdReport
        '
        Me.CmdReport.Location = New System.Drawing.Point(574, 265)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.Size = New System.Drawing.Size(75, 23)
        Me.CmdReport.TabIndex = 387
        Me.CmdReport.Text = "Report"
        Me.CmdReport.UseVisualStyleBackColor = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'CmdLastPageIcon
        '
        Me.CmdLastPageIcon.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdLastPageIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLastPageIcon.ForeColor = System.Drawing.Color.Navy
        Me.CmdLastPageIcon.Location = New System.Drawing.Point(120, 43)
        Me.CmdLastPageIcon.Name = "CmdLastPageIcon"
        Me.CmdLastPageIcon.Size = New System.Drawing.Size(25, 22)
        Me.CmdLastPageIcon.TabIndex = 389
        Me.CmdLastPageIcon.Text = ">|"
        Me.CmdLastPageIcon.UseVisualStyleBackColor = True
        '
        'LblMeterial
        '
        Me.LblMeterial.BackColor = System.Drawing.Color.Yellow
        Me.LblMeterial.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMeterial.ForeColor = System.Drawing.Color.Blue
        Me.LblMeterial.Location = New System.Drawing.Point(14, 384)
        Me.LblMeterial.Name = "LblMeterial"
        Me.LblMeterial.Size = New System.Drawing.Size(233, 32)
        Me.LblMeterial.TabIndex = 386
        Me.LblMeterial.Text = "PRODUCTION REPORT"
        Me.LblMeterial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblMeterial.Visible = False
        '
        'LblVehicle
        '
        Me.LblVehicle.BackColor = System.Drawing.Color.Yellow
        Me.LblVehicle.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVehicle.ForeColor = System.Drawing.Color.Blue
        Me.LblVehicle.Location = New System.Drawing.Point(14, 352)
        Me.LblVehicle.Name = "LblVehicle"
        Me.LblVehicle.Size = New System.Drawing.Size(233, 32)
        Me.LblVehicle.TabIndex = 385
        Me.LblVehicle.Text = "PRODUCTION REPORT"
        Me.LblVehicle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblVehicle.Visible = False
        '
        'LblSite
        '
        Me.LblSite.BackColor = System.Drawing.Color.Yellow
        Me.LblSite.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSite.ForeColor = System.Drawing.Color.Blue
        Me.LblSite.Location = New System.Drawing.Point(14, 320)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(233, 32)
        Me.LblSite.TabIndex = 384
        Me.LblSite.Text = "PRODUCTION REPORT"
        Me.LblSite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblSite.Visible = False
        '
        'LblDate
        '
        Me.LblDate.BackColor = System.Drawing.Color.Yellow
        Me.LblDate.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDate.ForeColor = System.Drawing.Color.Blue
        Me.LblDate.Location = New System.Drawing.Point(14, 288)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(233, 32)
        Me.LblDate.TabIndex = 383
        Me.LblDate.Text = "PRODUCTION REPORT"
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblDate.Visible = False
        '
        'LblReportName
        '
        Me.LblReportName.BackColor = System.Drawing.Color.Yellow
        Me.LblReportName.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReportName.ForeColor = System.Drawing.Color.Blue
        Me.LblReportName.Location = New System.Drawing.Point(10, 256)
        Me.LblReportName.Name = "LblReportName"
        Me.LblReportName.Size = New System.Drawing.Size(233, 32)
        Me.LblReportName.TabIndex = 382
        Me.LblReportName.Text = "PRODUCTION REPORT"
        Me.LblReportName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblReportName.Visible = False
        '
        'LblHead
        '
        Me.LblHead.BackColor = System.Drawing.Color.Yellow
        Me.LblHead.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHead.ForeColor = System.Drawing.Color.Blue
        Me.LblHead.Location = New System.Drawing.Point(10, 224)
        Me.LblHead.Name = "LblHead"
        Me.LblHead.Size = New System.Drawing.Size(233, 32)
        Me.LblHead.TabIndex = 381
        Me.LblHead.Text = "PRODUCTION REPORT"
        Me.LblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblHead.Visible = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(-2, 2)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1020, 32)
        Me.LblTrans.TabIndex = 380
        Me.LblTrans.Text = "BRANCH ISSUE REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RepBranchIssueReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdFindIcon)
        Me.Controls.Add(Me.CmdFirstPageIcon)
        Me.Controls.Add(Me.CmdPrintIcon)
        Me.Controls.Add(Me.CmdPreviousPageIcon)
        Me.Controls.Add(Me.CmdNextPageIcon)
        Me.Controls.Add(Me.AxCrystalActiveXReportViewer1)
        Me.Controls.Add(Me.CmdReport)
        Me.Controls.Add(Me.CmdLastPageIcon)
        Me.Controls.Add(Me.LblMeterial)
        Me.Controls.Add(Me.LblVehicle)
        Me.Controls.Add(Me.LblSite)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.LblReportName)
        Me.Controls.Add(Me.LblHead)
        Me.Controls.Add(Me.LblTrans)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RepBranchIssueReport"
        Me.Text = "BRANCH ISSUE REPORT"
        CType(Me.AxCrystalActiveXReportViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdFindIcon As System.Windows.Forms.Button
    Friend WithEvents CmdFirstPageIcon As System.Windows.Forms.Button
    Friend WithEvents CmdPrintIcon As System.Windows.Forms.Button
    Friend WithEvents CmdPreviousPageIcon As System.Windows.Forms.Button
    Friend WithEvents CmdNextPageIcon As System.Windows.Forms.Button
    Friend WithEvents AxCrystalActiveXReportViewer1 As AxCrystalActiveXReportViewerLib105.AxCrystalActiveXReportViewer
    Friend WithEvents CmdReport As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CmdLastPageIcon As System.Windows.Forms.Button
    Friend WithEvents LblMeterial As System.Windows.Forms.Label
    Friend WithEvents LblVehicle As System.Windows.Forms.Label
    Friend WithEvents LblSite As System.Windows.Forms.Label
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents LblReportName As System.Windows.Forms.Label
    Friend WithEvents LblHead As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
End Class
