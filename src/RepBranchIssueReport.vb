' Turns a text filter held outside this form, BranchIssueFilter, into three choices: a Crystal
' Reports template under SKCurDir\Reports, a SQL query over a prepared table or view, and up to
' six header parameters taken from the form's labels. CmdReport_Click shows the result in the
' ActiveX viewer through the COM CRAXDRT engine. The export routines load the same templates into
' a .NET ReportDocument, feed it data over a SqlConnection or through the template's own
' connections, and write a file the user names. The report routines read the shared values server,
' TRANDB, pass and SKCurDir, and some also read compcode, so these and the label texts must be set
' before a report is requested. A timer ends the program once MainForm's from-date passes its
' to-date, and the page buttons drive the viewer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

''' <summary>
''' The labels LblReportName, LblHead, LblSite, LblMeterial, LblVehicle and LblDate hold the header
''' text. Each filter maps them to parameter slots in its own order, so what a label shows on paper
''' depends on which template is loaded.
''' </summary>
Public Class RepBranchIssueReport
    ''' <summary>
    ''' Runs on each SkTimer tick: it mirrors ProductionReportFilter into LblTrans, then checks the
    ''' date range on MainForm. The comparison is strict, so equal from and to dates keep the
    ''' program running, while a from-date of the 10th against a to-date of the 5th stops it.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

        LblTrans.Text = ProductionReportFilter
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is switched off before the modal box appears, because WinForms timer ticks
            ' keep firing while a message box runs its loop, and each tick would open another box.
            ' End then terminates the whole process once the box is dismissed.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Builds and shows the report in three passes over the same filter: pick the template file,
    ''' point every table in it at the current database, then set the query and header parameters.
    ''' Each test applies Trim and UCase first, so " daybook " matches DAYBOOK, and in every chain
    ''' the first matching branch wins.
    ''' </summary>
    Public Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        ' The report opened by this COM engine is what gets assigned to the viewer's ReportSource
        ' further down; the export routines use the .NET ReportDocument instead.
        Dim APP As New CRAXDRT.Application
        Dim crreport As CRAXDRT.Report
        Dim Tables As CRAXDRT.DatabaseTables
        Dim Table As CRAXDRT.DatabaseTable
        Dim ServerName, DatabaseName, UID, PAS, FindString As String
        ServerName = server
        DatabaseName = TRANDB
        ' Every table logs on as the fixed user sa with the password held in the shared value
        ' pass. Each export routine sets these same four values separately, so a change of login
        ' has to be made in each routine.
        UID = "sa"
        PAS = pass
        ' Every branch of the chain below, Else included, assigns a path, so FindString is never
        ' left empty here. Filters can share a file: INDENT loads the same BranchIssue.rpt as the
        ' Else default.
        FindString = ""

        If UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKREPS" Then
            FindString = SKCurDir & "\Reports\StockBatchRep.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKSALESREPS" Then
            FindString = SKCurDir & "\Reports\StockBatchSalesRep.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Then
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
            FindString = SKCurDir & "\Reports\BranchReceipts.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            ' Shares IndentReport.rpt with INDENTSTATUS and, further down, the same query and
            ' parameters, so the two differ on paper only through the label texts passed as
            ' parameters.
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Then
            FindString = SKCurDir & "\Reports\PurchaseOrder.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASEENQUIRY" Then
            FindString = SKCurDir & "\Reports\PurchaseEnquiry.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHISSUEALL" Then
            FindString = SKCurDir & "\Reports\BranchIssueAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "METERIALWITHVEHICLE" Then
            FindString = SKCurDir & "\Reports\MeterialWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "MACHINEWITHSHIFT" Then
            FindString = SKCurDir & "\Reports\MachineShiftWise.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "SHIFTWITHPIT" Then
            FindString = SKCurDir & "\Reports\ShiftWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            FindString = SKCurDir & "\Reports\JobCardReceipt.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            FindString = SKCurDir & "\Reports\JobCardIssue.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            FindString = SKCurDir & "\Reports\AccountsLedger.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERS" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerS.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            FindString = SKCurDir & "\Reports\DAYBOOK.rpt"
        Else
            ' Any filter not named above, an unknown value included, falls through to
            ' BranchIssue.rpt.
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"
        End If
        '*********************** Main Report ********************
        crreport = APP.OpenReport(FindString)
        ' SetLogOnInfo is applied to each table so the template reads from the server and database
        ' chosen at run time instead of those saved in the .rpt file.
        Tables = crreport.Database.Tables
        For Each Table In Tables
            Table.SetLogOnInfo(ServerName, DatabaseName, UID, PAS)
        Next

        ' Chooses the query that replaces the template's own SQL. Filters with no branch here,
        ' such as METERIALWITHVEHICLE, MACHINEWITHSHIFT, SHIFTWITHPIT, BRANCHISSUEALL,
        ' PURCHASEENQUIRY and unknown values, take the Else query on SKPR and get no parameter
        ' values from this method.
        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            ' SQLQueryString replaces the report's query as a whole, so the table or view named in
            ' each query has to supply the columns the chosen template was designed against.
            crreport.SQLQueryString = "Select * from SKJobCardRep Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            crreport.SQLQueryString = "Select * from SKJobCardRepIss Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKREPS" Then
            ' STOCKREPS and STOCKSALESREPS read the same rows in the same order and differ only in
            ' template. Sorting by product, item, subcode and batch before Sno and RDates keeps
            ' each batch's movements together and in sequence.
            crreport.SQLQueryString = "Select * from SKStkReps Order by ProName,ProCode,ItemName,SubCode,BatchNo,Sno,RDates "

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKSALESREPS" Then
            crreport.SQLQueryString = "Select * from SKStkReps Order by ProName,ProCode,ItemName,SubCode,BatchNo,Sno,RDates "

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            ' CRAXDRT's ParameterFields collection is indexed from 1, so Item(1) here is the slot
            ' that ReportDocument.SetParameterValue calls 0 in the export routines. Both status
            ' filters pass the label texts with no padding.
            crreport.SQLQueryString = "Select * from SKIndBalView order by IndentBranch,indentrecissno"
            crreport.ParameterFields.Item(1).AddCurrentValue(LblReportName.Text)
            crreport.ParameterFields.Item(2).AddCurrentValue(LblHead.Text)
            crreport.ParameterFields.Item(3).AddCurrentValue(LblSite.Text)
            crreport.ParameterFields.Item(4).AddCurrentValue(LblMeterial.Text)
            crreport.ParameterFields.Item(5).AddCurrentValue(LblVehicle.Text)
            crreport.ParameterFields.Item(6).AddCurrentValue(LblDate.Text)

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            crreport.SQLQueryString = "Select * from SKPR Order By RDate,IntLineSet"
            ' For compcode SRR04 or SRR05 the empty Then part supplies no parameter values at all,
            ' and any other code fills all six. The code is trimmed and upper-cased first, so
            ' "srr04 " matches too.
            If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Then
            Else
                ' A space is appended to each label, so every value passed is at least one
                ' character long; a LblHead of "Stores" is sent as "Stores ". Slots 1 and 6 both
                ' receive LblHead and slot 2 a single space.
                crreport.ParameterFields.Item(1).AddCurrentValue(LblHead.Text & " ")
                crreport.ParameterFields.Item(2).AddCurrentValue(" ")
                crreport.ParameterFields.Item(3).AddCurrentValue(LblVehicle.Text & " ")
                crreport.ParameterFields.Item(4).AddCurrentValue(LblMeterial.Text & " ")
                crreport.ParameterFields.Item(5).AddCurrentValue(LblSite.Text & " ")
                crreport.ParameterFields.Item(6).AddCurrentValue(LblHead.Text & " ")
            End If


        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
            ' INDENT, PURCHASEORDER and BRANCHRECEIPTS share this query and parameter order; they
            ' differ only in template: BranchIssue.rpt, PurchaseOrder.rpt and BranchReceipts.rpt.
            crreport.SQLQueryString = "Select * from SKBranchIssue Order By RDate"
            crreport.ParameterFields.Item(1).AddCurrentValue(LblReportName.Text & " ")
            crreport.ParameterFields.Item(2).AddCurrentValue(LblHead.Text & " ")
            crreport.ParameterFields.Item(3).AddCurrentValue(LblSite.Text & " ")
            crreport.ParameterFields.Item(4).AddCurrentValue(LblMeterial.Text & " ")
            crreport.ParameterFields.Item(5).AddCurrentValue(LblVehicle.Text & " ")
            crreport.ParameterFields.Item(6).AddCurrentValue(LblDate.Text & " ")

        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            ' Sorting on CusCode first keeps each account's entries together, then Sno, date,
            ' voucher type and number order them within it. Slot 3 joins two labels: LblMeterial
            ' "A" and LblVehicle "B" give "A B ", and slot 4 is a lone space.
            crreport.SQLQueryString = "Select * from SKLedAcRep Order By CusCode,Sno,RDate,VchType,VchNo"
            crreport.ParameterFields.Item(1).AddCurrentValue(LblHead.Text & " ")
            crreport.ParameterFields.Item(2).AddCurrentValue(LblSite.Text & " ")
            crreport.ParameterFields.Item(3).AddCurrentValue(LblMeterial.Text & " " & LblVehicle.Text & " ")
            crreport.ParameterFields.Item(4).AddCurrentValue(" ")
            crreport.ParameterFields.Item(5).AddCurrentValue(LblDate.Text & " ")
            ' The preparer line takes the user name shown on MainForm, trimmed. If that label
            ' is blank, the line reads "Prepared By. " alone.
            crreport.ParameterFields.Item(6).AddCurrentValue("Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERS" Then
            ' ACCOUNTSLEDGERS repeats ACCOUNTSLEDGER exactly in query and parameters; only the
            ' template, AccountsLedgerS.rpt, differs.
            crreport.SQLQueryString = "Select * from SKLedAcRep Order By CusCode,Sno,RDate,VchType,VchNo"
            crreport.ParameterFields.Item(1).AddCurrentValue(LblHead.Text & " ")
            crreport.ParameterFields.Item(2).AddCurrentValue(LblSite.Text & " ")
            crreport.ParameterFields.Item(3).AddCurrentValue(LblMeterial.Text & " " & LblVehicle.Text & " ")
            crreport.ParameterFields.Item(4).AddCurrentValue(" ")
            crreport.ParameterFields.Item(5).AddCurrentValue(LblDate.Text & " ")
            crreport.ParameterFields.Item(6).AddCurrentValue("Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            ' Puts ACName ahead of CusCode so accounts come out in name order. Unlike the two
            ' ledger branches above, the labels go in as Vehicle, Meterial, Site, Head and Date,
            ' each followed by a space.
            crreport.SQLQueryString = "Select * from SKLedAcRepAll Order By ACName,CusCode,Sno,RDate,VchType,VchNo"
            crreport.ParameterFields.Item(1).AddCurrentValue(LblVehicle.Text & " ")
            crreport.ParameterFields.Item(2).AddCurrentValue(LblMeterial.Text & " ")
            crreport.ParameterFields.Item(3).AddCurrentValue(LblSite.Text & " ")
            crreport.ParameterFields.Item(4).AddCurrentValue(LblHead.Text & " ")
            crreport.ParameterFields.Item(5).AddCurrentValue(LblDate.Text & " ")
            crreport.ParameterFields.Item(6).AddCurrentValue("Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            ' The day book sorts by date first, then Sno, voucher type and number, so each day's
            ' vouchers appear together; its parameter order matches ACCOUNTSLEDGERALL.
            crreport.SQLQueryString = "Select * from SKSavDAYBOOK Order By RDate,Sno,VchType,VchNo "
            crreport.ParameterFields.Item(1).AddCurrentValue(LblVehicle.Text & " ")
            crreport.ParameterFields.Item(2).AddCurrentValue(LblMeterial.Text & " ")
            crreport.ParameterFields.Item(3).AddCurrentValue(LblSite.Text & " ")
            crreport.ParameterFields.Item(4).AddCurrentValue(LblHead.Text & " ")
            crreport.ParameterFields.Item(5).AddCurrentValue(LblDate.Text & " ")
            crreport.ParameterFields.Item(6).AddCurrentValue("Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        Else
            crreport.SQLQueryString = "Select * from SKPR Order By RDate"
        End If


        ' The viewer is given the report only after the query and parameters are final, and
        ' ViewReport reads the data through the table logons set earlier.
        AxCrystalActiveXReportViewer1.ReportSource = crreport
        AxCrystalActiveXReportViewer1.ViewReport()
        AxCrystalActiveXReportViewer1.Zoom(1)
        ' This box blocks until it is dismissed. The method then calls the Last and First page
        ' handlers directly, passing the buttons as sender, so the user sees two prompts and ends
        ' up on page one.
        MsgBox("Report Generate Start")
        CmdLastPageIcon_Click(CmdLastPageIcon, e)
        MsgBox("Finished")
        CmdFirstPageIcon_Click(CmdFirstPageIcon, e)
    End Sub
    ''' <summary>
    ''' Writes the selected report to a PDF file through ReportDocument. It asks for a path, loads
    ''' the template, sets the disk destination, logs on, fills a DataSet from two queries and hands
    ''' it over, sets parameters for the ledger and day book filters, then exports. The DataSet
    ''' holds sk1 for the main query and sk2 for SKLedAcRepAllIndex.
    ''' </summary>
    Private Sub PDFExport()
        Dim oRpt As New ReportDocument
        Dim diskOpts As New DiskFileDestinationOptions
        Dim expOpts As New ExportOptions
        Dim sFileSavePath, sFile As String
        Dim oDlg As New SaveFileDialog
        Dim ServerName, DatabaseName, UID, PAS, FindString, ConStr As String
        Dim sSQL As String
        Dim oCn As SqlConnection
        Dim ds As DataSet
        Dim da, da1 As SqlDataAdapter
        sFileSavePath = ""
        oDlg.Filter = "(*.pdf)|*.pdf"
        ' Cancelling the dialog leaves the path empty, and a name made only of spaces also fails
        ' the Trim test; both show "InValid File" and leave before anything is loaded.
        If oDlg.ShowDialog = DialogResult.OK Then
            sFileSavePath = oDlg.FileName
        End If
        oDlg.Dispose()
        If Trim(sFileSavePath) = "" Then
            MsgBox("InValid File")
            Exit Sub
        End If
        ServerName = server
        DatabaseName = TRANDB
        UID = "sa"
        PAS = pass
        FindString = ""
        ' This chain has no branch for STOCKREPS, STOCKSALESREPS, PURCHASEENQUIRY or
        ' ACCOUNTSLEDGERS, so those filters load the Else template BranchIssue.rpt.
        If UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Then
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHISSUEALL" Then

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"
            FindString = SKCurDir & "\Reports\BranchIssueAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "METERIALWITHVEHICLE" Then
            FindString = SKCurDir & "\Reports\MeterialWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "MACHINEWITHSHIFT" Then
            FindString = SKCurDir & "\Reports\MachineShiftWise.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "SHIFTWITHPIT" Then
            FindString = SKCurDir & "\Reports\ShiftWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            FindString = SKCurDir & "\Reports\JobCardReceipt.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            FindString = SKCurDir & "\Reports\JobCardIssue.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            FindString = SKCurDir & "\Reports\AccountsLedger.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            FindString = SKCurDir & "\Reports\DAYBOOK.rpt"
        Else
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"
        End If

        oRpt.Load(FindString)
        ' DiskFileName is set on the options object that the With block below attaches as the
        ' destination, and Export writes to this path.
        diskOpts.DiskFileName = sFileSavePath
        expOpts = oRpt.ExportOptions
        With expOpts
            .ExportDestinationType = ExportDestinationType.DiskFile
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .DestinationOptions = diskOpts
        End With
        With oRpt
            ' Credentials go to the document and to its first data source connection, index 0.
            .SetDatabaseLogon(UID, PAS)
            .DataSourceConnections.Item(0).SetConnection(ServerName, DatabaseName, UID, PAS)
        End With
        ' The same server, database and login build a SQL Server connection string, and the
        ' connection opened from it serves both adapters below.
        ConStr = "Data Source=" & ServerName & ";Initial Catalog=" & DatabaseName & ";Persist Security Info=True;User ID=" & UID & ";Password=" & PAS & ""
        oCn = New SqlConnection(ConStr)
        oCn.Open()

        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            sSQL = "Select * from SKJobCardRep Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            sSQL = "Select * from SKJobCardRepIss Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            sSQL = "Select * from SKIndBalView order by IndentBranch,indentrecissno"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            sSQL = "Select * from SKPR Order By RDate,IntLineSet"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
            sSQL = "Select * from SKBranchIssue Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            sSQL = "Select * from SKLedAcRep  Order By CusCode,Sno,RDate,VchType,VchNo"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            sSQL = "Select * from SKLedAcRepAll Order By AcName,CusCode,Sno,RDate,VchType,VchNo"
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            sSQL = "Select * from SKSavDAYBOOK Order By RDate,Sno,VchType,VchNo"
        Else
            sSQL = "Select * from SKPR Order By RDate"
        End If
        da = New SqlDataAdapter(sSQL, oCn)
        ds = New DataSet
        ' Fill with a name creates that table in the DataSet, so sk1 becomes ds.Tables(0) and sk2,
        ' filled next, becomes ds.Tables(1).
        da.Fill(ds, "sk1")
        ' SKLedAcRepAllIndex is read whatever the filter; only the ACCOUNTSLEDGERALL branch below
        ' uses it.
        da1 = New SqlDataAdapter("Select * from SKLedAcRepAllIndex", oCn)
        da1.Fill(ds, "sk2")
        ' For ACCOUNTSLEDGERALL the first subreport, when the template has one, is fed the sk2
        ' table alone; the Count check lets a template without subreports pass through.
        If UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            If oRpt.Subreports.Count > 0 Then
                oRpt.Subreports.Item(0).SetDataSource(ds.Tables(1))
            End If

        End If

        ' The main report then receives the whole DataSet, sk1 and sk2 together.
        oRpt.SetDataSource(ds)


        ' Only ACCOUNTSLEDGER, ACCOUNTSLEDGERALL and DAYBOOK set parameters here, and the other
        ' listed filters have empty branches. Indexes are 0-based, and the order is Vehicle,
        ' Meterial, Site, Head, Date, then the preparer line, with no trailing spaces on the
        ' labels.
        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            oRpt.SetParameterValue(0, LblVehicle.Text)
            oRpt.SetParameterValue(1, LblMeterial.Text)
            oRpt.SetParameterValue(2, LblSite.Text)
            oRpt.SetParameterValue(3, LblHead.Text)
            oRpt.SetParameterValue(4, LblDate.Text)
            ' Slot 5 carries the preparer line with the trimmed user name from MainForm.
            oRpt.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            oRpt.SetParameterValue(0, LblVehicle.Text)
            oRpt.SetParameterValue(1, LblMeterial.Text)
            oRpt.SetParameterValue(2, LblSite.Text)
            oRpt.SetParameterValue(3, LblHead.Text)
            oRpt.SetParameterValue(4, LblDate.Text)
            ' Here the preparer line carries no user name: ACCOUNTSLEDGERALL sends "Prepared By.
            ' ", and DAYBOOK below sends the same text with two spaces.
            oRpt.SetParameterValue(5, "Prepared By. ")
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            oRpt.SetParameterValue(0, LblVehicle.Text)
            oRpt.SetParameterValue(1, LblMeterial.Text)
            oRpt.SetParameterValue(2, LblSite.Text)
            oRpt.SetParameterValue(3, LblHead.Text)
            oRpt.SetParameterValue(4, LblDate.Text)
            oRpt.SetParameterValue(5, "Prepared By.  ")
        Else
        End If

        ' Export uses the disk and PDF settings given to ExportOptions above and writes to the
        ' chosen path.
        oRpt.Export()
        MsgBox("Export Over")
        ' The close check reads conset.BranchIssueFilter and compares it as stored, without the
        ' Trim and UCase used elsewhere, so only the exact upper-case ACCOUNTSLEDGERALL closes the
        ' form.
        If conset.BranchIssueFilter = "ACCOUNTSLEDGERALL" Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Despite the name, writes an Excel file: the dialog offers *.xls and the export format is
    ''' Excel. No SetDataSource is called, so the template's own queries supply the data. Logon is
    ''' set on each data source connection of the main report and of every subreport, and parameters
    ''' are set only for ACCOUNTSLEDGER and ACCOUNTSLEDGERALL.
    ''' </summary>
    Private Sub PdfExportNew()
        Dim oRpt As New ReportDocument
        Dim diskOpts As New DiskFileDestinationOptions
        Dim expOpts As New ExportOptions
        Dim sFileSavePath, sFile As String
        Dim oDlg As New SaveFileDialog
        Dim ServerName, DatabaseName, UID, PAS, FindString As String
        Dim sSQL As String

        sFileSavePath = ""
        oDlg.Filter = "(*.xls)|*.xls"
        If oDlg.ShowDialog = DialogResult.OK Then
            sFileSavePath = oDlg.FileName
        End If
        oDlg.Dispose()
        If Trim(sFileSavePath) = "" Then
            MsgBox("InValid File")
            Exit Sub
        End If
        ServerName = server
        DatabaseName = TRANDB
        UID = "sa"
        PAS = pass
        FindString = ""
        ' This chain has no DAYBOOK, STOCKREPS, STOCKSALESREPS or ACCOUNTSLEDGERS branch, so those
        ' filters load BranchIssue.rpt.
        If UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Then
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHISSUEALL" Then

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"
            FindString = SKCurDir & "\Reports\BranchIssueAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "METERIALWITHVEHICLE" Then
            FindString = SKCurDir & "\Reports\MeterialWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "MACHINEWITHSHIFT" Then
            FindString = SKCurDir & "\Reports\MachineShiftWise.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "SHIFTWITHPIT" Then
            FindString = SKCurDir & "\Reports\ShiftWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            FindString = SKCurDir & "\Reports\JobCardReceipt.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            FindString = SKCurDir & "\Reports\JobCardIssue.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            FindString = SKCurDir & "\Reports\AccountsLedger.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerAll.rpt"
        Else
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"
        End If
        Dim diskfileDestination As New DiskFileDestinationOptions
        Dim reportDocument As New ReportDocument
        reportDocument.Load(FindString)
        ' Each connection of the main report gets the run-time server, database and login.
        For i As Integer = 0 To reportDocument.DataSourceConnections.Count - 1
            reportDocument.DataSourceConnections(i).SetConnection(ServerName, DatabaseName, UID, PAS)

        Next
        ' Every subreport's connections are set too, with the same four values, by walking each
        ' subreport and each of its connections.
        For i As Integer = 0 To reportDocument.Subreports.Count - 1
            For j As Integer = 0 To reportDocument.Subreports(i).DataSourceConnections.Count - 1
                reportDocument.Subreports(i).DataSourceConnections(j).SetConnection(ServerName, DatabaseName, UID, PAS)

            Next
        Next

        diskfileDestination.DiskFileName = sFileSavePath

        ' Assign the report format 
        With reportDocument.ExportOptions
            .ExportDestinationType = ExportDestinationType.DiskFile
            ' ExportFormatType.Excel is what makes this an .xls export, matching the dialog
            ' filter.
            .ExportFormatType = ExportFormatType.Excel
            .DestinationOptions = diskfileDestination
        End With


        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            sSQL = "Select * from SKJobCardRep Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            sSQL = "Select * from SKJobCardRepIss Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            sSQL = "Select * from SKIndBalView order by IndentBranch,indentrecissno"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            sSQL = "Select * from SKPR Order By RDate,IntLineSet"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
            sSQL = "Select * from SKBranchIssue Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            sSQL = "Select * from SKLedAcRep  Order By CusCode,Sno,RDate,VchType,VchNo"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            sSQL = "Select * from SKLedAcRepAll Order By AcName,CusCode,Sno,RDate,VchType,VchNo"
        Else
            sSQL = "Select * from SKPR Order By RDate"
        End If


        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            ' Slots are 0-based, in the order Vehicle, Meterial, Site, Head, Date, preparer;
            ' ACCOUNTSLEDGER and ACCOUNTSLEDGERALL send identical values here.
            reportDocument.SetParameterValue(0, LblVehicle.Text)
            reportDocument.SetParameterValue(1, LblMeterial.Text)
            reportDocument.SetParameterValue(2, LblSite.Text)
            reportDocument.SetParameterValue(3, LblHead.Text)
            reportDocument.SetParameterValue(4, LblDate.Text)
            reportDocument.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            reportDocument.SetParameterValue(0, LblVehicle.Text)
            reportDocument.SetParameterValue(1, LblMeterial.Text)
            reportDocument.SetParameterValue(2, LblSite.Text)
            reportDocument.SetParameterValue(3, LblHead.Text)
            reportDocument.SetParameterValue(4, LblDate.Text)
            reportDocument.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        Else
        End If
        ' Export writes to the path in diskfileDestination, using the Excel format set above.
        reportDocument.Export()
        MsgBox("Export Over")
    End Sub
    Private Sub AxCrystalActiveXReportViewer1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxCrystalActiveXReportViewer1.Enter

    End Sub

    Private Sub CmdPrintIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrintIcon.Click
        ' Prints whatever report the viewer currently holds.
        AxCrystalActiveXReportViewer1.PrintReport()
    End Sub

    ''' <summary>
    ''' Turns on the viewer's own export button. Pressing it raises ExportButtonClicked, which runs
    ''' PdfExportNew1.
    ''' </summary>
    Public Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        AxCrystalActiveXReportViewer1.EnableExportButton = True
    End Sub
    ''' <summary>
    ''' Exports to Excel using data read here: it picks the template, picks the query, fills a
    ''' DataTable over a new SqlConnection, binds it with SetDataSource, sets parameters, then calls
    ''' ExportToDisk. Its template chain covers more filters than the other exports, including
    ''' STOCKREPS, STOCKSALESREPS, ACCOUNTSLEDGERS and DAYBOOK.
    ''' </summary>
    Private Sub PdfExportNew1()
        Dim sFileSavePath As String
        Dim oDlg As New SaveFileDialog
        Dim ServerName, DatabaseName, UID, PAS, FindString, ConStr As String
        Dim sSQL As String
        Dim oCn As SqlConnection
        Dim cmd As SqlCommand
        Dim adp As SqlDataAdapter
        Dim dt As DataTable
        sFileSavePath = ""
        oDlg.Filter = "(*.xls)|*.xls"
        If oDlg.ShowDialog = DialogResult.OK Then
            sFileSavePath = oDlg.FileName
        End If
        oDlg.Dispose()
        If Trim(sFileSavePath) = "" Then
            MsgBox("InValid File")
            Exit Sub
        End If
        ServerName = server
        DatabaseName = TRANDB
        UID = "sa"
        PAS = pass
        FindString = ""
        If UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKREPS" Then
            FindString = SKCurDir & "\Reports\StockBatchRep.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKSALESREPS" Then
            FindString = SKCurDir & "\Reports\StockBatchSalesRep.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Then
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHISSUEALL" Then
            FindString = SKCurDir & "\Reports\BranchIssueAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "METERIALWITHVEHICLE" Then
            FindString = SKCurDir & "\Reports\MeterialWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "MACHINEWITHSHIFT" Then
            FindString = SKCurDir & "\Reports\MachineShiftWise.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "SHIFTWITHPIT" Then
            FindString = SKCurDir & "\Reports\ShiftWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            FindString = SKCurDir & "\Reports\JobCardReceipt.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            FindString = SKCurDir & "\Reports\JobCardIssue.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            FindString = SKCurDir & "\Reports\AccountsLedger.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERS" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerS.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            ' ACCOUNTSLEDGERALL picks its template by company code: SRR64, SRR65, SRR01 and CCCCC
            ' load AccountsLedgerAll.rpt, and any other code loads AccountsLedgerAllPageEject.rpt.
            ' The code is trimmed and upper-cased first, so "srr01 " counts as SRR01.
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                FindString = SKCurDir & "\Reports\AccountsLedgerAll.rpt"
            Else
                FindString = SKCurDir & "\Reports\AccountsLedgerAllPageEject.rpt"
            End If
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            FindString = SKCurDir & "\Reports\DAYBOOK.rpt"
        Else
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"
        End If

        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            sSQL = "Select * from SKJobCardRep Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            sSQL = "Select * from SKJobCardRepIss Order By RDate"
        ElseIf UCase(Trim(BranchIssueFilter)) = "STOCKREPS" Or UCase(Trim(BranchIssueFilter)) = "STOCKSALESREPS" Then
            ' Both stock filters share one query here, sorted by product, item, subcode, batch and
            ' RDates.
            sSQL = "Select * from SKStkReps Order by ProName,ProCode,ItemName,SubCode,BatchNo,RDates "
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            sSQL = "Select * from SKIndBalView order by IndentBranch,indentrecissno"

        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            sSQL = "Select * from SKPR Order By RDate,IntLineSet"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
            sSQL = "Select * from SKBranchIssue Order By RDate"

        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Or UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERS" Then
            sSQL = "Select * from SKLedAcRep  Order By CusCode,Sno,RDate,VchType,VchNo"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            ' No ORDER BY is given for ACCOUNTSLEDGERALL here, so the server may return rows in
            ' any order and any grouping is left to the template.
            sSQL = "Select * from SKLedAcRepAll "
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            sSQL = "Select * from SKSavDAYBOOK Order By RDate,Sno,VchType,VchNo"
        Else
            sSQL = "Select * from SKPR Order By RDate"
        End If

        ' The connection string is built the same way as in PDFExport; the connection is opened
        ' before the command runs and serves only the single Fill below.
        ConStr = "Data Source=" & ServerName & ";Initial Catalog=" & DatabaseName & ";Persist Security Info=True;User ID=" & UID & ";Password=" & PAS & ""
        oCn = New SqlConnection(ConStr)
        oCn.Open()

        'Query reporting tool
        Dim report As New ReportDocument() 'create an instance of reporttype

        report = New ReportDocument 'create new report for each report



        report.Load(FindString)
        ' The query runs as plain text, Fill copies every row it returns into dt, and dt becomes
        ' the data source handed to the report.
        cmd = New SqlCommand(sSQL, oCn)
        cmd.CommandType = CommandType.Text
        adp = New SqlDataAdapter
        adp.SelectCommand = cmd
        dt = New DataTable()
        adp.Fill(dt)
        report.SetDataSource(dt)


        If UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            ' Same rule as in the viewer: SRR04 and SRR05 get no parameters. Other codes get Head,
            ' a space, Vehicle, Meterial, Site and Head again, here without trailing spaces.
            If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Then
            Else
                report.SetParameterValue(0, LblHead.Text)
                report.SetParameterValue(1, " ")
                report.SetParameterValue(2, LblVehicle.Text)
                report.SetParameterValue(3, LblMeterial.Text)
                report.SetParameterValue(4, LblSite.Text)
                report.SetParameterValue(5, LblHead.Text)

            End If
        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Or UCase(Trim(BranchIssueFilter)) = "PURCHASEORDER" Or UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTS" Then
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            ' Ledger slots follow the viewer's order: Head, Site, Meterial and Vehicle joined with
            ' spaces, a lone space, Date, then the preparer line.
            report.SetParameterValue(0, LblHead.Text)
            report.SetParameterValue(1, LblSite.Text)
            report.SetParameterValue(2, LblMeterial.Text & " " & LblVehicle.Text & " ")
            report.SetParameterValue(3, " ")
            report.SetParameterValue(4, LblDate.Text)
            report.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERS" Then
            ' ACCOUNTSLEDGERS sends the same six values as ACCOUNTSLEDGER; only its template
            ' differs.
            report.SetParameterValue(0, LblHead.Text)
            report.SetParameterValue(1, LblSite.Text)
            report.SetParameterValue(2, LblMeterial.Text & " " & LblVehicle.Text & " ")
            report.SetParameterValue(3, " ")
            report.SetParameterValue(4, LblDate.Text)
            report.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            ' ACCOUNTSLEDGERALL and DAYBOOK use the other order, with Vehicle first, and here the
            ' preparer line includes the trimmed user name.
            report.SetParameterValue(0, LblVehicle.Text)
            report.SetParameterValue(1, LblMeterial.Text)
            report.SetParameterValue(2, LblSite.Text)
            report.SetParameterValue(3, LblHead.Text)
            report.SetParameterValue(4, LblDate.Text)
            report.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        ElseIf UCase(Trim(BranchIssueFilter)) = "DAYBOOK" Then
            report.SetParameterValue(0, LblVehicle.Text)
            report.SetParameterValue(1, LblMeterial.Text)
            report.SetParameterValue(2, LblSite.Text)
            report.SetParameterValue(3, LblHead.Text)
            report.SetParameterValue(4, LblDate.Text)
            report.SetParameterValue(5, "Prepared By. " & Trim(MainForm.LBLUSERNAME.Text))
        Else
        End If

        'Export reports
        report.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.Excel, sFileSavePath)
        ' The message appears only after ExportToDisk returns, so it marks the file as written.
        MsgBox("Export Over")
    End Sub

    Private Sub CmdFirstPageIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFirstPageIcon.Click
        ' CmdReport_Click also calls this handler after its second message box.
        AxCrystalActiveXReportViewer1.ShowFirstPage()
    End Sub

    Private Sub CmdLastPageIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLastPageIcon.Click
        ' CmdReport_Click calls this handler between its two message boxes.
        AxCrystalActiveXReportViewer1.ShowLastPage()
    End Sub

    Private Sub CmdNextPageIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNextPageIcon.Click
        ' Any error from the viewer call is discarded and the click ends quietly; the First and
        ' Last handlers have no such guard.
        On Error Resume Next
        AxCrystalActiveXReportViewer1.ShowNextPage()
    End Sub

    Private Sub CmdPreviousPageIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPreviousPageIcon.Click
        ' Same guard as the Next handler: an error from the viewer is ignored.
        On Error Resume Next
        AxCrystalActiveXReportViewer1.ShowPreviousPage()
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CmdLastPageIcon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLastPageIcon.Enter
        Dim i As Integer = 0
        While i <= 10
            i = i + 1
        End While
    End Sub

    Private Sub CmdFirstPageIcon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFirstPageIcon.Enter
        Dim i As Integer = 0
        While i <= 10
            i = i + 1
        End While
    End Sub
    Private Sub NewRep()
        Dim ServerName, DatabaseName, UID, PAS, FindString, ConStr As String
        Dim Sc(), cs() As String
        ServerName = server
        DatabaseName = TRANDB
        UID = "sa"
        PAS = pass
        FindString = ""
        If UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENT" Then
            FindString = SKCurDir & "\Reports\BranchIssue.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "INDENTSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHRECEIPTSSTATUS" Then
            FindString = SKCurDir & "\Reports\IndentReport.rpt"

        ElseIf UCase(Trim(BranchIssueFilter)) = "BRANCHISSUEALL" Then
            Exit Sub
        ElseIf UCase(Trim(BranchIssueFilter)) = "PURCHASERETURN" Then
            FindString = SKCurDir & "\Reports\PurchaseReturn.rpt"
            FindString = SKCurDir & "\Reports\BranchIssueAll.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "METERIALWITHVEHICLE" Then
            FindString = SKCurDir & "\Reports\MeterialWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "MACHINEWITHSHIFT" Then
            FindString = SKCurDir & "\Reports\MachineShiftWise.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "SHIFTWITHPIT" Then
            FindString = SKCurDir & "\Reports\ShiftWiseReport.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDRECEIPTS" Then
            FindString = SKCurDir & "\Reports\JobCardReceipt.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "JOBCARDISSUE" Then
            FindString = SKCurDir & "\Reports\JobCardIssue.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGER" Then
            FindString = SKCurDir & "\Reports\AccountsLedger.rpt"
        ElseIf UCase(Trim(BranchIssueFilter)) = "ACCOUNTSLEDGERALL" Then
            FindString = SKCurDir & "\Reports\AccountsLedgerAll.rpt"
        Else

            FindString = SKCurDir & "\Reports\BranchIssue.rpt"
        End If

    End Sub
    ''' <summary>
    ''' Reachable only once CmdSave has enabled the export button. PdfExportNew1 loads the template
    ''' afresh and re-runs its query, so the file reflects the database and label texts at the
    ''' moment of export.
    ''' </summary>
    Private Sub AxCrystalActiveXReportViewer1_ExportButtonClicked(ByVal sender As Object, ByVal e As AxCrystalActiveXReportViewerLib105._ICRViewerEvents_ExportButtonClickedEvent) Handles AxCrystalActiveXReportViewer1.ExportButtonClicked
        ' The shown report is exported, as the Excel export writes it.
        PdfExportNew1()
    End Sub
End Class
