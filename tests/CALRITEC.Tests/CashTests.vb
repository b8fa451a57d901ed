Imports System.Data.SqlClient

''' <summary>The cash forms: the cash-counter report, the branch cash transfer and the branch-issue report viewer.</summary>
Public Class CashTests
    ' ---------- helpers ----------
    Private Shared Function Pick(ByVal Cbo As ComboBox, ByVal Name As String) As String
        ' Items may carry a code after a backquote, so only the trimmed text before it is compared
        ' with Name, while the whole item text goes into the box. First throws when nothing
        ' matches.
        Cbo.Text = Cbo.Items.Cast(Of Object).First(Function(I) Trim(Split(I & "", "`")(0)) = Name) & ""
        Return Cbo.Text
    End Function

    ' The transfer's masters: a cash account (900), an expense account (101), a second branch of this company
    ' whose cash account (CASHCODE) is 900.
    Private Shared Sub TransferMasters()
        ' Account 900 is cash in hand and is also the CASHCODE parameter. Without CASHCODE the
        ' save is refused, as TransferSaveRefusesBadEntries shows. Account 101 carries the
        ' address, PIN and PAN for the party panel, and branch 2 is a second branch of company
        ' CALRT.
        Exec("MAIN", "delete from Customer where CusCode in(101,102,900)", "delete from Branch where BranchCode=2", "delete from ParamControl where ParamCode='CASHCODE'",
             "insert into Customer (CusCode,CusName,Add1,City,Phone) values (900,'CASH IN HAND','',NULL,NULL)",
             "insert into Customer (CusCode,CusName,Add1,City,Pincode,PanNo) values (101,'SHOP EXPENSES','12 MAIN ROAD','SALEM','636001','ABCDE1234F')",
             "insert into Customer (CusCode,CusName) values (102,'STAFF WELFARE')",
             "insert into Branch (BranchCode,Branch,Active,CompCode,ServerName) values (2,'SECOND BRANCH','Y','CALRT','127.0.0.1')",
             "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',900)")
        ' Every AcHeadMaster row is removed, so only these three accounts exist. The DealerSeal
        ' SEAL-7 of 101 appears in the party list's header. Only the transfer's Collection rows
        ' are cleared, but all of CollTran is.
        Exec("TRAN", "delete from AcHeadMaster", "delete from Collection where EntryPoint='BRANCHCASHTRANSFER'", "delete from CollTran",
             "insert into AcHeadMaster (CusCode,AcSubGroup,DealerSeal) values (900,'CASH IN HAND',NULL)",
             "insert into AcHeadMaster (CusCode,AcSubGroup,DealerSeal) values (101,'INDIRECT EXPENSES','SEAL-7')",
             "insert into AcHeadMaster (CusCode,AcSubGroup) values (102,'INDIRECT EXPENSES')")
    End Sub

    ' Opens the transfer from the menu and fills a new voucher up to its account lines.
    Private Shared Function NewTransfer(ByVal TranType As String) As FrmBranchCashTransfer
        Ui.OpenFromMenu("MnuBranchCashTransfer")
        Dim F = Forms.FrmBranchCashTransfer
        F.SkTimer.Enabled = False
        ' Add starts a new voucher. F1 loads CboReverse before SECOND BRANCH is picked from it,
        ' and Enter moves on.
        F.CmdAdd.PerformClick()
        SendKey(F.CboReverse, Keys.F1) : Pick(F.CboReverse, "SECOND BRANCH") : SendKey(F.CboReverse, Keys.Enter)
        F.CboTranType.Text = TranType : F.DtpDate.Value = Today
        ' F1 on the party combo loads the accounts that AddLine later picks from.
        SendKey(F.CmbParty, Keys.F1)
        Return F
    End Function

    Private Shared Sub AddLine(ByVal F As FrmBranchCashTransfer, ByVal Amount As String, ByVal Party As String, ByVal Remarks As String)
        F.TxtAmount.Text = Amount : SendKey(F.TxtAmount, Keys.Enter)
        Pick(F.CmbParty, Party) : SendKey(F.CmbParty, Keys.Enter)
        ' Enter on the remarks is the step that adds the line to LstAdd. With an empty amount it
        ' refuses with Invalid Amount instead.
        F.TxtRemarks.Text = Remarks : SendKey(F.TxtRemarks, Keys.Enter)
    End Sub

    ' ---------- FrmBranchCashTransfer ----------
    <Fact>
    Public Sub TransferSavesThePaymentItsMirrorAndTheCashRows()
        Ui.Run(Sub()
                   TransferMasters()
                   ' RefNo 10 and CPayNo 4 make the new voucher RefNo 11 and number 5. These
                   ' values show in the message and in the Collection rows.
                   Exec("TRAN", "update BControl set RefNo=10,CPayNo=4")
                   Dim F = NewTransfer("PAYMENT")
                   ' The cash account is already chosen in CboBank for a new voucher.
                   Assert.Contains("CASH IN HAND", F.CboBank.Text)
                   AddLine(F, "300", "SHOP EXPENSES", "TEA")
                   AddLine(F, "200", "STAFF WELFARE", "SNACKS")
                   ' Two lines are entered, and their total is 300 + 200 = 500.00.
                   Assert.Equal(2, F.LstAdd.Items.Count) : Assert.Equal("500.00", F.TxtTotal.Text)
                   F.CmdSave.PerformClick()
                   Assert.Contains("ReceiptNo : 5", Messages)
                   ' The adapter opens and closes its own connection on TranStr when it fills.
                   Dim Rows = New SqlDataAdapter("select cast(CusCode as int),cast(TCusCode as int),Flag,RecIss,Branch,BillNo,Amount,RefNo,RecIssNo,Remarks from Collection where EntryPoint='BRANCHCASHTRANSFER' order by Rno", TranStr)
                   Dim T As New DataTable : Rows.Fill(T)
                   Dim Got = T.Rows.Cast(Of DataRow).Select(Function(R) String.Join(",", R.ItemArray.Select(Function(V) CStr(V)))).ToList()
                   ' Each line gives a PA issue in branch 1 and its RE receipt in branch 2, from
                   ' the party to 900. Two cash rows then carry the voucher total of 500.00 with
                   ' the codes swapped, taking the first line's party 101 and remarks TEA. Bill
                   ' numbers are the flag plus voucher number 5.
                   Assert.Equal({"101,900,PA,I,1,PA5,300.00,11,5,TEA", "101,900,RE,R,2,RE5,300.00,11,5,TEA", "102,900,PA,I,1,PA5,200.00,11,5,SNACKS",
                                 "102,900,RE,R,2,RE5,200.00,11,5,SNACKS", "900,101,C,R,1,PA5,500.00,11,5,TEA", "900,101,C,I,2,RE5,500.00,11,5,TEA"}, Got)
                   ' CPayNo is stored back as 5, and the entry list is emptied after the save.
                   Assert.Equal(5, CInt(Scalar("TRAN", "select CPayNo from BControl")))
                   Assert.Equal(0, F.LstAdd.Items.Count)
               End Sub)
    End Sub

    ' Saves a voucher of one line through the form; its number comes from BControl (CPayNo / CRecNo + 1).
    Private Shared Function SaveVoucher(ByVal TranType As String, ByVal Amount As String, ByVal Party As String) As FrmBranchCashTransfer
        Dim F = NewTransfer(TranType)
        ' The remarks are VOUCHER plus the party's name, so the vouchers can be told apart by
        ' their remarks.
        AddLine(F, Amount, Party, "VOUCHER " & Party)
        F.CmdSave.PerformClick()
        Return F
    End Function

    Private Shared Function Grid(ByVal F As FrmBranchCashTransfer) As List(Of String)
        ' Each grid row becomes name, RecIss and amount to two decimals. Val turns an empty
        ' amount, such as the TOTAL row's, into 0.
        Return F.DataProduct.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("CusName").Value & "," & R.Cells("RecIss").Value & "," & Format(Val(R.Cells("Amount").Value & ""), "0.00"))).ToList()
    End Function

    Private Shared Function Amounts(ByVal Where As String) As String
        Dim T As New DataTable : Call New SqlDataAdapter("select cast(CusCode as int),Flag,Amount,Remarks,OthRemrks,De,AuditDate from Collection where EntryPoint='BRANCHCASHTRANSFER' and " & Where & " order by Rno", TranStr).Fill(T)
        ' The first six columns are joined, and ,A is added only when AuditDate is set. That tells
        ' an audited row from a released one.
        Return String.Join(";", T.Rows.Cast(Of DataRow).Select(Function(R) String.Join(",", R.ItemArray.Take(6).Select(Function(V) CStr(V))) & If(IsDBNull(R(6)), "", ",A")))
    End Function

    <Fact>
    Public Sub TransferListShowsVouchersByTypeWithTheirTotal()
        Ui.Run(Sub()
                   TransferMasters()
                   ' CPayNo 0 and CRecNo 5 make the payment voucher number 1 and the receipt
                   ' voucher number 6.
                   Exec("TRAN", "update BControl set CPayNo=0,CRecNo=5")
                   SaveVoucher("PAYMENT", "300", "SHOP EXPENSES")
                   Dim F = SaveVoucher("RECEIPT", "150", "STAFF WELFARE")
                   F.CboTranTypeV.Text = "ALL" : F.CmdView.PerformClick()
                   ' ALL shows both sides of each voucher: the payment lists its issue before its
                   ' receipt, and the receipt the other way round. Issues and receipts cancel to a
                   ' total of 0.00.
                   Assert.Equal({"SHOP EXPENSES,I,300.00", "SHOP EXPENSES,R,300.00", "STAFF WELFARE,R,150.00", "STAFF WELFARE,I,150.00", "TOTAL,,0.00"}, Grid(F))
                   F.CboTranTypeV.Text = "PAYMENT" : F.CmdView.PerformClick()
                   ' PAYMENT keeps only the issue rows, and the total of issues is negative: -(300
                   ' + 150) = -450.00.
                   Assert.Equal({"SHOP EXPENSES,I,300.00", "STAFF WELFARE,I,150.00", "TOTAL,,-450.00"}, Grid(F))
                   ' With the filter on, party STAFF WELFARE and node 1, Enter on CboNode is
                   ' expected to redraw the list with only that party's two rows.
                   F.CboTranTypeV.Text = "ALL" : F.ChkFilter.Checked = True : Pick(F.CmbParty, "STAFF WELFARE") : F.CboNode.Text = "1" : SendKey(F.CboNode, Keys.Enter)
                   Assert.Equal({"STAFF WELFARE,R,150.00", "STAFF WELFARE,I,150.00", "TOTAL,,0.00"}, Grid(F))
                   F.ChkFilter.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferAuditIsMarkedAndReleasedWithF3()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = SaveVoucher("PAYMENT", "300", "SHOP EXPENSES")
                   F.DataProduct.CurrentCell = F.DataProduct.Rows(0).Cells(0)
                   SendKey(F.DataProduct, Keys.F3)
                   ' F3 on an unaudited row stamps today's date in AuditDates and sets AuditDate
                   ' on branch 1's cash row.
                   Assert.Equal(Now.ToString("dd/MM/yyyy"), F.DataProduct.Rows(0).Cells("AuditDates").Value)
                   Assert.Equal("900,C,300.00,VOUCHER SHOP EXPENSES,,N,A", Amounts("Flag='C' and Branch=1"))
                   ' The without-audit view then holds only the zero total row, and the audited
                   ' view brings the row back.
                   F.RadioWOAudit.Checked = True : F.CmdView.PerformClick()
                   Assert.Equal({"TOTAL,,0.00"}, Grid(F))
                   F.RadioAudit.Checked = True : F.CmdView.PerformClick()
                   ' F3 on an audited row asks whether to release the audit. No keeps the date,
                   ' and the next F3, with no queued answer, clears it in the grid and in the
                   ' table.
                   Answers.Enqueue(DialogResult.No) : SendKey(F.DataProduct, Keys.F3)
                   Assert.Contains("This Data Already Audit Are You Release Audit", Messages)
                   Assert.NotEqual("", F.DataProduct.Rows(0).Cells("AuditDates").Value & "")
                   SendKey(F.DataProduct, Keys.F3)
                   Assert.Equal("", F.DataProduct.Rows(0).Cells("AuditDates").Value & "")
                   Assert.Equal("900,C,300.00,VOUCHER SHOP EXPENSES,,N", Amounts("Flag='C' and Branch=1"))
                   F.RadioAll.Checked = True
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferDeleteMarksTheWholeVoucher()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = SaveVoucher("PAYMENT", "300", "SHOP EXPENSES")
                   ' Delete on the second grid row is expected to mark the whole voucher: its two
                   ' party rows and two cash rows all get De 'Y', and the list shows only the zero
                   ' total.
                   F.DataProduct.CurrentCell = F.DataProduct.Rows(1).Cells(0)
                   SendKey(F.DataProduct, Keys.Delete)
                   Assert.Contains("Delete Sucess", Messages)
                   Assert.Equal(4, CInt(Scalar("TRAN", "select count(*) from Collection where EntryPoint='BRANCHCASHTRANSFER' and De='Y'")))
                   Assert.Equal({"TOTAL,,0.00"}, Grid(F))
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferEditsAmountOfOneLineRemarksAndOtherRemarks()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = NewTransfer("PAYMENT")
                   AddLine(F, "300", "SHOP EXPENSES", "TEA") : AddLine(F, "200", "STAFF WELFARE", "TEA")
                   F.CmdSave.PerformClick()
                   F.DataProduct.CurrentCell = F.DataProduct.Rows(0).Cells(0)
                   ' A on the first row with 350 changes that line. Its PA and RE rows become 350,
                   ' and both cash rows take the new total of 350 + 200 = 550.
                   Inputs.Enqueue("350") : SendKey(F.DataProduct, Keys.A)
                   Inputs.Enqueue("") : SendKey(F.DataProduct, Keys.A)
                   ' The amount stays 350 after the empty answer to the second A, as this check
                   ' shows.
                   Assert.Equal("101,PA,350.00,TEA,,N;101,RE,350.00,TEA,,N;102,PA,200.00,TEA,,N;102,RE,200.00,TEA,,N;900,C,550.00,TEA,,N;900,C,550.00,TEA,,N", Amounts("1=1"))
                   Inputs.Enqueue("snacks") : SendKey(F.DataProduct, Keys.R)
                   Inputs.Enqueue("for audit") : SendKey(F.DataProduct, Keys.O)
                   Inputs.Enqueue(Nothing) : SendKey(F.DataProduct, Keys.O)
                   ' Remarks and other remarks are stored in capitals on the cash row. The Nothing
                   ' answer to the second O leaves FOR AUDIT as it was.
                   Assert.Equal("900,C,550.00,SNACKS,FOR AUDIT,N", Amounts("Flag='C' and Branch=1"))
                   ' Five edit keys were sent, and four of them are expected to report success.
                   Assert.Equal(4, Messages.Where(Function(M) M = "Edit Succes").Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferAccountIsChangedFromTheFindPanel()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = SaveVoucher("PAYMENT", "300", "SHOP EXPENSES")
                   F.DataProduct.CurrentCell = F.DataProduct.Rows(0).Cells(0)
                   ' N opens the find panel for a new account. Picking one with Enter moves the
                   ' whole voucher to 102: the party rows by CusCode and the cash rows by
                   ' TCusCode.
                   SendKey(F.DataProduct, Keys.N)
                   Assert.True(F.PanelFind.Visible)
                   Pick(F.CboFind, "STAFF WELFARE") : SendKey(F.CboFind, Keys.Enter)
                   Assert.False(F.PanelFind.Visible)
                   Assert.Equal("102,PA,300.00,VOUCHER SHOP EXPENSES,,N;102,RE,300.00,VOUCHER SHOP EXPENSES,,N;900,C,300.00,VOUCHER SHOP EXPENSES,,N;900,C,300.00,VOUCHER SHOP EXPENSES,,N", Amounts("1=1"))
                   Assert.Equal(2, CInt(Scalar("TRAN", "select count(*) from Collection where Flag='C' and TCusCode=102")))
                   ' Escape closes the panel without a choice and leaves the global FindResult
                   ' empty.
                   SendKey(F.DataProduct, Keys.N) : SendKey(F.CboFind, Keys.Escape)
                   Assert.False(F.PanelFind.Visible) : Assert.Equal("", FindResult)
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferLinesShowThePartyAndCanBeDeleted()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = NewTransfer("PAYMENT")
                   ' Picking a party, without Enter, fills LstAddress: the seal in the header,
                   ' then subgroup, street, city with PIN, and PAN.
                   Pick(F.CmbParty, "SHOP EXPENSES")
                   Dim Shown = F.LstAddress.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToList()
                   Assert.Equal("SHOP EXPENSES SEAL-7", F.LstAddress.Columns(0).Text)
                   Assert.Equal({"INDIRECT EXPENSES", "12 MAIN ROAD", "SALEM   636001", "Pan No : ABCDE1234F"}, Shown)
                   AddLine(F, "300", "SHOP EXPENSES", "TEA") : AddLine(F, "200", "STAFF WELFARE", "TEA")
                   ' Deleting the first line renumbers the rest from 1, and the total drops to
                   ' 200.00.
                   F.LstAdd.Items(0).Selected = True : SendKey(F.LstAdd, Keys.Delete)
                   Assert.Equal("1,102,STAFF WELFARE,200.00,TEA", String.Join(",", F.LstAdd.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(I) I.Text)))
                   Assert.Equal("200.00", F.TxtTotal.Text)
                   ' An empty amount with remarks filled in must not add a line.
                   F.TxtAmount.Text = "" : F.TxtRemarks.Text = "X" : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Contains("Invalid Amount", Messages) : Assert.Equal(1, F.LstAdd.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferSaveRefusesBadEntries()
        Ui.Run(Sub()
                   TransferMasters()
                   Dim F = NewTransfer("PAYMENT")
                   ' Each bad entry is made alone, its message checked and then put right before
                   ' the next is tried. The order is no lines, a future date, no target branch, no
                   ' own branch, no CASHCODE, and finally No at the add question.
                   F.CmdSave.PerformClick()
                   Assert.Contains("Invalid Amount", Messages)
                   AddLine(F, "300", "SHOP EXPENSES", "TEA")
                   F.DtpDate.Value = Today.AddDays(1) : F.CmdSave.PerformClick()
                   Assert.Contains("Not Accept Future Date ", Messages)
                   F.DtpDate.Value = Today : F.CboReverse.Text = "" : F.CmdSave.PerformClick()
                   Assert.Contains("Invalid To Branch", Messages)
                   Dim Own = F.CboBranch.Text : F.CboBranch.Text = "" : F.CmdSave.PerformClick()
                   Assert.Contains("Invalid Branch", Messages) : F.CboBranch.Text = Own
                   Pick(F.CboReverse, "SECOND BRANCH")
                   ' CASHCODE is removed only for this one save and inserted again right after, as
                   ' TransferMasters had it.
                   Exec("MAIN", "delete from ParamControl where ParamCode='CASHCODE'") : F.CmdSave.PerformClick()
                   Assert.Contains("Invalid Reverse Branch A/C Code", Messages)
                   Exec("MAIN", "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',900)")
                   Answers.Enqueue(DialogResult.No) : F.CmdSave.PerformClick()
                   Assert.Contains("Do You Want Add Record", Messages)
                   ' Nothing is saved after the No, yet the entry list is emptied all the same.
                   Assert.Equal(0, CInt(Scalar("TRAN", "select count(*) from Collection where EntryPoint='BRANCHCASHTRANSFER'")))
                   Assert.Equal(0, F.LstAdd.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferOfAPettyCashCompanyNumbersByCounterAndWritesCollTran()
        Ui.Run(Sub()
                   TransferMasters()
                   AsCompany("SRR90", Sub()
                       ' Company SRR90 numbers the voucher from counter C1's PaymentNo, so 20
                       ' gives 21, which is written back to the counter.
                       Exec("MAIN", "update CashCounter set PaymentNo=20 where CashCounterCode='C1'")
                       Dim F = NewTransfer("PAYMENT")
                       ' The petty-cash box is ticked before the line is added.
                       F.ChkPettyCash.Checked = True
                       AddLine(F, "75", "SHOP EXPENSES", "BUS FARE")
                       F.CmdSave.PerformClick()
                       Assert.Contains("ReceiptNo : 21", Messages)
                       Assert.Equal(21, CInt(Scalar("MAIN", "select PaymentNo from CashCounter where CashCounterCode='C1'")))
                       ' The petty-cash line also goes to CollTran as one row: party 101, flag PA,
                       ' 75.00, PettyCash Y, bill type PA, CashCounterReport N.
                       Assert.Equal("101,PA,75.00,Y,PA,N", CStr(Scalar("TRAN", "select cast(cast(CusCode as int) as varchar(10))+','+Flag+','+cast(Amount as varchar(10))+','+PettyCash+','+BillType+','+CashCounterReport from CollTran")))
                       ' All four Collection rows of the voucher carry number 21 and
                       ' CashCounterReport N.
                       Assert.Equal(4, CInt(Scalar("TRAN", "select count(*) from Collection where CashCounterReport='N' and RecIssNo=21")))
                       F.CmdExit.PerformClick() : Assert.Equal(FormWindowState.Minimized, F.WindowState)
                   End Sub)
               End Sub)
    End Sub

    ' ---------- FrmCashCounterReportS ----------
    ' One day's trade of operator 1 at counter C1: a cash bill, a card bill, a cheque bill and a credit bill,
    ' a sales return, the drawer's opening and closing, a payment and a deleted bill; operator 2 sells once.
    Private Shared Sub ReportData()
        ' D is today in dd/MMM/yyyy form, quoted for SQL. Cols is the shared head of the column
        ' lists, and each insert completes it for its table.
        Dim D = "'" & Today.ToString("dd/MMM/yyyy") & "'", Cols = "(RDate,BillNo,RefNo,RecIssNo,YearControl,Branch,CashCounterCode,Node_Id,UpStaff,TCusCode,"
        Exec("MAIN", "delete from Customer where CusCode in(101,201,202)", "insert into Customer (CusCode,CusName) values (101,'SHOP EXPENSES')", "delete from SubProduct where SubCode=1", "delete from Operator where Oper_Code=2",
             "insert into Operator (Oper_Code,OperName,OperPass,Active) values (2,'CLERK','clerk','Y')",
             "insert into Customer (CusCode,CusName) values (201,'RAVI')", "insert into Customer (CusCode,CusName) values (202,'SITA')",
             "insert into SubProduct (SubCode,SubProName) values (1,'RING')")
        Exec("TRAN", "delete from Sales", "delete from SalesTmp", "delete from Collection", "delete from CollectionTmp", "delete from CardTrans", "delete from SalesReturn", "delete from CollTran",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA1',1,1,'2026',1,'C1','1',1,201,1,2,500,475,900,5,50,950,'I','N')",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA2',2,2,'2026',1,'C1','1',1,202,1,1,500,500,480,5,20,500,'I','N')",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA3',3,3,'2026',1,'C1','1',1,201,1,1,300,300,290,5,10,300,'I','N')",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA4',4,4,'2026',1,'C1','1',1,202,1,1,200,200,190,5,10,200,'I','N')",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De,DelReason) values (" & D & ",'SA5',5,5,'2026',1,'C1','1',1,201,1,1,100,100,95,5,5,100,'I','Y','WRONG ITEM')",
             "insert into Sales " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA6',6,6,'2026',1,'C1','1',2,202,1,1,700,700,665,5,35,700,'I','N')",
             "insert into SalesTmp " & Cols & "SubCode,Pieces,MRP,Rate,Amount,TaxPer,Tax,Total,RecIss,De) values (" & D & ",'SA9',9,9,'2026',1,'C1','1',1,202,1,-1,100,100,-95,5,-5,-100,'I','N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De) values (" & D & ",'SA1',1,1,'2026',1,'C1','1',1,201,1,'C','I',950,'N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De) values (" & D & ",'SA2',2,2,'2026',1,'C1','1',1,202,1,'R','I',500,'N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De) values (" & D & ",'SA3',3,3,'2026',1,'C1','1',1,201,1,'Q','I',300,'N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De) values (" & D & ",'SA4',4,4,'2026',1,'C1','1',1,202,1,'CR','I',200,'N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De) values (" & D & ",'SA6',6,6,'2026',1,'C1','1',2,202,1,'C','I',700,'N')",
             "insert into Collection " & Cols & "CusCode,Flag,RecIss,Amount,De,Remarks,EntryPoint) values (" & D & ",'PA7',7,7,'2026',1,'C1','1',1,900,101,'PA','I',120,'N','TEA','BRANCHCASHTRANSFER')",
             "insert into SalesReturn (RDate,RefNo,RecIssNo,YearControl,Branch,CashCounterCode,Node_Id,UpStaff,TCusCode,SubCode,Pieces,MRP,Rate,Amount,Tax,Total,RecIss,UpTime,De) values (" & D & ",8,8,'2026',1,'C1','1',1,201,1,1,100,95,95,5,100,'R'," & D & ",'N')",
             "insert into CardTrans (RDate,CardAmount,Pieces,Amount,RecIss,CashCounterCode,Branch,UpStaff,De) values (" & D & ",0,0,1000,'R','C1',1,1,'N')",
             "insert into CardTrans (RDate,CardAmount,Pieces,Amount,RecIss,CashCounterCode,Branch,UpStaff,De) values (" & D & ",500,3,1500,'I','C1',1,1,'N')")
    End Sub

    Private Shared Function Cells(ByVal G As C1.Win.C1FlexGrid.C1FlexGrid) As List(Of String)
        ' Each grid row becomes its cells joined by |, with null cells turned into empty strings,
        ' so tests can look for a row by one string.
        Return Enumerable.Range(0, G.Rows.Count).Select(Function(R) String.Join("|", Enumerable.Range(0, G.Cols.Count).Select(Function(C) CStr(G(R, C) & "")))).ToList()
    End Function

    Private Shared Function OpenReport() As FrmCashCounterReportS
        Ui.OpenFromMenu("MnuCashCounterReportS")
        Dim F = Forms.FrmCashCounterReportS
        F.SkTimer.Enabled = False
        ' CboUser is left empty, and both dates are set to today, the date of every seeded row.
        Pick(F.CboBranch, "MAIN BRANCH") : Pick(F.CboCashCounter, "COUNTER 1") : F.CboUser.Text = "" : F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
        Return F
    End Function

    ' The grid's column of that caption, and its row of operator 1 (ADMIN).
    Private Shared Sub Cell(ByVal F As FrmCashCounterReportS, ByVal Caption As String)
        Dim G = F.C1FlexGrid2
        ' Captions are compared in capitals, so the lookup does not depend on how the header is
        ' cased.
        G.Col = Enumerable.Range(0, G.Cols.Count).First(Function(C) UCase(G(0, C) & "") = Caption)
        G.Row = Enumerable.Range(0, G.Rows.Count).First(Function(R) CStr(G(R, 0) & "").StartsWith("ADMIN"))
        ' The cell of operator 1 in the caption's column is selected, then DoubleClick is raised
        ' to drill into it.
        Raise(G, "DoubleClick")
    End Sub

    <Fact>
    Public Sub ReportShowsTheDayBySectionForTheChosenUser()
        Ui.Run(Sub()
                   ReportData()
                   Dim F = OpenReport()
                   F.CmdView.PerformClick()
                   Dim G = Cells(F.C1FlexGrid2)
                   ' The expected rows are cash 950, card 500, and total sales of 950 + 500 + 300
                   ' + 200 = 1950. They also hold the closing card line (500.00, 3.0, 1500.00),
                   ' the 1000.00 opening, credit bill 4, the RING return of bill 8, the payment's
                   ' remark, the deleted bill with its customer and reason, and a one-line total
                   ' of 300.
                   For Each Row In {"CASH SALES|950.00|", "CARD SALES|500.00|", "TOTAL SALES|1950.00|", "Rs. 500.00|3.0|1500.00", "OPENING|1000.00|", "SALES-CASH|950.00|",
                                    "CASH IN HAND||1500.00", "Difference||450.00", "No : 4|200.00|", "RING|No 8/1|100.00", "TEA||", "RAVI (5)||100.00", "WRONG ITEM||", "Total ( 1 )|300.00|"}
                       Assert.Contains(Row, G)
                   Next
                   ' Choosing CLERK shows only operator 2's 700 of cash.
                   Pick(F.CboUser, "CLERK") : F.CmdView.PerformClick()
                   Assert.Contains("CASH SALES|700.00|", Cells(F.C1FlexGrid2)) : Assert.DoesNotContain("CASH SALES|950.00|", Cells(F.C1FlexGrid2))
                   ' A to-date before the from-date must be refused with Invalid Date.
                   F.DtpToDate.Value = Today.AddDays(-1) : SendKey(F.DtpToDate, Keys.Enter)
                   Assert.Contains("Invalid Date", Messages)
                   F.CmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportCashViewIsTheSignedInOperatorsOwn()
        Ui.Run(Sub()
                   ReportData()
                   Dim F = OpenReport()
                   Pick(F.CboUser, "CLERK") : F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
                   ' The report's user is CLERK, yet the cash-view menu item is expected to show
                   ' operator 1's 950 instead.
                   Ui.OpenFromMenu("MnuCashView") : F.SkTimer.Enabled = False
                   Assert.Contains("CASH SALES|950.00|", Cells(F.C1FlexGrid2)) : Assert.DoesNotContain("CASH SALES|700.00|", Cells(F.C1FlexGrid2))
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportStaffSummaryByDayAndByMonth()
        Ui.Run(Sub()
                   ReportData()
                   Dim F = OpenReport()
                   ' F5 fills the staff summary: a row for each operator and day, then a total
                   ' row.
                   SendKey(F, Keys.F5)
                   Dim G = Cells(F.C1FlexGrid2), Day = Today.ToString("dd/MM/yyyy")
                   Assert.Equal("User|Date|PAY IN|Cash Sales|Cheque Sales|Card Sales|Credit Sales|SALES RETURN|PAYMENT|SALES|SALESCOUNT|PAY OUT|CASH|CARDI|CHEQUEI|CREDITI|SALESTOTAL", G(0))
                   ' The user cell is the name padded to 100 characters, then a backquote and the
                   ' code. Operator 1 has pay in 1000, payment 120, pay out 1500 and count 5
                   ' (2+1+1+1 pieces, without the deleted bill).
                   Assert.Equal(LSet("ADMIN", 100) & "`1|" & Day & "|1000.00|950.00|300.00|500.00|200.00|200.00|120.00|1950.00|5.00|1500.00|450.00|500.00|300.00|200.00|1950.00", G(1))
                   Assert.StartsWith(LSet("CLERK", 100) & "`2|" & Day & "||700.00|", G(2))
                   ' The totals add operator 2's single bill: cash 950 + 700 = 1650, sales 1950 +
                   ' 700 = 2650, count 5 + 1 = 6, and CASH 450 + 700 = 1150.
                   Assert.Equal("Total||1000.00|1650.00|300.00|500.00|200.00|200.00|120.00|2650.00|6.00|1500.00|1150.00|500.00|300.00|200.00|2650.00", G(3))
                   ' The month view is asked for with No at the user break-up question, and the
                   ' result's first data row is a total dated the first of the month. The box is
                   ' unticked again straight away.
                   F.ChkMonthSummary.Checked = True : Answers.Enqueue(DialogResult.No) : SendKey(F, Keys.F5) : F.ChkMonthSummary.Checked = False
                   Assert.Contains("User Wise BreakUp", Messages)
                   Assert.StartsWith("Total|01/" & Today.ToString("MM/yyyy") & "|1000.00|1650.00|", Cells(F.C1FlexGrid2)(1))
                   Assert.Equal(3, F.C1FlexGrid2.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportDrillsFromTheSummaryIntoBillsAndOneBill()
        Ui.Run(Sub()
                   ReportData()
                   ' A free piece (Free 'Y', no amount) is added to return 8, so that return's
                   ' drill also shows a FREE line.
                   Exec("TRAN", "insert into SalesReturn (RDate,RefNo,RecIssNo,YearControl,Branch,CashCounterCode,Node_Id,UpStaff,TCusCode,SubCode,Pieces,Free,Amount,Tax,Total,RecIss,De) values ('" & Today.ToString("dd/MMM/yyyy") & "',8,8,'2026',1,'C1','1',1,201,1,1,'Y',0,0,0,'R','N')")
                   Dim F = OpenReport()
                   SendKey(F, Keys.F5)
                   ' Double-clicking operator 1's cash cell lists the bills in C1FlexGrid3.
                   ' Setting Row on that grid then opens the bill's items in C1FlexGrid1.
                   Cell(F, "CASH SALES")
                   Assert.True(F.C1FlexGrid3.Visible)
                   ' Bill SA1 shows 2 pieces, 900.00 before tax, 50.00 tax and 950.00 total.
                   Assert.StartsWith("RAVI|1|" & Today.ToString("dd/MMM/yyyy") & "|1|1|2|900.00|50.00|950.00|1|2026|201|1|C1|CASH SALES|", Cells(F.C1FlexGrid3)(2))
                   F.C1FlexGrid3.Row = 2
                   Assert.True(F.C1FlexGrid1.Visible)
                   Assert.Contains("|RING|2|500.00|475.00|950.00", Cells(F.C1FlexGrid1))
                   SendKey(F.C1FlexGrid3, Keys.Escape) : Assert.False(F.C1FlexGrid3.Visible)
                   Cell(F, "SALES RETURN")
                   ' Return 8 shows 2 pieces, the charged one and the free one, with 95.00 plus
                   ' 5.00 tax making 100.00.
                   Assert.Contains("RAVI|8|" & Today.ToString("dd/MMM/yyyy") & "|1|2|2|95.00|5.00|100.00|8|2026|201|1|C1|SR|", Cells(F.C1FlexGrid3))
                   F.C1FlexGrid3.Row = Cells(F.C1FlexGrid3).FindIndex(Function(R) R.StartsWith("RAVI|8|"))
                   Assert.Contains("|RING|1|100.00|95.00|100.00", Cells(F.C1FlexGrid1)) : Assert.Contains("|RING|1|FREE||", Cells(F.C1FlexGrid1))
                   ' The SalesTmp bill 9 of customer 202 is also listed among the returns.
                   Assert.StartsWith("SITA|9|", Cells(F.C1FlexGrid3)(2))
                   F.C1FlexGrid3.Row = 2
                   Assert.Contains("|RING|1|100.00|100.00|100.00", Cells(F.C1FlexGrid1))
                   ' Each pair is a caption and the row expected in C1FlexGrid1. Every drill also
                   ' ends with a Total row equal to that row's amount.
                   For Each Pair In {({"PAYMENT", "|SHOP EXPENSES||7||120.00"}), ({"CHEQUEI", "|RAVI||3||300.00"}), ({"CREDITI", "|SITA||4||200.00"})}
                       Cell(F, Pair(0))
                       Assert.Contains(Pair(1), Cells(F.C1FlexGrid1))
                       Assert.Contains("|Total||||" & Split(Pair(1), "|").Last, Cells(F.C1FlexGrid1))
                   Next
                   SendKey(F.C1FlexGrid1, Keys.Escape) : Assert.False(F.C1FlexGrid1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportPrintsOnLaserOrAsTextAfterItsChecks()
        Ui.Run(Sub()
                   ReportData()
                   Exec("TRAN", "delete from BranchInventoryTrans")
                   Dim F = OpenReport()
                   F.CmdView.PerformClick()
                   ' Ctrl+P without the audit box ticked must be refused.
                   F.ChkAudit.Checked = False : SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control)
                   Assert.Contains("Kindly Check Audit", Messages)
                   F.ChkAudit.Checked = True
                   Dim Start = Now
                   SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control)
                   ' With no answer queued, the laser print is expected. The queued No below gives
                   ' the text print named CashReport instead.
                   Assert.Contains("Do You Want Lazer Print", Messages) : Printed(Start, "Untitled", "CASH SALES")
                   Start = Now : Answers.Enqueue(DialogResult.No) : SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control)
                   Assert.Contains("Print Over", Messages) : Printed(Start, "CashReport")
                   ' A branch receipt for today that is still not received (Recd 'N') stops
                   ' printing after the laser question.
                   Exec("TRAN", "insert into BranchInventoryTrans (TranDate,Branch,RecIss,Recd,De) values ('" & Today.ToString("dd/MMM/yyyy") & "',1,'R','N','N')")
                   Messages.Clear() : SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control)
                   Assert.Equal({"Do You Want Lazer Print", "Branch Receipts is Pending"}, Messages)
                   Exec("TRAN", "delete from BranchInventoryTrans")
                   ' OFFLINESERVER is a shared global and is restored in Finally. While it is set,
                   ' both the laser and the text path must stop on Offline DataTransfer Pending.
                   Dim Was = OFFLINESERVER : OFFLINESERVER = "127.0.0.1" : Messages.Clear()
                   Try
                       SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control) : Answers.Enqueue(DialogResult.No) : SendKey(F.C1FlexGrid2, Keys.P Or Keys.Control)
                   Finally
                       OFFLINESERVER = Was
                   End Try
                   Assert.Equal({"Do You Want Lazer Print", "Offline DataTransfer Pending", "Do You Want Lazer Print", "Offline DataTransfer Pending"}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportExportsTheGridToExcel()
        Ui.Run(Sub()
                   ReportData()
                   ' The .xls name is appended to a temp file name, so the export writes a new
                   ' file beside the empty one that GetTempFileName creates.
                   Dim F = OpenReport(), File = IO.Path.GetTempFileName() & ".xls"
                   F.CmdView.PerformClick()
                   Inputs.Enqueue(File) : SendKey(F.C1FlexGrid2, Keys.F4)
                   ' The export is tab-separated text.
                   Assert.Contains("CASH SALES" & vbTab & "950.00" & vbTab, IO.File.ReadAllText(File))
                   ' F4 with no file name queued must be refused with InValid File.
                   SendKey(F.C1FlexGrid2, Keys.F4)
                   Assert.Contains("InValid File", Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub SalesViewOfCompanyFreshShowsPrintsAndExportsTaxWise()
        Ui.Run(Sub()
                   ReportData()
                   Dim File = IO.Path.GetTempFileName() & ".xls"
                   Try
                       AsCompany("FRESH", Sub()
                           ' The open form is closed first so that it opens again under FRESH.
                           ' Finally closes it once more so other tests do not reuse FRESH's form.
                           Forms.FrmCashCounterReportS.Close()
                           Dim F = OpenReport()
                           F.CmdSalesView.PerformClick()
                           Assert.Contains("Process Finished", Messages)
                           Dim G = Cells(F.Msf)
                           Assert.EndsWith("|SALES 5.00%||2525.00", G.First(Function(R) R.Contains("SALES 5.00%")))
                           ' The day total of 6.0 pieces and 2650.00 matches the staff summary's
                           ' totals.
                           Assert.EndsWith("|Day Total|6.0|2650.00", G.First(Function(R) R.Contains("Day Total")))
                           Inputs.Enqueue(File) : SendKey(F.Msf, Keys.F4)
                           Assert.Contains("Day Total", IO.File.ReadAllText(File))
                           Dim Start = Now : Answers.Enqueue(DialogResult.No) : SendKey(F.Msf, Keys.P Or Keys.Control)
                           Printed(Start, "SupSales")
                           SendKey(F.Msf, Keys.Escape) : Assert.False(F.Msf.Visible)
                       End Sub)
                   Finally
                       Forms.FrmCashCounterReportS.Close() ' opened as FRESH's
                   End Try
               End Sub)
    End Sub

    ' ---------- RepBranchIssueReport ----------
    ' Each work table holds rows naming it; SKPR holds Rows of them.
    Private Shared Sub IssueData(ByVal Rows As Integer)
        Dim D = "'" & Today.ToString("dd/MMM/yyyy") & "'"
        Dim Sqls As New List(Of String)
        For Each T In {"SKBranchIssue", "SKPR", "SKIndBalView", "SKStkReps", "SKJobCardRep", "SKJobCardRepIss", "SKLedAcRep", "SKLedAcRepAll", "SKSavDAYBOOK"}
            Sqls.Add("delete from " & T)
            ' Every work table except SKPR gets one row whose text is the table's own name, in
            ' ItemName for SKStkReps and in Details otherwise. Each report can then be told by
            ' which name it shows.
            If T <> "SKPR" Then Sqls.Add("insert into " & T & If(T = "SKStkReps", " (ItemName) values ('", " (Details) values ('") & T & "')")
        Next
        ' SKPR gets Rows lines numbered from 1, which lets the paging test reach a second page.
        For I = 1 To Rows : Sqls.Add("insert into SKPR (RDate,IntLineSet,Details) values (" & D & "," & I & ",'SKPR')") : Next
        Exec("TRAN", Sqls.ToArray)
    End Sub

    Private Shared Function OpenIssueReport(ByVal Filter As String) As RepBranchIssueReport
        ' MnuBranchIssueReport is searched one level below the main menu's items, and its sub-item
        ' whose text is the filter is clicked. First throws when either one is missing.
        Dim Rep = Forms.MainForm.MenuStrip1.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(G) G.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(M) M.Name = "MnuBranchIssueReport")
        Rep.DropDownItems.Cast(Of ToolStripItem).First(Function(I) I.Text = Filter).PerformClick()
        Forms.RepBranchIssueReport.SkTimer.Enabled = False
        Return Forms.RepBranchIssueReport
    End Function

    ' The viewer's header lines and the cells of its rows on view, and its page line.
    Private Shared Function Shown(ByVal F As RepBranchIssueReport) As String
        Dim V = F.AxCrystalActiveXReportViewer1
        ' The viewer is read from its child controls: the first Label is the header with CRs
        ' removed, the first ListView's rows are joined by |, and the first label of its first
        ' Panel is the page line.
        Return V.Controls.OfType(Of Label).First.Text.Replace(vbCr, "") & vbLf & String.Join(vbLf, V.Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).Select(Function(I) String.Join("|", I.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(X) X.Text)))) &
               vbLf & V.Controls.OfType(Of Panel).First.Controls.OfType(Of Label).First.Text
    End Function

    <Fact>
    Public Sub IssueReportShowsEachFilterFromItsTableWithItsParameters()
        Ui.Run(Sub()
                   IssueData(2)
                   For Each Case1 In {"BRANCHISSUE BranchIssue SKPR", "INDENT BranchIssue SKBranchIssue", "INDENTSTATUS IndentReport SKIndBalView", "BRANCHRECEIPTS BranchReceipts SKBranchIssue",
                                      "BRANCHRECEIPTSSTATUS IndentReport SKIndBalView", "BRANCHISSUEALL BranchIssueAll SKPR", "PURCHASEORDER PurchaseOrder SKBranchIssue", "PURCHASEENQUIRY PurchaseEnquiry SKPR",
                                      "PURCHASERETURN PurchaseReturn SKPR", "STOCKREPS StockBatchRep SKStkReps", "STOCKSALESREPS StockBatchSalesRep SKStkReps", "METERIALWITHVEHICLE MeterialWiseReport SKPR",
                                      "MACHINEWITHSHIFT MachineShiftWise SKPR", "SHIFTWITHPIT ShiftWiseReport SKPR", "JOBCARDRECEIPTS JobCardReceipt SKJobCardRep", "JOBCARDISSUE JobCardIssue SKJobCardRepIss",
                                      "ACCOUNTSLEDGER AccountsLedger SKLedAcRep", "ACCOUNTSLEDGERS AccountsLedgerS SKLedAcRep", "ACCOUNTSLEDGERALL AccountsLedgerAll SKLedAcRepAll", "DAYBOOK DAYBOOK SKSavDAYBOOK"}
                       ' Each case holds the filter, the report title the header starts with, and
                       ' the table whose row text must appear.
                       Dim W = Case1.Split(" "c), F = OpenIssueReport(W(0)), Text = Shown(F)
                       ' Pipes are put round both sides so that Contains matches a whole cell and
                       ' not part of one.
                       Assert.Equal(W(0), BranchIssueFilter) : Assert.StartsWith(W(1) & vbLf, Text) : Assert.Contains("|" & W(2) & "|", "|" & Text.Replace(vbLf, "|") & "|")
                       ' Opening a filter sets two globals: BranchIssueFilter to the filter, and
                       ' ProductionReportFilter to the filter plus REPORT.
                       Assert.Equal(W(0) & " REPORT", ProductionReportFilter)
                   Next
                   Assert.Contains("Prepared By. ADMIN", Shown(OpenIssueReport("ACCOUNTSLEDGER")))
                   ' The 20 filters plus the extra ACCOUNTSLEDGER open make 21 reports, each with
                   ' a start and a finished message, so 42.
                   Assert.Equal(2 * 21, Messages.Where(Function(M) M = "Report Generate Start" Or M = "Finished").Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub IssueReportPagesPrintsAndExportsTheShownReport()
        Ui.Run(Sub()
                   IssueData(45)
                   Dim F = OpenIssueReport("BRANCHISSUE"), File = IO.Path.GetTempFileName() & ".xls"
                   ' Since 45 rows make two pages, a page holds between 23 and 44 rows.
                   Assert.EndsWith("Page 1 of 2   (45 rows)", Shown(F))
                   F.CmdNextPageIcon.PerformClick() : Assert.EndsWith("Page 2 of 2   (45 rows)", Shown(F))
                   F.CmdPreviousPageIcon.PerformClick() : Assert.EndsWith("Page 1 of 2   (45 rows)", Shown(F))
                   F.CmdLastPageIcon.PerformClick() : Assert.EndsWith("Page 2 of 2   (45 rows)", Shown(F))
                   F.CmdFirstPageIcon.PerformClick() : Assert.EndsWith("Page 1 of 2   (45 rows)", Shown(F))
                   Dim Start = Now : F.CmdPrintIcon.PerformClick() : Printed(Start, "Untitled", "SKPR")
                   For Each Case1 In {"BRANCHISSUE BranchIssue SKPR", "BRANCHISSUEALL BranchIssueAll SKPR", "STOCKSALESREPS StockBatchSalesRep SKStkReps"}
                       Dim W = Case1.Split(" "c)
                       ' Save makes the viewer's export button visible, and the queued file name
                       ' answers its prompt.
                       F = OpenIssueReport(W(0)) : F.CmdSave.PerformClick()
                       Dim Export = F.AxCrystalActiveXReportViewer1.Controls.OfType(Of Panel).First.Controls.OfType(Of Button).First
                       Assert.True(Export.Visible)
                       Inputs.Enqueue(File) : Export.PerformClick()
                       Dim Lines = IO.File.ReadAllLines(File)
                       ' The exported file starts with the report title, and its last line holds
                       ' the table's row text.
                       Assert.Equal(W(1), Lines(0)) : Assert.Contains(W(2), Lines.Last)
                   Next
                   ' One Export Over is expected for each export, three in all.
                   Assert.Equal(3, Messages.Where(Function(M) M = "Export Over").Count)
               End Sub)
    End Sub
End Class
