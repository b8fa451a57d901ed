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
        Picture1.Visible = False : VISIBLES()
        If Frm.MdiParent Is Nothing Then Frm.MdiParent = Me
        If Flag = False Then Frm.Show()
        Flag = True : Frm.WindowState = FormWindowState.Normal : Frm.Activate()
    End Sub

    Private Sub OpenChild(ByVal Frm As Form)
        OpenChild(Frm, False)
    End Sub

    Private Sub NotYet(ByVal Item As ToolStripItem)
        MsgBox(Item.Text & " is not in this build yet", MsgBoxStyle.Information, CompName)
    End Sub

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "MnuCustomerDetailsMaster" : NotYet(sender)
            Case "MnuCustomerDob" : NotYet(sender)
            Case "MnuCustomerCard" : NotYet(sender)
            Case "MnuCustomerSuggestionT" : NotYet(sender)
            Case "MnuItemNameG" : NotYet(sender)
            Case "MnuHmchargesMinMax" : NotYet(sender)
            Case "MnuDivision" : NotYet(sender)
            Case "MnuDesignMaster" : NotYet(sender)
            Case "MnuBarcodePrint" : OpenChild(FrmBarcodePrint, VFrmBarcodePrint)
            Case "MnuDiscountMaster" : OpenChild(FrmDiscountMaster)
            Case "MnuCashCounterReportS" : NotYet(sender)
            Case "MnuBranchCashTransfer" : NotYet(sender)
            Case "MnuBranchIssueReport" : NotYet(sender)
            Case "MnuFestivalReceipt" : NotYet(sender)
            Case "MnuHarvestEntry" : NotYet(sender)
            Case "MnuSavAuto" : NotYet(sender)
            Case "MnuSavingsRecovery" : NotYet(sender)
            Case "MnuReportForm1", "MnuReportForm2", "MnuReportForm3", "MnuReportForm4", "MnuReportForm5", "MnuReportForm6", "MnuReportForm7", "MnuReportForm8", "MnuReportForm9", "MnuReportForm10", "MnuReportForm11", "MnuReportForm12", "MnuReportForm13", "MnuReportForm14", "MnuReportForm19"
                ' reportform reads rep once, as it loads: a new instance for each choice.
                rep = Val(Mid(CType(sender, ToolStripItem).Name, 14)) : reportform.Dispose() : OpenChild(reportform)
            Case "MnuConversion" : NotYet(sender)
            Case "MnuDeleteTransactions" : NotYet(sender)
            Case "MnuExcel" : NotYet(sender)
            Case "MnuAreaLineMasterJewellers" : NotYet(sender)
            Case "MnuWeightTransfer" : NotYet(sender)
            Case "MnuForm3" : NotYet(sender)
            Case "MnuExit" : Close()
        End Select
    End Sub
End Class
