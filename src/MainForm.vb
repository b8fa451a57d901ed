Imports System.Data.SqlClient

''' <summary>
''' The MDI main window. Its menu opens each form; it holds the shared command, reader and table
''' the forms use, the operator's code and name, the server date, the financial year and the licence
''' dates that every form's timer checks.
''' </summary>
Public Class MainForm
    Public RSS As SqlDataReader, rs As DataTable, StrSql As SqlCommand, StrSqlT As SqlCommand
    Public rep As Integer

    Public Sub New()
        InitializeComponent()
        StrSql = New SqlCommand("", MainCon) : StrSqlT = New SqlCommand("", TranCon)
        RSS = SKDATA("select 1 where 1=2", MainCon) : RSS.Close()
        DtpServerDate.Value = ServerDate : DtpFrDate.Value = ServerDate
        DtpFinancialYearFrDate.Value = FrDate : DtpFinancialYearToDate.Value = ToDate
        ' The licence's last day; with no licence row the licence counts as expired.
        Dim Licence As Date
        If Date.TryParse(SKPARAMCONTROL("LICENCEDATE", "PARAMTEXT"), Licence) Then DtpToDate.Value = Licence Else DtpToDate.Value = DtpToDate.MinDate
    End Sub

    ''' <summary>Shows the main picture again once no child form is on view.</summary>
    Public Sub ViewSet()
        Picture1.Visible = Not MdiChildren.Any(Function(F) F.Visible And F.WindowState <> FormWindowState.Minimized)
    End Sub

    ''' <summary>Hides the main picture before a form is brought up.</summary>
    Public Sub VISIBLES()
        Picture1.Visible = False
    End Sub

    ''' <summary>Shows a child form once, guarded by its open flag, and brings it up.</summary>
    Private Sub OpenChild(ByVal Frm As Form, ByRef Flag As Boolean)
        VISIBLES()
        If Frm.MdiParent Is Nothing Then Frm.MdiParent = Me
        If Flag = False Then Frm.Show()
        Flag = True : Frm.WindowState = FormWindowState.Normal : Frm.Activate()
    End Sub

    Private Sub OpenChild(ByVal Frm As Form)
        OpenChild(Frm, False)
    End Sub

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "MnuCustomerDetailsMaster" : ReturnSet = "" : OpenChild(FrmCustomerDetailsMaster, VFrmCustomerDetailsMaster)
            Case "MnuSavingsProposed" : ReturnSet = "SAVINGSPROPOSED" : OpenChild(FrmCustomerDetailsMaster, VFrmCustomerDetailsMaster)
            Case "MnuCustomerDob" : ReturnSet = "" : OpenChild(frmCustomerDob, VFrmCustomerDob)
            Case "MnuCustomerCard" : OpenChild(FrmCustomerCard, VFrmCustomerCard)
            Case "MnuCustomerSuggestionT" : OpenChild(FrmCustomerSuggestionT, VFrmCustomerSuggestionT)
            Case "MnuItemNameG" : OpenChild(FrmItemNameG, VFrmItemMaster)
            Case "MnuHmchargesMinMax" : OpenChild(FrmHmchargesMinMax)
            Case "MnuDivision" : OpenChild(FrmDivision, VFrmDivision)
            Case "MnuDesignMaster" : OpenChild(FrmDesignMaster)
            Case "MnuBarcodePrint" : OpenChild(FrmBarcodePrint, VFrmBarcodePrint)
            Case "MnuDiscountMaster" : OpenChild(FrmDiscountMaster)
            Case "MnuCashCounterReportS" : OpenChild(FrmCashCounterReportS)
            Case "MnuCashView" : OpenChild(FrmCashCounterReportS) : FrmCashCounterReportS.cashview()
            Case "MnuBranchCashTransfer" : OpenChild(FrmBranchCashTransfer)
            Case "MnuBranchIssueReport"
                ' The report is built for the filter of the sub-item; its licence timer runs once it is on view.
                If CType(sender, ToolStripItem).Tag Is Nothing Then Exit Sub
                BranchIssueFilter = CType(sender, ToolStripItem).Tag : ProductionReportFilter = CType(sender, ToolStripItem).Text & " REPORT"
                OpenChild(RepBranchIssueReport) : RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, SKClick)
                RepBranchIssueReport.SkTimer.Enabled = True
            Case "MnuFestivalReceipt" : OpenChild(FrmFestivalReceipt)
            Case "MnuHarvestEntry" : OpenChild(FrmHarvestEntry, VFrmHarvestEntry)
            Case "MnuSavAuto" : OpenChild(FrmSavAuto)
            Case "MnuSavingsRecovery" : OpenChild(FrmSavingsRecovery)
            Case "MnuReportForm1", "MnuReportForm2", "MnuReportForm3", "MnuReportForm4", "MnuReportForm5", "MnuReportForm6", "MnuReportForm7", "MnuReportForm8", "MnuReportForm9", "MnuReportForm10", "MnuReportForm11", "MnuReportForm12", "MnuReportForm13", "MnuReportForm14", "MnuReportForm19"
                ' reportform reads rep once, as it loads: a new instance for each choice.
                rep = Val(Mid(CType(sender, ToolStripItem).Name, 14)) : reportform.Dispose() : OpenChild(reportform)
            Case "MnuConversion" : OpenChild(FrmConversion)
            Case "MnuDeleteTransactions" : OpenChild(FrmDeleteTransactions)
            Case "MnuExcel" : OpenChild(FrmExcel)
            Case "MnuAreaLineMasterJewellers" : OpenChild(FrmAreaLineMasterJewellers, VFrmAreaLineMasterJewellers)
            Case "MnuWeightTransfer" : OpenChild(FrmWeightTransfer)
            Case "MnuForm3" : OpenChild(Form3, VFrmGolusu)
            Case "MnuExit" : Close()
        End Select
    End Sub
End Class
