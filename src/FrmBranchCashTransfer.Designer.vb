Partial Class FrmBranchCashTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPettyCash As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdMaster As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents LinklblEdit As System.Windows.Forms.LinkLabel
    Friend WithEvents ChkOfferRate As System.Windows.Forms.CheckBox
    Friend WithEvents CboPoNo As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtOPWt As System.Windows.Forms.TextBox

    ' The layout.
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container : SkTimer = New System.Windows.Forms.Timer(components) With {.Interval = 1000}
        PanMain = New Panel : Panel1 = New Panel : Panel2 = New Panel : Panel3 = New Panel : PanelFind = New Panel
        cboProject = New ComboBox : CboCashCounter = New ComboBox : CboBranch = New ComboBox : CboReverse = New ComboBox : CboBank = New ComboBox
        CboTranType = New ComboBox : CmbParty = New ComboBox : CboTranTypeV = New ComboBox : CboNode = New ComboBox : CboFind = New ComboBox
        DtpDate = New DateTimePicker : DtpFrDate = New DateTimePicker : DtpToDate = New DateTimePicker
        TxtAmount = New TextBox : TxtRemarks = New TextBox : TxtOtherRemarks = New TextBox : TxtTotal = New TextBox
        ChkPettyCash = New CheckBox : ChkFilter = New CheckBox : RadioAll = New RadioButton : RadioAudit = New RadioButton : RadioWOAudit = New RadioButton
        LstAdd = New ListView : LstAddress = New ListView : DataProduct = New DataGridView
        CmdAdd = New Button : CmdSave = New Button : CmdView = New Button : CmdExit = New Button : cmdMaster = New Button
        Label1 = New Label : Label2 = New Label : Label3 = New Label : Label4 = New Label : Label5 = New Label : Label6 = New Label : Label7 = New Label
        Label8 = New Label : Label9 = New Label : Label10 = New Label : Label12 = New Label : Label13 = New Label : Label14 = New Label
        Label15 = New Label : Label16 = New Label : Label17 = New Label : Label18 = New Label : LblHelp = New Label
        CType(DataProduct, System.ComponentModel.ISupportInitialize).BeginInit() : SuspendLayout()
        Dim Put = Sub(P As Control, C As Control, X As Integer, Y As Integer, W As Integer, H As Integer, T As String)
                      C.SetBounds(X, Y, W, H) : If T <> "" Then C.Text = T
                      P.Controls.Add(C)
                  End Sub
        Put(Me, PanMain, 0, 0, 1012, 304, "") : Put(Me, Panel1, 0, 306, 1012, 32, "") : Put(Me, DataProduct, 0, 340, 1012, 292, "") : Put(Me, LblHelp, 0, 634, 1012, 18, "")
        Put(PanMain, Label13, 6, 8, 70, 18, "Project") : Put(PanMain, cboProject, 80, 5, 200, 21, "") : Put(PanMain, Label1, 290, 8, 58, 18, "Counter") : Put(PanMain, CboCashCounter, 350, 5, 170, 21, "")
        Put(PanMain, Label12, 530, 8, 52, 18, "Branch") : Put(PanMain, CboBranch, 585, 5, 180, 21, "") : Put(PanMain, Label14, 775, 8, 68, 18, "To Branch") : Put(PanMain, CboReverse, 845, 5, 160, 21, "")
        Put(PanMain, Label16, 6, 36, 70, 18, "Cash A/c") : Put(PanMain, CboBank, 80, 33, 200, 21, "") : Put(PanMain, Label7, 290, 36, 58, 18, "Type") : Put(PanMain, CboTranType, 350, 33, 100, 21, "")
        Put(PanMain, Label4, 460, 36, 38, 18, "Date") : Put(PanMain, DtpDate, 500, 33, 110, 21, "") : Put(PanMain, ChkPettyCash, 620, 33, 100, 21, "Petty Cash")
        Put(PanMain, Label3, 6, 64, 70, 18, "Amount") : Put(PanMain, TxtAmount, 80, 61, 100, 21, "") : Put(PanMain, Label2, 190, 64, 58, 18, "Account") : Put(PanMain, CmbParty, 250, 61, 300, 21, "")
        Put(PanMain, Label5, 560, 64, 58, 18, "Remarks") : Put(PanMain, TxtRemarks, 620, 61, 385, 21, "") : Put(PanMain, Label18, 6, 92, 90, 18, "Other Remarks") : Put(PanMain, TxtOtherRemarks, 100, 89, 450, 21, "")
        Put(PanMain, LstAdd, 6, 116, 702, 150, "") : Put(PanMain, LstAddress, 714, 89, 292, 177, "") : Put(PanMain, Panel2, 6, 270, 500, 30, "")
        Put(PanMain, Label15, 520, 276, 46, 18, "Total") : Put(PanMain, TxtTotal, 570, 273, 138, 21, "")
        Put(Panel2, CmdAdd, 0, 2, 90, 26, "&New") : Put(Panel2, CmdSave, 95, 2, 90, 26, "&Save") : Put(Panel2, CmdView, 190, 2, 90, 26, "&View") : Put(Panel2, cmdMaster, 285, 2, 90, 26, "&Master") : Put(Panel2, CmdExit, 380, 2, 90, 26, "E&xit")
        Put(Panel1, Label6, 6, 8, 40, 18, "From") : Put(Panel1, DtpFrDate, 48, 5, 105, 21, "") : Put(Panel1, Label8, 160, 8, 24, 18, "To") : Put(Panel1, DtpToDate, 186, 5, 105, 21, "")
        Put(Panel1, Label17, 300, 8, 38, 18, "Type") : Put(Panel1, CboTranTypeV, 340, 5, 100, 21, "") : Put(Panel1, Panel3, 450, 2, 300, 28, "") : Put(Panel1, ChkFilter, 760, 5, 60, 21, "Filter")
        Put(Panel1, Label9, 830, 8, 40, 18, "Node") : Put(Panel1, CboNode, 872, 5, 130, 21, "")
        Put(Panel3, RadioAll, 0, 3, 60, 21, "All") : Put(Panel3, RadioAudit, 65, 3, 90, 21, "Audited") : Put(Panel3, RadioWOAudit, 160, 3, 120, 21, "Not Audited")
        Put(Me, PanelFind, 237, 78, 523, 220, "") : Put(PanelFind, Label10, 10, 12, 200, 18, "Account  [Enter] Change  [Esc] Cancel") : Put(PanelFind, CboFind, 10, 36, 500, 21, "")
        PanelFind.BorderStyle = BorderStyle.FixedSingle : PanelFind.Visible = False : PanelFind.BringToFront() : RadioAll.Checked = True
        For Each D As DateTimePicker In {DtpDate, DtpFrDate, DtpToDate}
            D.Format = DateTimePickerFormat.Custom : D.CustomFormat = "dd/MM/yyyy"
        Next
        For Each L As ListView In {LstAdd, LstAddress}
            L.View = View.Details : L.FullRowSelect = True : L.HideSelection = False
        Next
        With DataProduct
            .ReadOnly = True : .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        ClientSize = New Size(1012, 652) : KeyPreview = True : Name = "FrmBranchCashTransfer" : Text = "BRANCH CASH TRANSFER"
        CType(DataProduct, System.ComponentModel.ISupportInitialize).EndInit() : ResumeLayout(False)
    End Sub
End Class
