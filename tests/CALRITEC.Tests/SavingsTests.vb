Imports System.Data.SqlClient

''' <summary>The savings and receipt forms: festival receipts, harvest issues, savings posting and recovery.</summary>
Public Class SavingsTests
    ' The query's rows as "a|b|c" (numbers without trailing zeros).
    Private Shared Function Rows(ByVal Sql As String, Optional ByVal Main As Boolean = False) As String()
        Dim L As New List(Of String)
        ' Main picks the company database; by default the query runs on the year's transaction
        ' database, where most of the tables these tests check live.
        Using Con As New SqlConnection(If(Main, MainStr, TranStr))
            Con.Open()
            Using Rd = New SqlCommand(Sql, Con).ExecuteReader
                While Rd.Read
                    ' Each row becomes its columns joined by "|", so a test can compare a whole
                    ' row against one literal; a decimal goes through Double so 1500.00 reads
                    ' "1500" and 0.800 reads "0.8", and any other value, a database null included,
                    ' is joined with "" so a null becomes an empty field, as in the trailing "|"
                    ' of "3|HI|R|2500|".
                    L.Add(String.Join("|", Enumerable.Range(0, Rd.FieldCount).Select(Function(I) If(TypeOf Rd(I) Is Decimal, CStr(CDbl(Rd(I))), Rd(I) & ""))))
                End While
            End Using
        End Using
        Return L.ToArray
    End Function

    Private Shared Function D(ByVal Day As Date) As String
        ' Literal dates in the test SQL are written with the month as a name, so the day and the
        ' month cannot be read the wrong way round.
        Return Format(Day, "dd/MMM/yyyy")
    End Function

    ' Two accounts in SavTran1, one last paid a month ago and one this month, and the day's rates.
    Private Shared Sub SavAutoRows()
        ' SavTran is emptied as well, so the import test can expect exactly the two copied rows.
        Exec("TRAN", "delete from SavTran1 delete from SavTran")
        ' The due account was last paid a month back, with 3 instalments and 5000; the posting
        ' test expects the instalment count to become 4.
        Exec("TRAN", "insert into SavTran1 (SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount) values ('S-DUE','" & D(Today.AddMonths(-1)) & "',5,5,3,5000)")
        Exec("TRAN", "insert into SavTran1 (SavNo,RecDate,RecIssNo,RefNo,No_Ins,Amount) values ('S-PAID','" & D(Today) & "',6,6,4,1000)")
        ' Gold and silver rows dated today; the form shows their rates as 6250 and 90, and the
        ' posted weight 0.8 matches 5000 divided by the gold rate 6250.
        Exec("MAIN", "delete from BullionRate insert into BullionRate values ('" & D(Today) & "','G',91.6,6250) insert into BullionRate values ('" & D(Today) & "','S',100,90)")
    End Sub

    Private Shared Function OpenSavAuto() As FrmSavAuto
        ' The form is reached through the default instance that the menu opens, so the test
        ' inspects the same form the program uses.
        OpenFromMenu("MnuSavAuto")
        Dim F = Forms.FrmSavAuto
        F.DtpTranDate.Value = Today
        F.CmdView.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub SavAutoListsTheAccountsNotPaidThisMonth()
        Ui.Run(Sub()
                   SavAutoRows()
                   Dim F = OpenSavAuto()
                   ' Row 0 of each grid is its header, so a count of 2 means one account: the due
                   ' one in Msf and the one paid today in Msf1.
                   Assert.Equal(2, F.Msf.Rows.Count) : Assert.Equal("S-DUE", F.Msf(1, "SavNo"))
                   Assert.Equal(2, F.Msf1.Rows.Count) : Assert.Equal("S-PAID", F.Msf1(1, "SavNo"))
                   Assert.Equal(6250, Val(F.TxtGRate.Text)) : Assert.Equal(90, Val(F.TxtSRate.Text))
                   ' Space toggles the mark on the current row, row 1 here; the label then counts
                   ' the marked rows and sums their amounts, 1 and 5000, and a second Space clears
                   ' the mark.
                   SendKey(F.Msf, Keys.Space)
                   Assert.Equal("Y", F.Msf(1, "Sele")) : Assert.Contains("Nos [ 1 ]  Amnount  [ 5000 ]", F.lblcount.Text)
                   SendKey(F.Msf, Keys.Space)
                   Assert.Equal("", F.Msf(1, "Sele") & "")
               End Sub)
    End Sub

    <Fact>
    Public Sub SavAutoPostsTheMarkedInstalmentAndCopiesIntoSavTran()
        Ui.Run(Sub()
                   SavAutoRows()
                   ' With the counters set to 100 and 40, the post must take the next numbers, 101
                   ' and 41, and leave the counters at those values.
                   Exec("MAIN", "update Scheme set RecptNo=100 where SchemeCode=10") : Exec("TRAN", "update BControl set RefNo=40")
                   Dim F = OpenSavAuto()
                   ' F1 fills each list before the first entry is chosen; those choices appear as
                   ' the counter code C1 and user 1 in the posted row.
                   SendKey(F.CboCashCounter, Keys.F1) : F.CboCashCounter.SelectedIndex = 0
                   SendKey(F.CboUser, Keys.F1) : F.CboUser.SelectedIndex = 0
                   SendKey(F.Msf, Keys.Space)
                   F.cmdSave.PerformClick()
                   ' An empty Messages means the save showed no box at all.
                   Assert.Empty(Messages)
                   Using Con As New SqlConnection(TranStr)
                       Con.Open()
                       Dim Rd = New SqlCommand("select No_Ins,RecIssNo,RefNo,GRate,SRate,Weight,CashCounterCode,Node_ID,UpStaff,RecDate from SavTran1 where SavNo='S-DUE'", Con).ExecuteReader
                       Rd.Read()
                       ' No_Ins goes from 3 to 4, the numbers come one past the counters and the
                       ' rates are today's; the values are compared as Double because the columns
                       ' mix integer and decimal types.
                       Assert.Equal({4, 101, 41, 6250, 90, 0.8}, {Rd(0), Rd(1), Rd(2), Rd(3), Rd(4), Rd(5)}.Select(Function(V) CDbl(V)).ToArray)
                       ' Node_ID and UpStaff are both 1 for the operator the shared start signs
                       ' in.
                       Assert.Equal({"C1", "1", "1"}, {Rd(6) & "", Rd(7) & "", Rd(8) & ""})
                       Assert.Equal(Today, CDate(Rd(9)))
                   End Using
                   Assert.Equal(101, CInt(Scalar("MAIN", "select RecptNo from Scheme where SchemeCode=10")))
                   Assert.Equal(41, CInt(Scalar("TRAN", "select RefNo from BControl")))
                   ' After the save both grids reload: the due list keeps only its header, and the
                   ' paid list grows to two accounts.
                   Assert.Equal(1, F.Msf.Rows.Count) : Assert.Equal(3, F.Msf1.Rows.Count)
                   ' The import copies SavTran1 into SavTran; a count of 2 means both accounts
                   ' were copied, with the posted weight carried over.
                   F.cmdImport.PerformClick()
                   Assert.Contains("Success", Messages)
                   Assert.Equal(2, CInt(Scalar("TRAN", "select count(*) from SavTran")))
                   Assert.Equal(0.8, CDbl(Scalar("TRAN", "select Weight from SavTran where SavNo='S-DUE'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavAutoRefusesAMissingRateOrCounter()
        Ui.Run(Sub()
                   SavAutoRows()
                   Dim F = OpenSavAuto()
                   SendKey(F.Msf, Keys.Space)
                   ' With the list emptied no counter can be selected, so the save is refused
                   ' before the rate is checked.
                   F.CboCashCounter.Items.Clear() : F.cmdSave.PerformClick()
                   Assert.Contains("Invalid CashCounter", Messages)
                   SendKey(F.CboCashCounter, Keys.F1) : F.CboCashCounter.SelectedIndex = 0
                   SendKey(F.CboUser, Keys.F1) : F.CboUser.SelectedIndex = 0
                   ' The rate box still shows the viewed 6250 when the rows are removed, yet the
                   ' save is refused.
                   Exec("MAIN", "delete from BullionRate")
                   F.cmdSave.PerformClick()
                   Assert.Contains("Invalid Gold Rate", Messages)
                   ' The instalment count is still 3, so neither refused save wrote anything.
                   Assert.Equal(3, CInt(Scalar("TRAN", "select No_Ins from SavTran1 where SavNo='S-DUE'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavingsRecoveryRebuildsThePaymentsFromTheSmsLog()
        Ui.Run(Sub()
                   Exec("MAIN", "delete from SmsTable delete from Customer where CusCode=9001 insert into Customer (CusCode,CusName) values (9001,'RANI')")
                   ' There are three message shapes: a plain payment with Rs and Rt No, and two
                   ' with a Sav No, one giving an amount and one a weight in grams.
                   For Each M In {"Thanks For Your Savings Payment 12345 Rs.500,Rt No:678. By BRIROVEL Jewellers",
                                  "Thank u for payment of your Sav No:777 By Rs 1000 At ReceiptNo 55. By BRIROVEL Jewellers",
                                  "Thank u for payment of your Sav No:888 By Wt 1.250 Gm At ReceiptNo 56. By BRIROVEL Jewellers"}
                       ' The messages carry a time of day, so a range from today to today must
                       ' still include times later than midnight.
                       Exec("MAIN", "insert into SmsTable (Message,InsertDate,CusCode,Mobile) values ('" & M & "','" & D(Today) & " 10:30',9001,'9876543210')")
                   Next
                   ' This message is three days old, outside the range, and must not be counted.
                   Exec("MAIN", "insert into SmsTable (Message,InsertDate,CusCode) values ('Thanks For Your Savings Payment 999 Rs.5,Rt No:1. By BRIROVEL Jewellers','" & D(Today.AddDays(-3)) & "',9001)")
                   OpenFromMenu("MnuSavingsRecovery")
                   Dim F = Forms.FrmSavingsRecovery
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
                   F.CmdView.PerformClick()
                   Assert.Empty(Messages)
                   ' The rows are sorted because the grid's order is not fixed; Val turns "1.250"
                   ' into 1.25 and an empty cell into 0.
                   Dim Got = Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "SavNo") & "|" & Val(F.Msf(R, "Amount") & "") & "|" & Val(F.Msf(R, "Weight") & "") & "|" & F.Msf(R, "RecIssNo") & "|" & F.Msf(R, "CusName")).OrderBy(Function(S) S).ToArray
                   Assert.Equal({"12345|500|0|678|RANI", "777|1000|0|55|RANI", "888|0|1.25|56|RANI"}, Got)
                   ' The recovery table's name ends with Node_Id; it holds exactly the three
                   ' messages from today.
                   Assert.Equal(3, CInt(Scalar("MAIN", "select count(*) from SKSavRecovery" & Node_Id)))
                   ' Marking row 2 leaves row 1 unmarked, so the mark belongs to a single row.
                   F.Msf.Row = 2 : SendKey(F.Msf, Keys.Space)
                   Assert.Equal("Y", F.Msf(2, "Sele")) : Assert.Equal("", F.Msf(1, "Sele") & "")
                   ' A Sav No filter narrows the view to the header plus that one payment.
                   F.TxtSavNo.Text = "777" : F.CmdView.PerformClick()
                   Assert.Equal(2, F.Msf.Rows.Count) : Assert.Equal("777", F.Msf(1, "SavNo"))
               End Sub)
    End Sub

    ' A member, a festival and a bank for the receipts.
    Private Shared Sub ReceiptRows()
        Exec("MAIN", "delete from Customer where CusCode=5001 insert into Customer (CusCode,CusName,EmployeeNo,Cell,Add1) values (5001,'MURUGAN','M101','9840012345','5 GANDHI ST')")
        ' DEEPAVALI's third value, 50, is the account that turns up as AgainstCusCode 50 in
        ' MemberTrans and as the CusCode 50 Collection row.
        Exec("MAIN", "delete from FunctionMaster insert into FunctionMaster values (1,'DEEPAVALI',50,'Y','N') insert into FunctionMaster values (2,'PONGAL',51,'Y','N')")
        ' CASHCODE 1 is the cash account behind the Collection row with CusCode 1.
        Exec("MAIN", "delete from BankMaster insert into BankMaster values ('STATE BANK',60,'Y')", "delete from ParamControl where ParamCode='CASHCODE' insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',1)")
        ' Both tables are emptied so each test sees only the receipts it saved itself.
        Exec("TRAN", "delete from Collection delete from MemberTrans")
    End Sub

    Private Shared Function OpenReceipts() As FrmFestivalReceipt
        OpenFromMenu("MnuFestivalReceipt")
        Dim F = Forms.FrmFestivalReceipt
        ' The timer is stopped at once, not left for the next tick of the timer that answers
        ' boxes.
        F.SkTimer.Enabled = False
        Return F
    End Function

    ' Enters a receipt as the cashier does: the member found by the search box, then SAVE; no print.
    Private Shared Sub SaveReceipt(ByVal F As FrmFestivalReceipt, ByVal Amount As String, Optional ByVal Mode As String = "CASH")
        ' The focus goes to the party box first; Enter in the search box then fills it with the
        ' member whose name starts "MURU".
        F.CmbParty.Focus() : F.TxtSearch.Text = "MURU" : SendKey(F.TxtSearch, Keys.Enter)
        F.CboFestival.Text = "DEEPAVALI" : F.TxtAmount.Text = Amount : F.CboColl.Text = Mode : F.TxtRemarks.Text = "BY HAND"
        ' A non-cash receipt also needs a bank and a cheque number; 445566 is the number the
        ' listing test later finds in ChqNo.
        If Mode <> "CASH" Then F.CboBank.SelectedIndex = 0 : F.TxtChqNo.Text = "445566"
        ' The answers go in order: Yes to confirm the save, OK to the box with the receipt number,
        ' and No to printing.
        Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.OK) : Answers.Enqueue(DialogResult.No)
        F.CmdSave.PerformClick()
    End Sub

    <Fact>
    Public Sub FestivalReceiptSavesTheMembersPayment()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   ' The expected receipt number is read before saving: one past the largest bill
                   ' number already issued for this type, or 1 when there is none.
                   Dim No = Val(Scalar("TRAN", "select isnull(max(BillNo),0) from BillControl where BillType='FESTIVAL RECEIPT'") & "") + 1
                   SaveReceipt(F, "1500")
                   Assert.Contains("ReceiptNo : " & No, Messages)
                   Assert.Equal({"5001|50|1500|1|" & No & "|CREC|C|M|R|2627|1|1|BY HAND"}, Rows("select CusCode,AgainstCusCode,Amount,FestivalCode,RecIssNo,BType,Flag,RecPay,RecIss,YearControl,ProjectCode,Branch,Remarks from MemberTrans"))
                   ' The receipt is posted twice in Collection: the cash account 1 on the issue
                   ' side and the festival account 50 on the receipt side, both tied to member
                   ' 5001 through TCusCode.
                   Assert.Equal({"1|C|I|1500|5001", "50|FE|R|1500|5001"}, Rows("select CusCode,Flag,RecIss,Amount,TCusCode from Collection order by CusCode"))
                   Dim BillNo = Rows("select BillNo from MemberTrans")(0)
                   ' Both Collection rows carry the MemberTrans bill number, which links the three
                   ' rows.
                   Assert.Matches("^FE[A-Z]+-26271$", BillNo) : Assert.Equal(2, Rows("select BillNo from Collection where BillNo='" & BillNo & "'").Length)
                   ' Lok is back at N once the save ends.
                   Assert.Equal({"N"}, Rows("select Lok from BControl"))
                   Assert.Equal("", F.TxtAmount.Text) ' cleared for the next receipt
               End Sub)
    End Sub

    ' Lists today's receipts; the grid holds the detail rows, a subtotal per mode and the total.
    Private Shared Sub ViewToday(ByVal F As FrmFestivalReceipt)
        F.DtpView.Value = Today : F.DtpViewTo.Value = Today : F.CmdView.PerformClick()
    End Sub

    <Fact>
    Public Sub FestivalReceiptListsTheReceiptsWithTheFilters()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   SaveReceipt(F, "1500") : SaveReceipt(F, "700", "CHEQUE")
                   ViewToday(F)
                   ' Row 0 is skipped; the detail rows come first, then a subtotal for each mode,
                   ' then the grand total with an empty mode, 1500 + 700 = 2200.
                   Assert.Equal({"MURUGAN|1500|CASH", "MURUGAN|700|CHEQUE", "TOTAL|1500|CASH", "TOTAL|700|CHEQUE", "TOTAL|2200|"},
                                Enumerable.Range(1, F.MsfView.Rows.Count - 1).Select(Function(R) F.MsfView(R, "Name") & "|" & CDbl(F.MsfView(R, "Amount")) & "|" & F.MsfView(R, "RecdBy")).ToArray)
                   Assert.Equal("DEEPAVALI", F.MsfView(1, "FestivalName")) : Assert.Equal("445566", F.MsfView(2, "ChqNo"))
                   ' A bill range whose two ends are the cheque receipt's number leaves 4 rows:
                   ' the header, that receipt, its mode subtotal and the total.
                   F.TxtSearchBillNo.Text = F.MsfView(2, "RecIssNo") : F.TxtSearchBillNoTo.Text = F.TxtSearchBillNo.Text : F.CmdView.PerformClick()
                   Assert.Equal(4, F.MsfView.Rows.Count) : Assert.Equal(700, CDbl(F.MsfView(1, "Amount")))
                   ' The amount range 1000 to 2000 keeps only the 1500 receipt.
                   F.TxtSearchBillNo.Text = "" : F.TxtFrAmt.Text = "1000" : F.TxtToAmt.Text = "2000" : F.CmdView.PerformClick()
                   Assert.Equal(1500, CDbl(F.MsfView(1, "Amount"))) : Assert.Equal(4, F.MsfView.Rows.Count)
                   ' The party text follows the name`code form, and code 4 has no receipts.
                   F.TxtFrAmt.Text = "" : F.CmbParty1.Text = "X`4" : F.CmdView.PerformClick()
                   Assert.Equal(2, F.MsfView.Rows.Count) ' another member: the total row only
                   ' With both dates before today, nothing matches.
                   F.CmbParty1.SelectedIndex = 0 : F.DtpView.Value = Today.AddDays(-2) : F.DtpViewTo.Value = Today.AddDays(-1) : F.CmdView.PerformClick()
                   Assert.Equal(2, F.MsfView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub FestivalReceiptPrintsTheList()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   SaveReceipt(F, "1500") : ViewToday(F)
                   ' Since is taken before the key, so only a PDF written by this print can match.
                   Dim Since = Now.AddSeconds(-1)
                   SendKey(F.MsfView, Keys.P Or Keys.Control)
                   Assert.Contains("Do You Want Print", Messages)
                   Printed(Since, "Untitled", "MURUGAN")
               End Sub)
    End Sub

    <Fact>
    Public Sub FestivalReceiptReprintsTheSlipInThePrintFormat()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   SaveReceipt(F, "1500") : ViewToday(F)
                   ' The reprint writes the slip to SupSales.txt before it prints, so the test
                   ' reads that file.
                   Dim Since = Now.AddSeconds(-1), Slip = SKCurDir & "/SupSales.txt"
                   ' The answers are Yes to the print prompt, then No to the box that follows.
                   F.MsfView.Row = 1 : Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.No)
                   SendKey(F.MsfView, Keys.D)
                   Assert.Contains("Do You Want Print ?", Messages)
                   Dim Text = IO.File.ReadAllText(Slip)
                   Assert.Contains("FESTIVAL RECEIPT", Text) : Assert.Contains("MURUGAN", Text) : Assert.Contains("DEEPAVALI", Text)
                   ' The amount appears both in figures and in words.
                   Assert.Contains("Received Rs 1500.00 /-", Text) : Assert.Contains("One Thousand Five Hundred Rupees Only", Text)
                   Printed(Since, "SupSales")
                   ' PrintFormat is shared by every test, so it is put back in Finally even if an
                   ' assert fails.
                   Dim Format = PrintFormat
                   Try
                       PrintFormat = "2" : Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.No)
                       SendKey(F.MsfView, Keys.D)
                       Text = IO.File.ReadAllText(Slip)
                       ' Format 2 lays out the slip differently, with "M/s." before the name and
                       ' the mode in the text.
                       Assert.Contains("M/s. MURUGAN", Text) : Assert.Contains("Received Rs 1500.00 /-", Text) : Assert.Contains("by CASH from", Text)
                   Finally
                       PrintFormat = Format
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub FestivalReceiptEditsAReceipt()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   SaveReceipt(F, "1500") : ViewToday(F)
                   ' The receipt number is kept so the rows written after the edit can be checked
                   ' against it.
                   Dim No = F.MsfView(1, "RecIssNo")
                   F.MsfView.Row = 1 : SendKey(F.MsfView, Keys.E)
                   ' E loads the receipt back into the entry boxes: the party in name`code form
                   ' and the amount with two decimals.
                   Assert.Equal({"MURUGAN`5001", "DEEPAVALI", "1500.00", "CASH"}, {F.CmbParty.Text, F.CboFestival.Text, F.TxtAmount.Text, F.CboColl.Text})
                   F.TxtAmount.Text = "1800"
                   Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.OK) : Answers.Enqueue(DialogResult.No)
                   F.CmdSave.PerformClick()
                   Assert.Contains("Do You Want Edit Record", Messages)
                   ' An edit does not change the row in place: the old row is flagged de = Y, and
                   ' a new row with the same receipt number and 1800 is added.
                   Assert.Equal({No & "|1500|Y", No & "|1800|N"}, Rows("select RecIssNo,Amount,de from MemberTrans order by Rno"))
                   ' Collection follows suit: both old rows are flagged Y and two new rows are
                   ' written for 1800.
                   Assert.Equal({"1500|Y", "1500|Y", "1800|N", "1800|N"}, Rows("select Amount,de from Collection order by Amount,CusCode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub FestivalReceiptCancelsAReceiptWithItsReason()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   SaveReceipt(F, "1500") : ViewToday(F)
                   ' The first reason, "SHORT", has fewer than 10 letters and is refused, leaving
                   ' the receipt in place.
                   F.MsfView.Row = 1 : Inputs.Enqueue("SHORT")
                   SendKey(F.MsfView, Keys.Delete)
                   Assert.Contains("Reason Minimum 10 Letters", Messages) : Assert.Equal({"N"}, Rows("select de from MemberTrans"))
                   Inputs.Enqueue("ENTERED TWICE BY MISTAKE")
                   SendKey(F.MsfView, Keys.Delete)
                   ' Cancelling only flags the row; the reason and the cancelling user, 1, are
                   ' stored with it.
                   Assert.Equal({"Y|ENTERED TWICE BY MISTAKE|1"}, Rows("select de,DelReason,DeStaff from MemberTrans"))
                   Assert.Equal({"Y", "Y"}, Rows("select de from Collection"))
                   ' The list reloads and holds only the total row.
                   Assert.Equal(2, F.MsfView.Rows.Count) ' the list again: the total row only
               End Sub)
    End Sub

    <Fact>
    Public Sub FestivalReceiptRefusesAMissingMemberOrFestivalOrAFutureDate()
        Ui.Run(Sub()
                   ReceiptRows()
                   Dim F = OpenReceipts()
                   ' The party is checked first, before the festival and the date.
                   F.CboFestival.Text = "DEEPAVALI" : F.TxtAmount.Text = "100" : F.CmdSave.PerformClick()
                   Assert.Contains("Invalid Party Name", Messages)
                   ' DIWALI is not in FunctionMaster.
                   F.CmbParty.Text = "MURUGAN`5001" : F.CboFestival.Text = "DIWALI" : F.CmdSave.PerformClick()
                   Assert.Contains("Invalid Festival Name", Messages)
                   ' A date after today is refused.
                   F.CboFestival.Text = "DEEPAVALI" : F.DtpTranDate.Value = Today.AddDays(1) : F.CmdSave.PerformClick()
                   Assert.Contains("Not Accept Future Date ", Messages)
                   ' Answering No to the confirmation gives "No Record Save" and writes nothing.
                   F.DtpTranDate.Value = Today : Answers.Enqueue(DialogResult.No) : F.CmdSave.PerformClick()
                   Assert.Contains("No Record Save", Messages)
                   Assert.Empty(Rows("select * from MemberTrans")) : Assert.Empty(Rows("select * from Collection"))
                   ' Exit minimises the form and leaves it open.
                   F.CmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    ' A member for the harvest issues; no earlier issues.
    Private Shared Function OpenHarvest() As FrmHarvestEntry
        ' The member's EmployeeNo, 202, is what the slip prints as the member number; the three
        ' transaction tables are emptied so only this test's issues count.
        Exec("MAIN", "delete from Customer where CusCode=5002 insert into Customer (CusCode,CusName,EmployeeNo,Cell) values (5002,'LAKSHMI','202','9443300000')")
        Exec("TRAN", "delete from OutStanding delete from Collection delete from CollTran")
        OpenFromMenu("MnuHarvestEntry")
        Dim F = Forms.FrmHarvestEntry
        F.SkTimer.Enabled = False
        Return F
    End Function

    ' Picks the member through the search box (which shows the member's open bills).
    Private Shared Sub PickMember(ByVal F As FrmHarvestEntry)
        ' Picking the member also fills Msf with the member's open bills.
        F.CmbParty.Focus() : F.TxtSearch.Text = "LAKS" : SendKey(F.TxtSearch, Keys.Enter)
    End Sub

    ' Issues an amount to the member: Enter on the remarks saves it; no print.
    Private Shared Sub Issue(ByVal F As FrmHarvestEntry, ByVal Amount As String)
        PickMember(F)
        ' The due date is set three months ahead, and the save test reads it back from
        ' OutStanding.
        F.TxtAmount.Text = Amount : F.DtpDueDate.Value = Today.AddMonths(3) : F.TxtRemarks.Text = "RICE BAGS"
        Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.OK) : Answers.Enqueue(DialogResult.No)
        ' Enter on the remarks box saves the issue, which is how the cashier saves here.
        SendKey(F.TxtRemarks, Keys.Enter)
    End Sub

    Private Shared Sub ViewHarvest(ByVal F As FrmHarvestEntry)
        F.DtpView.Value = Today : F.DtpViewTo.Value = Today : F.CmdView.PerformClick()
        ' A cell in row 0 is made current so the Delete and D keys act on the first entry.
        If F.DataView.RowCount > 0 Then F.DataView.CurrentCell = F.DataView(2, 0)
    End Sub

    <Fact>
    Public Sub HarvestIssueSavesAnOpenBillWithItsDueDate()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   ' The expected bill number is one past the largest harvest bill already issued.
                   Dim No = Val(Scalar("TRAN", "select isnull(max(BillNo),0) from BillControl where BillType='HARVEST ISSUE'") & "") + 1
                   Issue(F, "2500")
                   Assert.Contains("Bill No : " & No, Messages)
                   ' The issue goes to OutStanding as an open bill against account 4.
                   Assert.Equal({"5002|4|2500|HARV|M|I|HI|" & No & "|RICE BAGS|2627|1|1"}, Rows("select CusCode,AgainstCusCode,Amount,Flag,RecPay,RecIss,BType,RecIssNo,Remarks,YearControl,Branch,ProjectCode from OutStanding"))
                   Assert.Equal(Today.AddMonths(3), CDate(Scalar("TRAN", "select DueDate from OutStanding")))
                   ' The matching Collection pair is account 3 on the receipt side and account 4
                   ' on the issue side pointing at 3; the null AgainstCusCode of the first shows
                   ' as an empty field.
                   Assert.Equal({"3|HI|R|2500|", "4|CR|I|2500|3"}, Rows("select CusCode,Flag,RecIss,Amount,AgainstCusCode from Collection order by CusCode"))
                   Assert.Matches("^HI[A-Z]+-26271$", Rows("select BillNo from OutStanding")(0))
                   Assert.Equal("", F.TxtAmount.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueShowsTheMembersOpenBills()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : Issue(F, "400")
                   ' This adds a 400 receipt under the 400 bill's number, which settles that bill.
                   Exec("TRAN", "insert into OutStanding (CusCode,RDate,BillNo,Amount,Flag,RecIss,de) select CusCode,RDate,BillNo,400,'HARV','R','N' from OutStanding where Amount=400")
                   PickMember(F)
                   Assert.Equal(2, F.Msf.Rows.Count) ' the settled bill is left out
                   ' Only the 2500 bill is left; the balance is credit minus debit, 0 - 2500 =
                   ' -2500, and the total credit is empty.
                   Assert.Equal({"2500.00", "-2500.00"}, {F.Msf(1, 3), F.Msf(1, 5)})
                   Assert.Equal({"", "2500.00", "-2500.00"}, {F.TxtTotCr.Text, F.TxtTotDr.Text, F.TxtTotBal.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueListsTheEntriesWithTheFilters()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : Issue(F, "400")
                   ViewHarvest(F)
                   Assert.True(F.FrameView.Visible)
                   ' Got is a function, so each call reads the grid again after each view.
                   Dim Got = Function() Enumerable.Range(0, F.DataView.RowCount).Select(Function(R) F.DataView("CusName", R).Value & "|" & CDbl(F.DataView("Amount", R).Value)).ToArray
                   Assert.Equal({"LAKSHMI|2500", "LAKSHMI|400"}, Got())
                   ' The amount range 100 to 500 keeps only the 400 issue.
                   F.TxtFrAmt.Text = "100" : F.TxtToAmt.Text = "500" : F.CmdView.PerformClick()
                   Assert.Equal({"LAKSHMI|400"}, Got())
                   F.TxtFrAmt.Text = "" : F.CmbParty1.Text = "X`4" : F.CmdView.PerformClick()
                   Assert.Empty(Got())
                   ' Clearing the party box removes that filter; the dates, which end before
                   ' today, then exclude everything.
                   F.CmbParty1.Text = "" : F.DtpView.Value = Today.AddDays(-3) : F.DtpViewTo.Value = Today.AddDays(-1) : F.CmdView.PerformClick()
                   Assert.Empty(Got())
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueCancelsAnEntryWithItsReason()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : ViewHarvest(F)
                   ' As with receipts, a reason under 10 letters is refused.
                   Inputs.Enqueue("SHORT") : SendKey(F.DataView, Keys.Delete)
                   Assert.Contains("Reason Minimum 10 Letters", Messages) : Assert.Equal({"N"}, Rows("select de from OutStanding"))
                   Inputs.Enqueue("ISSUED TO WRONG MEMBER") : SendKey(F.DataView, Keys.Delete)
                   Assert.Equal({"Y|ISSUED TO WRONG MEMBER|1"}, Rows("select de,DelReason,DeStaff from OutStanding"))
                   Assert.Equal({"Y", "Y"}, Rows("select de from Collection"))
                   ' The view refreshes and holds no entries.
                   Assert.Equal(0, F.DataView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueReprintsTheSlip()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : ViewHarvest(F)
                   Dim Since = Now.AddSeconds(-1)
                   Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.No)
                   SendKey(F.DataView, Keys.D)
                   Dim Text = IO.File.ReadAllText(SKCurDir & "/SupSales.txt")
                   Assert.Contains("HARVEST SALES", Text) : Assert.Contains("Member No : 202", Text) : Assert.Contains("LAKSHMI", Text)
                   ' The issue prints as a negative figure, while the words give the amount
                   ' without a sign.
                   Assert.Contains("Rs -2500.00 /-", Text) : Assert.Contains("RICE BAGS", Text) : Assert.Contains("Two Thousand Five Hundred Rupees Only", Text)
                   Printed(Since, "SupSales")
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueSummaryReportPrintsAndExports()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : Issue(F, "400") : ViewHarvest(F)
                   ' The summary lists each bill with its balance and type, HARV here.
                   F.cmdSummary.PerformClick()
                   Assert.True(F.MsfReport.Visible)
                   Assert.Equal({"LAKSHMI|2500|2500|HARV", "LAKSHMI|400|400|HARV"}, Enumerable.Range(1, F.MsfReport.Rows.Count - 1).Select(Function(R) F.MsfReport(R, "CusName") & "|" & CDbl(F.MsfReport(R, "Amount")) & "|" & CDbl(F.MsfReport(R, "Balance")) & "|" & F.MsfReport(R, "PB")).ToArray)
                   ' With ChkSummary checked, the bills merge into one row for the member: 2500 +
                   ' 400 = 2900.
                   F.ChkSummary.Checked = True : F.cmdSummary.PerformClick()
                   Assert.Equal(2, F.MsfReport.Rows.Count) : Assert.Equal(2900, CDbl(F.MsfReport(1, "Balance")))
                   Dim Since = Now.AddSeconds(-1)
                   SendKey(F.MsfReport, Keys.P Or Keys.Control)
                   Printed(Since, "Untitled", "LAKSHMI")
                   ' The timestamp in the file name keeps runs apart; the file is deleted once it
                   ' has been read.
                   Dim Xls = IO.Path.Combine(IO.Path.GetTempPath, "harvest" & Now.Ticks & ".xls")
                   ' F4 exports the report: the queued name goes to the save dialog, and the file
                   ' holds tab-separated text.
                   Inputs.Enqueue(Xls) : SendKey(F.MsfReport, Keys.F4)
                   Assert.Contains("LAKSHMI" & vbTab, IO.File.ReadAllText(Xls))
                   IO.File.Delete(Xls)
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueChangesTheBranchAndTheTypeForTheGroupCompanies()
        Ui.Run(Sub()
                   ' Branch 2 must exist and be active to be offered in CboFind.
                   Exec("MAIN", "delete from Branch where BranchCode=2 insert into Branch (BranchCode,Branch,Active) values (2,'SECOND BRANCH','Y')")
                   Dim F = OpenHarvest()
                   Issue(F, "2500") : ViewHarvest(F) : F.cmdSummary.PerformClick()
                   ' The B and T keys run with compcode switched; AsCompany restores it even if an
                   ' assert fails.
                   AsCompany("ANNAI", Sub()
                       SendKey(F.MsfReport, Keys.B)
                       Assert.True(F.PanelFind.Visible)
                       ' The entry ending in "`2" is branch code 2.
                       F.CboFind.SelectedIndex = F.CboFind.Items.Cast(Of String).ToList.FindIndex(Function(S) S.EndsWith("`2"))
                       SendKey(F.CboFind, Keys.Enter)
                       Assert.Contains("UpDate Success", Messages)
                       ' The bill moves to branch 2, DelReason records the old branch 1, and Edi
                       ' is set to Y.
                       Assert.Equal({"2|Branch Change : 1|Y"}, Rows("select Branch,DelReason,Edi from OutStanding"))
                       Assert.Equal({"2", "2"}, Rows("select Branch from Collection"))
                       Messages.Clear() : Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.Yes)
                       ' T changes the bill's type after two Yes answers.
                       SendKey(F.MsfReport, Keys.T)
                       Assert.Contains("UpDate Success", Messages)
                       ' Flag becomes PB, and the reason records the old type, HARV.
                       Assert.Equal({"PB|Type Change : HARV"}, Rows("select Flag,DelReason from OutStanding"))
                       ' The report now holds only its header, because the bill is no longer a
                       ' harvest entry.
                       Assert.Equal(1, F.MsfReport.Rows.Count) ' no longer a harvest entry
                   End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub HarvestIssueRefusesAMissingMemberOrAFutureDateAndExits()
        Ui.Run(Sub()
                   Dim F = OpenHarvest()
                   F.TxtAmount.Text = "100" : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Contains("Invalid Party Name", Messages)
                   PickMember(F) : F.TxtAmount.Text = "100" : F.DtpTranDate.Value = Today.AddDays(1) : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Contains("Not Accept Future Date ", Messages)
                   ' An empty amount adds nothing to LstAdd and saves nothing, without a message
                   ' being checked.
                   F.DtpTranDate.Value = Today : F.TxtAmount.Text = "" : SendKey(F.TxtRemarks, Keys.Enter)
                   Assert.Equal(0, F.LstAdd.Items.Count)
                   Assert.Empty(Rows("select * from OutStanding")) : Assert.Empty(Rows("select * from Collection"))
                   F.CmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
                   F.WindowState = FormWindowState.Normal : SendKey(F, Keys.M Or Keys.Control) ' Ctrl+M exits too
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
                   F.Close()
                   ' Closing the form clears VFrmHarvestEntry.
                   Assert.False(VFrmHarvestEntry)
               End Sub)
    End Sub
End Class
