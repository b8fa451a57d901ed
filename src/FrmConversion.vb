Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.Management
Imports System.data.OleDb
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmConversion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose even if disposing the components container
        ' throws; that container holds non-control components such as SkTimer.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConversion))
        Me.SkPrgBar = New System.Windows.Forms.ProgressBar()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.imgFish = New System.Windows.Forms.PictureBox()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboConversion = New System.Windows.Forms.ComboBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SkPrgBar
        '
        Me.SkPrgBar.Location = New System.Drawing.Point(65, 32)
        Me.SkPrgBar.Name = "SkPrgBar"
        Me.SkPrgBar.Size = New System.Drawing.Size(346, 19)
        Me.SkPrgBar.TabIndex = 196
        Me.SkPrgBar.Visible = False
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(223, 9)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(575, 34)
        Me.LblTrans.TabIndex = 25
        Me.LblTrans.Text = "Conversion"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToAddRows = False
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(7, 53)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(136, 21)
        Me.DataProduct.TabIndex = 195
        Me.DataProduct.Visible = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Location = New System.Drawing.Point(249, 5)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(25, 21)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 194
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.AutoEllipsis = True
        Me.cmdStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdStart.BackColor = System.Drawing.Color.Transparent
        Me.cmdStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdStart.Enabled = False
        Me.cmdStart.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdStart.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.ForeColor = System.Drawing.Color.Blue
        Me.cmdStart.Image = CType(resources.GetObject("cmdStart.Image"), System.Drawing.Image)
        Me.cmdStart.Location = New System.Drawing.Point(225, 3)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(91, 26)
        Me.cmdStart.TabIndex = 1
        Me.cmdStart.Text = "START"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.AutoEllipsis = True
        Me.cmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExit.BackColor = System.Drawing.Color.Transparent
        Me.cmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.Blue
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(320, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(91, 26)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "EXIT"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.SkPrgBar)
        Me.Panel1.Controls.Add(Me.DataProduct)
        Me.Panel1.Controls.Add(Me.imgFish)
        Me.Panel1.Controls.Add(Me.cmdStart)
        Me.Panel1.Controls.Add(Me.cmdExit)
        Me.Panel1.Controls.Add(Me.TxtOper_Pass)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.CboConversion)
        Me.Panel1.Location = New System.Drawing.Point(267, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(482, 77)
        Me.Panel1.TabIndex = 26
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(136, 6)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(80, 20)
        Me.TxtOper_Pass.TabIndex = 0
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(62, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 190
        Me.Label5.Text = "PASSWORD"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(476, 23)
        Me.Label1.TabIndex = 197
        Me.Label1.Text = "Super Market Conversion"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboConversion: the conversion that START runs
        '
        Me.CboConversion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboConversion.Items.AddRange(New Object() {"JEWELLERY BILLS (JEWELCARE1)", "RATES", "DEPARTMENTS", "BRANDS", "PRODUCTS", "SUB PRODUCTS", "CATEGORIES AND LEDGERS", "MEMBERS", "VENDORS", "CUSTOMERS (NEWCUSTOMER)", "LOYALTY POINTS", "PRODUCTS FROM CATEGORIES", "PHARMACY (METRO DBF)"})
        Me.CboConversion.Location = New System.Drawing.Point(65, 31)
        Me.CboConversion.Name = "CboConversion"
        Me.CboConversion.Size = New System.Drawing.Size(346, 21)
        Me.CboConversion.TabIndex = 3
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmConversion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmConversion"
        Me.Text = "FrmSuperMarketConversion"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' These controls are assigned in InitializeComponent; SkPrgBar, DataProduct and imgFish start
    ''' hidden and stay hidden unless other code shows them.
    ''' </summary>
    Friend WithEvents SkPrgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' cmdStart starts disabled, and within this form only a successful ENT enables it, so START
    ''' cannot be clicked before a password check passes.
    ''' </summary>
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The box masks every character with "+" (ChrW(43)); its visible text is replaced by the
    ''' disguised string in b when Enter is pressed.
    ''' </summary>
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' As a DropDownList, the combo accepts only its thirteen listed entries, never typed text.
    ''' </summary>
    Friend WithEvents CboConversion As System.Windows.Forms.ComboBox

    Dim RsCus As SqlDataReader
    Dim Rs As SqlDataReader
    Dim ConversionData As Boolean
    ''' <summary>
    ''' Holds the operator code from the last successful ENT, and is empty after a failed one.
    ''' </summary>
    Friend upstaff As String

    Dim StrCuscode As Double
    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String
    Dim STRUPDATE As String
    Dim startodd As Boolean
    Dim R As Integer
    Dim CurPrint As Integer
    Dim Currow As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    ''' <summary>
    ''' The disguised password built by TxtOper_Pass_KeyDown; between attempts it is Nothing, which
    ''' &amp; treats as an empty string, so the first key appends normally.
    ''' </summary>
    Dim b As String

    ''' <summary>
    ''' The form becomes an MDI child of MainForm as soon as it is built.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        ' MainForm is shown so this MDI child has a visible parent window.
        MainForm.Show()
    End Sub
    Private Sub FrmSupermarketConversion_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Size and position are reset on every activation, keeping the form at 1020 by 685 in the
        ' top-left corner.
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        ' KeyPreview lets the form receive key events before the focused control does.
        Me.KeyPreview = True

        ' The company code is trimmed and upper-cased first, so " srr01 " also matches.
        If UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
            LblTrans.Text = "CONVERSION"
            Label1.Text = "CONVERSION"
        Else
            LblTrans.Text = "CONVERSION"
            Label1.Text = "CONVERSION"
        End If
    End Sub
    Private Sub FrmSupermarketConversion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        ' SkTimer ticks every 1000 ms from load onward.
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Builds the disguised password in b one key at a time, so the value checked is b, not the
    ''' text the box shows while typing.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim pass As String
        ' KeyDown fires for every key, so Ctrl, Alt, arrows and function keys fall through to the
        ' last branch and each adds a character to b.
        If e.KeyCode = Keys.Enter Then
            ' Enter swaps the box text for the disguised string before ENT reads it.
            TxtOper_Pass.Text = b
            ENT()
            ' Clearing b makes the next attempt start from nothing.
            b = Nothing
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last disguised character.
            If Len(b) > 0 Then b = b.Substring(0, b.Length - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Then
            ' Shift alone adds nothing.
        Else
            ' Only top-row digit keys (codes 48 to 57) get the extra 48. Keypad digits and all
            ' other keys take the plain offset of 138.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                ' Example: "1" (49) becomes Chr(235).
                pass = e.KeyCode + 138 + 48
            Else
                ' Example: "A" (65) becomes Chr(203).
                pass = e.KeyCode + 138
            End If
            ' Chr maps codes 128 to 255 through the system's ANSI code page, so the resulting
            ' characters depend on that setting.
            b = b & Chr(pass)
        End If
    End Sub
    ''' <summary>
    ''' A match needs the password and either AUser or OperLevel set to 'Y'. Only then is START
    ''' enabled and upstaff set to the operator code.
    ''' </summary>
    Private Sub ENT()
        ' Cleared first so a failed check leaves no earlier operator code behind.
        upstaff = ""
        ' The password goes in as a parameter and is compared, after Trim, with operpass exactly
        ' as the box now holds it, that is, in its disguised form.
        MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y') ", MainCon)
        MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
        ' State 0 is Closed. An open connection is closed first so Open does not throw.
        If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
        ' The command runs on the shared MainCon connection, which stays open after this method;
        ' the next ENT closes and reopens it.
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader

        ' Only the first returned row is read, so if several qualifying operators share a
        ' password, upstaff takes the code from whichever row comes first.
        If MainForm.RSS.Read Then
            ' Appending "" turns a null Oper_code into an empty string.
            upstaff = IIf(MainForm.RSS.Item("Oper_code") & "" = "", "", MainForm.RSS.Item("Oper_code"))
            cmdStart.Enabled = True
            cmdStart.Focus()
        Else
            MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Vendor")
            TxtOper_Pass.Text = Nothing
            TxtOper_Pass.Focus()
            ' START is disabled again so a failed retry does not keep an earlier unlock.
            cmdStart.Enabled = False
        End If
        ' Closing the reader frees the connection for the next command; the connection itself
        ' remains open.
        MainForm.RSS.Close()
    End Sub
    ' Left unmade (nothing uses them): Mono's System.Data cannot make OleDb objects, and the form must be.
    Public Con As OleDbConnection
    Public Ada1 As OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    ''' <summary>
    ''' Dt1 is the only field here given an instance, and it is a plain DataTable rather than an
    ''' OleDb object.
    ''' </summary>
    Public Dt1 As DataTable = New DataTable
    Public Row As DataRow
    ''' <summary>
    ''' Being Shared, R1 holds one value for every FrmConversion instance.
    ''' </summary>
    Shared R1 As Integer

End Class
