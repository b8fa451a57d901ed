<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents Picture1 As PictureBox
    Friend WithEvents PnlStatus As Panel
    Friend WithEvents lblusercode As Label
    Friend WithEvents LBLUSERNAME As Label
    Friend WithEvents DtpServerDate, DtpFrDate, DtpToDate, DtpFinancialYearFrDate, DtpFinancialYearToDate As DateTimePicker

    Private Sub InitializeComponent()
        MenuStrip1 = New MenuStrip : Picture1 = New PictureBox : PnlStatus = New Panel
        lblusercode = New Label : LBLUSERNAME = New Label
        DtpServerDate = New DateTimePicker : DtpFrDate = New DateTimePicker : DtpToDate = New DateTimePicker
        DtpFinancialYearFrDate = New DateTimePicker : DtpFinancialYearToDate = New DateTimePicker
        SuspendLayout()
        ' The menu: a group a line, then its forms as (caption, item name).
        For Each Group As String() In {
            New String() {"&Customer", "Customer Master", "MnuCustomerDetailsMaster", "Savings Proposal (New Customer)", "MnuSavingsProposed", "Customer Birth && Wedding Dates", "MnuCustomerDob", "Customer Cards", "MnuCustomerCard", "Customer Remarks", "MnuCustomerSuggestionT"},
            New String() {"&Items", "Item Master", "MnuItemNameG", "Wastage && Charges Min/Max", "MnuHmchargesMinMax", "Division", "MnuDivision", "Design Master", "MnuDesignMaster", "Barcode Print", "MnuBarcodePrint", "Discount Master", "MnuDiscountMaster"},
            New String() {"C&ash", "Cash Counter Report", "MnuCashCounterReportS", "My Cash Counter Report", "MnuCashView", "Branch Cash Transfer", "MnuBranchCashTransfer", "Branch Issue Report", "MnuBranchIssueReport"},
            New String() {"&Savings", "Festival Receipt", "MnuFestivalReceipt", "Harvest Entry", "MnuHarvestEntry", "Savings Auto Posting", "MnuSavAuto", "Savings Recovery", "MnuSavingsRecovery"},
            New String() {"&Reports", "Birthdays", "MnuReportForm13", "Wedding Days", "MnuReportForm14", "Birthdays && Wedding Days", "MnuReportForm19",
                "Customers by Name", "MnuReportForm1", "by S/o", "MnuReportForm2", "by C/o", "MnuReportForm3", "by Door No", "MnuReportForm4",
                "by Address 1", "MnuReportForm5", "by Address 2", "MnuReportForm6", "by Address 3", "MnuReportForm7", "by Area", "MnuReportForm8",
                "by City", "MnuReportForm9", "by Phone", "MnuReportForm10", "by Cell", "MnuReportForm11", "by Category", "MnuReportForm12"},
            New String() {"A&dmin", "Conversion", "MnuConversion", "Delete Transactions", "MnuDeleteTransactions", "Excel Import", "MnuExcel", "Area Line Master", "MnuAreaLineMasterJewellers", "Weight Transfer", "MnuWeightTransfer", "Form3", "MnuForm3", "E&xit", "MnuExit"}}
            Dim Top As New ToolStripMenuItem(Group(0))
            For I As Integer = 1 To Group.Length - 1 Step 2
                Dim Item As New ToolStripMenuItem(Group(I)) With {.Name = Group(I + 1)}
                AddHandler Item.Click, AddressOf Menu_Click
                Top.DropDownItems.Add(Item)
            Next
            MenuStrip1.Items.Add(Top)
        Next
        ' Branch Issue Report: a sub-item for each report it knows; the item's Tag is its BranchIssueFilter.
        Dim BranchIssue = MenuStrip1.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(G) G.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(M) M.Name = "MnuBranchIssueReport")
        For Each F As String In {"BRANCHISSUE", "INDENT", "INDENTSTATUS", "BRANCHRECEIPTS", "BRANCHRECEIPTSSTATUS", "BRANCHISSUEALL", "PURCHASEORDER", "PURCHASEENQUIRY", "PURCHASERETURN", "STOCKREPS", "STOCKSALESREPS",
                                 "METERIALWITHVEHICLE", "MACHINEWITHSHIFT", "SHIFTWITHPIT", "JOBCARDRECEIPTS", "JOBCARDISSUE", "ACCOUNTSLEDGER", "ACCOUNTSLEDGERS", "ACCOUNTSLEDGERALL", "DAYBOOK"}
            Dim Item As New ToolStripMenuItem(F) With {.Name = "MnuBranchIssueReport", .Tag = F}
            AddHandler Item.Click, AddressOf Menu_Click
            BranchIssue.DropDownItems.Add(Item)
        Next
        Picture1.Dock = DockStyle.Fill : Picture1.BackgroundImage = My.Resources.Resources._30 : Picture1.BackgroundImageLayout = ImageLayout.Stretch
        PnlStatus.Dock = DockStyle.Bottom : PnlStatus.Height = 28
        lblusercode.SetBounds(4, 6, 40, 18) : LBLUSERNAME.SetBounds(48, 6, 150, 18)
        Dim X As Integer = 210
        For Each Dtp As DateTimePicker In {DtpServerDate, DtpFrDate, DtpToDate, DtpFinancialYearFrDate, DtpFinancialYearToDate}
            Dtp.Format = DateTimePickerFormat.Custom : Dtp.CustomFormat = "dd/MM/yyyy" : Dtp.Enabled = False
            Dtp.SetBounds(X, 3, 100, 20) : PnlStatus.Controls.Add(Dtp) : X += 105
        Next
        DtpFrDate.Visible = False : DtpToDate.Visible = False
        PnlStatus.Controls.Add(lblusercode) : PnlStatus.Controls.Add(LBLUSERNAME)
        Controls.Add(Picture1) : Controls.Add(PnlStatus) : Controls.Add(MenuStrip1)
        MainMenuStrip = MenuStrip1
        IsMdiContainer = True : Tag = "mainform" : Name = "MainForm" : Text = "CALRITEC"
        ClientSize = New Size(1024, 700) : WindowState = FormWindowState.Maximized
        ResumeLayout(False) : PerformLayout()
    End Sub
End Class
