' The barcode group's jobs: FrmBarcodePrint, FrmDiscountMaster and reportform (greetings), each opened from MainForm's menu.
Imports System.IO

''' <summary>
''' Every test passes its body to Ui.Run and seeds its own rows under codes in the 91 to 93 range
''' (product 91, item 9101, counter 92, customers 9301 to 9303). Each helper deletes those rows
''' before inserting them again, so a rerun or another test's leftovers start from the same data.
''' </summary>
Public Class BarcodeTests
    ' An item (SubCode 9101) with an active rate, found by the search and picked with Enter.
    Private Function PickedItem(ByVal Name As String) As FrmBarcodePrint
        ' Item 9101/9102, their rates and product 91's SubRateMaster percentages are cleared
        ' before reseeding. Without this, a rule left by RatesAreAddedEditedAndSwitchedOff, or an
        ' extra rate row, would change the counts and percentages asserted later.
        Exec("MAIN", "delete from SubProduct where SubCode in (9101,9102); delete from RateMaster where SubCode in (9101,9102); delete from SubRateMaster where ProCode=91; delete from Product where ProCode=91")
        ' TagType 91 is inserted only when it is absent, because no test deletes it. Its type name
        ' NUTTY is what SheetOfLabelsPrintsFromTheFirstFreeLabel later finds on the printed page.
        Exec("MAIN", "insert into Product (ProCode,ProName,Active) values (91,'DRY FRUITS','Y'); insert into TagType (TagTypeCode,Type,Active) select 91,'NUTTY','Y' where not exists (select * from TagType where TagTypeCode=91)")
        ' The item starts with an empty EanCode. The add-rate test expects the EAN of a newly
        ' added rate to be written back onto this row.
        Exec("MAIN", "insert into SubProduct (SubCode,ProCode,SubProName,EanCode,TagType,Active) values (9101,91,'" & Name & "','',91,'Y')")
        ' There is one active rate, with MRP 250 and SalRate 240. SearchListPicksTheItemAndItsRate
        ' expects 240.00 in TxtMRP, so the sale rate, not the MRP, is what the form shows there.
        Exec("MAIN", "insert into RateMaster (ProCode,SubCode,EanCode,MRP,SalRate,Active) values (91,9101,'8901000091011',250,240,'Y')")
        Ui.OpenFromMenu("MnuBarcodePrint")
        ' SkTimer is switched off straight after every open in this file, so no timer tick runs
        ' between the keys and checks that the test sends.
        Dim F = Forms.FrmBarcodePrint : F.SkTimer.Enabled = False
        Find(F, Name)
        ' Enter on the search list picks its current row, which Find has already placed on the
        ' wanted item.
        SendKey(F.DataSearch, Keys.Enter)
        Return F
    End Function

    ' Searches Text; the list's current row is the one whose EanCode is Ean (the first row when Ean is "").
    Private Sub Find(ByVal F As FrmBarcodePrint, ByVal Text As String, Optional ByVal Ean As String = "")
        ' The box is emptied first so that setting Text always raises a change, even when the same
        ' text was already there. The list is then filtered again instead of keeping its old rows.
        F.TxtSearch.Text = "" : F.TxtSearch.Text = Text
        ' First throws when no row matches, so a missing item fails the test here and not at a
        ' later assertion. Appending "" turns a null cell into an empty string before the compare.
        F.DataSearch.CurrentCell = F.DataSearch.Rows.Cast(Of DataGridViewRow).First(Function(R) Ean = "" OrElse R.Cells("EanCode").Value & "" = Ean).Cells(0)
    End Sub

    <Fact>
    Public Sub SearchListPicksTheItemAndItsRate()
        Ui.Run(Sub()
                   Dim F = PickedItem("CASHEW 250G")
                   ' After the pick, the name and the code go to the labels, and the rate appears
                   ' twice: as 240.00 in TxtMRP and with the Rs. prefix in lblRs.
                   Assert.Equal("CASHEW 250G", F.lblproname.Text)
                   Assert.Equal("9101", F.lblprocode.Text)
                   Assert.Equal("240.00", F.TxtMRP.Text) : Assert.Equal("Rs.240.00", F.lblRs.Text)
                   Assert.False(F.DataSearch.Visible)
                   ' Searching by the rate's EAN instead of the name must also find the item, as
                   ' exactly one row.
                   F.TxtSearch.Text = "8901000091011"
                   Assert.Equal(1, F.DataSearch.Rows.Count) : Assert.Equal("CASHEW 250G", F.DataSearch.Item("SubProName", 0).Value)
               End Sub)
    End Sub

    ' Keys A (add), E (edit) and Delete on the search list, each rate asked in FrmMsgBox.
    <Fact>
    Public Sub RatesAreAddedEditedAndSwitchedOff()
        Ui.Run(Sub()
                   Dim F = PickedItem("ALMOND 500G")
                   ' A SubRateMaster rule for product 91 (MrpPer 5, WholeSale1Per 3) is added
                   ' after the pick. The rate that A writes next is expected to carry
                   ' WholeSale1Per 3 from this rule.
                   Exec("MAIN", "insert into SubRateMaster (ProCode,MrpPer,WholeSale1Per) values (91,5,3)")
                   Find(F, "ALMOND 500G")
                   ' The three queued inputs answer the prompts that A raises, in the order they
                   ' come. The second is the sale rate, as the edit below shows by finding SalRate
                   ' 290 after queuing 310 and 290.
                   Inputs.Enqueue("300") : Inputs.Enqueue("280") : Inputs.Enqueue("8901000091028")
                   SendKey(F.DataSearch, Keys.A)
                   Assert.Equal("8901000091028", Scalar("MAIN", "select EanCode from SubProduct where SubCode=9101"))
                   ' Adding keeps the first rate active, so item 9101 has two active rates. The
                   ' item's own EanCode is replaced by the new EAN.
                   Assert.Equal(2, CInt(Scalar("MAIN", "select count(*) from RateMaster where SubCode=9101 and Active='Y'")))
                   Assert.Equal(3D, CDec(Scalar("MAIN", "select WholeSale1Per from RateMaster where SubCode=9101 and EanCode='8901000091028'")))
                   Find(F, "ALMOND 500G")
                   ' The edit acts on the list's first row. Its EAN is kept to show, through
                   ' min(Active), that the edit switches that rate off ('N') and writes a new
                   ' active rate instead of changing the old one in place.
                   Dim OldEan = F.DataSearch.Item("EanCode", 0).Value
                   Inputs.Enqueue("310") : Inputs.Enqueue("290") : Inputs.Enqueue("8901000091035")
                   SendKey(F.DataSearch, Keys.E)
                   Assert.Equal("N", Scalar("MAIN", "select min(Active) from RateMaster where SubCode=9101 and EanCode='" & OldEan & "'"))
                   Assert.Equal(290D, CDec(Scalar("MAIN", "select SalRate from RateMaster where SubCode=9101 and EanCode='8901000091035' and Active='Y'")))
                   ' Find puts the current row on the rate whose EAN was just written by the edit,
                   ' so Delete works on that rate and not on another rate of the same item.
                   Find(F, "8901000091035", "8901000091035")
                   ' The queued No answers the delete question and the rate stays active. The
                   ' second Delete below has no queued answer, and the test expects the rate to be
                   ' switched off.
                   Answers.Enqueue(DialogResult.No)
                   SendKey(F.DataSearch, Keys.Delete)
                   Assert.Equal("Y", Scalar("MAIN", "select Active from RateMaster where EanCode='8901000091035'"))
                   Find(F, "8901000091035", "8901000091035")
                   SendKey(F.DataSearch, Keys.Delete)
                   Assert.Equal("N", Scalar("MAIN", "select Active from RateMaster where EanCode='8901000091035'"))
                   ' An answer of 0 at the first prompt must add nothing. Active rates go from 2
                   ' after the add, to 2 after the edit (one off, one new), to 1 after the delete,
                   ' and they stay at 1.
                   Inputs.Enqueue("0")
                   SendKey(F.DataSearch, Keys.A)
                   Assert.Equal(1, CInt(Scalar("MAIN", "select count(*) from RateMaster where SubCode=9101 and Active='Y'")))
               End Sub)
    End Sub

    ' Company SRRAC: the label file in rows of four, its .Bat, printed through the printer stand-in.
    <Fact>
    Public Sub SmallLabelsGoToTheLabelPrinter()
        Ui.Run(Sub()
                   ' SKCurDir is a shared global, so it is saved here and put back in Finally even
                   ' when an assertion fails.
                   Dim Dir = SKCurDir
                   Try
                       ' A fresh scratch folder means that any SupBarPrint file found afterwards
                       ' was written by this test.
                       SKCurDir = Scratch()
                       AsCompany("SRRAC", Sub()
                           Dim F = PickedItem("PISTA 100G")
                           ' Enter in the tag count, with the boxes as they stand right after the
                           ' pick, is expected to write no .Bat file.
                           SendKey(F.TxtNo_Tags, Keys.Enter)
                           Assert.False(File.Exists(Path.Combine(SKCurDir, "SupBarPrint.Bat")))
                           Dim Since = Date.Now
                           ' The typed 99 replaces the rate on the labels (Rs.99.00), and 6 tags
                           ' are asked for.
                           F.TxtMRP.Text = "99" : F.TxtNo_Tags.Text = "6"
                           SendKey(F.TxtNo_Tags, Keys.Enter)
                           Dim Lines = File.ReadAllLines(Path.Combine(SKCurDir, "SupBarPrint.txt"))
                           ' Six labels in rows of four make two rows (4 + 2), and each row is
                           ' closed by one E line, hence two.
                           Assert.Equal(2, Lines.Count(Function(L) L = "E"))
                           ' Each of the six labels carries the rate's EAN on its BQ line. The AA
                           ' and AB lines below carry the text and the price Rs.99.00.
                           Assert.Equal(6, Lines.Count(Function(L) L.StartsWith("BQ,") And L.EndsWith(",8901000091011")))
                           Assert.Equal(6, Lines.Count(Function(L) L.StartsWith("AA,") And L.EndsWith(",Roasted & Salted Cas")))
                           Assert.Equal(6, Lines.Count(Function(L) L.StartsWith("AB,") And L.EndsWith(",Rs.99.00")))
                           ' The .Bat redirects the label file to prn, the DOS printer device.
                           Assert.Contains("SupBarPrint.txt"">prn", File.ReadAllText(Path.Combine(SKCurDir, "SupBarPrint.Bat")))
                           Printed(Since, "SupBarPrint.txt")
                       End Sub)
                   Finally
                       SKCurDir = Dir
                   End Try
               End Sub)
    End Sub

    ' Company SRR64: the A4 sheet from label 63 (Enter in TxtBarTagNo) runs onto a second page.
    <Fact>
    Public Sub SheetOfLabelsPrintsFromTheFirstFreeLabel()
        Ui.Run(Sub()
                   AsCompany("SRR64", Sub()
                       Dim F = PickedItem("WALNUT 200G")
                       ' Five labels starting at label 63 are expected to run past the first
                       ' sheet. The printed text therefore holds two form feeds.
                       F.TxtNo_Tags.Text = "5" : F.TxtBarTagNo.Text = "63"
                       Dim Since = Date.Now
                       ' For this company the sheet is printed by Enter in the start-label box,
                       ' not in the count box.
                       SendKey(F.TxtBarTagNo, Keys.Enter)
                       Dim Pdf = Printed(Since, "Untitled", "WALNUT 200G")
                       Assert.Contains("NUTTY", Pdf) : Assert.Contains("Rs.240.00", Pdf) : Assert.Equal(2, Pdf.Count(Function(C) C = vbFormFeed))
                   End Sub)
               End Sub)
    End Sub

    ' The 105 x 75 mm label: BarCode.Txt in TSPL and its .Bat; no print without a count.
    <Fact>
    Public Sub BigLabelIsWrittenAndPrinted()
        Ui.Run(Sub()
                   Dim Dir = SKCurDir
                   Try
                       SKCurDir = Scratch()
                       Ui.OpenFromMenu("MnuBarcodePrint")
                       Dim F = Forms.FrmBarcodePrint : F.SkTimer.Enabled = False
                       ' Clicking print before any count is given must show the error and must not
                       ' create BarCode.Txt.
                       Raise(F.CmdPPrint, "Click")
                       Assert.Contains("Invalid No of Print", Messages) : Assert.False(File.Exists(Path.Combine(SKCurDir, "BarCode.Txt")))
                       ' The format is set to 2 and refreshed before the count is typed. The
                       ' written file then holds the cutter setting and PRINT 1,3 for the three
                       ' copies asked for.
                       F.TxtPrintFormat.Text = "2" : Raise(F.CmdRefresh, "Click")
                       F.TxtPNoOfPrint.Text = "3"
                       Dim Since = Date.Now
                       Raise(F.CmdPPrint, "Click")
                       Dim Txt = File.ReadAllText(Path.Combine(SKCurDir, "BarCode.Txt"))
                       Assert.Contains("BARCODE 050,060,""128M"",100,0,0,2,2,""490201501""", Txt)
                       Assert.Contains("SET CUTTER OFF", Txt) : Assert.Contains("PRINT 1,3", Txt)
                       Printed(Since, "BarCode.txt")
                   Finally
                       SKCurDir = Dir
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingBarcodePrintClearsItsFlag()
        Ui.Run(Sub()
                   ' Other tests leave their MDI children open. Minimising them makes the Picture1
                   ' check depend only on this form's close.
                   For Each C In Forms.MainForm.MdiChildren : C.WindowState = FormWindowState.Minimized : Next ' other tests' forms
                   Ui.OpenFromMenu("MnuBarcodePrint")
                   Forms.FrmBarcodePrint.SkTimer.Enabled = False
                   ' VFrmBarcodePrint is a global flag that is True while the form is open.
                   ' Closing the form must reset it and leave MainForm's Picture1 visible.
                   Assert.True(VFrmBarcodePrint)
                   Forms.FrmBarcodePrint.Close()
                   Assert.False(VFrmBarcodePrint) : Assert.True(Forms.MainForm.Picture1.Visible)
               End Sub)
    End Sub

    ' Counter 92 > product 92 > item 9201, size 92, smith 92, range 92 (1 to 2 g); the rules' list opened as Add does.
    Private Function DiscountForm() As FrmDiscountMaster
        ' Every fixture row of code 92 is deleted first, together with item 9201's rules, so the
        ' counts and RefNo checks in the discount tests see only their own rows.
        Exec("MAIN", "delete from DiscMaster where SubCode=9201; delete from PCounter where PCounterCode=92; delete from Product where ProCode=92; delete from SubProduct where SubCode=9201; delete from SizeMaster where SizeCode=92; delete from Customer where CusCode=92; delete from RangeMaster where RangeValue=92")
        Exec("MAIN", "insert into PCounter (PCounterCode,PCounter,CounterCode,Counter,Active) values (92,'COUNTER T',92,'COUNTER T','Y'); insert into Product (ProCode,ProName,PCounterCode,StockGroupCode,Active) values (92,'BANGLES',92,0,'Y')")
        Exec("MAIN", "insert into SubProduct (SubCode,ProCode,SubProName,Active) values (9201,92,'KADA BANGLE','Y'); insert into SizeMaster (SizeCode,SizeName,SizeValue,Active) values (92,'SIZE 2.4',2.4,'Y')")
        ' RangeMaster takes its values by position: range 92, from 1 to 2, active. The weights
        ' TxtToWt and TxtFrWt are later checked against these.
        Exec("MAIN", "insert into Customer (CusCode,CusName,Category) values (92,'TEST SMITH','GOLD SMITH'); insert into RangeMaster values (92,1,2,'Y')")
        Ui.OpenFromMenu("MnuDiscountMaster")
        Dim F = Forms.FrmDiscountMaster : F.SkTimer.Enabled = False
        ' Add is clicked and the filter cleared before the lists are loaded. F1 fills only the
        ' three lists named here; the product and item lists are filled through the key chain.
        F.CmdAdd.PerformClick() : F.ChkFilter.Checked = False
        For Each Lv In {F.LstStockGroup, F.LstSize, F.LstDesigner} : SendKey(Lv, Keys.F1) : Next
        Return F
    End Function

    ' Ticks the item whose name starts with Name and sends Enter, as the key chain goes.
    Private Sub Pick(ByVal Lv As ListView, ByVal Name As String)
        ' First throws when no item starts with Name, so a missing master row fails the test at
        ' once.
        Lv.Items.Cast(Of ListViewItem).First(Function(I) I.Text.StartsWith(Name)).Checked = True
        SendKey(Lv, Keys.Enter)
    End Sub

    Private Sub ChainToRange(ByVal F As FrmDiscountMaster)
        ' The lists are ticked in the order of the key chain. LstProductGroup and LstSubProduct
        ' are never loaded with F1 in DiscountForm, so they only hold rows once the list before
        ' them has taken Enter.
        Pick(F.LstStockGroup, "COUNTER T") : Pick(F.LstProductGroup, "BANGLES") : Pick(F.LstSubProduct, "KADA BANGLE") : Pick(F.LstSize, "SIZE 2.4")
        Pick(F.LstBranch, "MAIN BRANCH") : Pick(F.LstDesigner, "TEST SMITH")
        ' Brand, design, style and colour each take the item whose text begins with NO and a
        ' backquote.
        For Each Lv In {F.LstBrand, F.LstDesign, F.LstStyle, F.LstColour} : Pick(Lv, "NO`") : Next
    End Sub

    <Fact>
    Public Sub DiscountRuleIsSavedThroughTheKeyChain()
        Ui.Run(Sub()
                   Dim F = DiscountForm()
                   ' The expected RefNo is BControl's ReOrderNo plus one, taking 1 when it is
                   ' null, so 2. It is read before the save and checked afterwards to have been
                   ' stored back.
                   Dim RefNo = CInt(Scalar("TRAN", "select isnull(ReOrderNo,1)+1 from BControl"))
                   ChainToRange(F)
                   ' Enter on range 92 fills the weights from RangeMaster, so TxtToWt becomes 2.
                   F.TxtRange.Text = "92" : SendKey(F.TxtRange, Keys.Enter)
                   Assert.Equal("2", F.TxtToWt.Text)
                   SendKey(F.CboDisc, Keys.Enter)
                   F.TxtMaxPcs.Text = "4" : SendKey(F.TxtMaxPcs, Keys.Enter)
                   Assert.Contains("Saved", Messages)
                   ' The saved row is read as one string: flag PER, discount 4.00, code 9201,
                   ' branch 1, size 92, customer 92, range 92, weights 1.000 to 2.000, then the
                   ' RefNo.
                   Assert.Equal("PER 4.00 9201 1 92 92 92.00 1.000 2.000 " & RefNo, Scalar("MAIN", "select DiscFlag+' '+cast(Discount as varchar)+' '+cast(ProCode as varchar)+' '+cast(Branch as varchar)+' '+cast(SizeCode as varchar)+' '+cast(CRDRCode as varchar)+' '+cast(Ranges as varchar)+' '+cast(FromWeight as varchar)+' '+cast(ToWeight as varchar)+' '+cast(RefNo as varchar) from DiscMaster where SubCode=9201 and de='N'"))
                   Assert.Equal(RefNo, CInt(Scalar("TRAN", "select ReOrderNo from BControl")))
                   ' After the save, the grid shows customer 92 in column 10, and TxtFrWt moves to
                   ' 2.001, which is 0.001 above the saved ToWeight of 2.
                   Assert.Equal("TEST SMITH", F.Msf.Item(1, 10)) : Assert.Equal("2.001", F.TxtFrWt.Text)
               End Sub)
    End Sub

    ' A range must be above 0 and in RangeMaster; No at the question saves nothing.
    <Fact>
    Public Sub DiscountRuleNeedsAKnownRangeAndAYes()
        Ui.Run(Sub()
                   Dim F = DiscountForm()
                   ' Enter on the stock group list with nothing ticked must be refused with a
                   ' message.
                   SendKey(F.LstStockGroup, Keys.Enter)
                   Assert.Contains("Please Select Any Stock Group", Messages)
                   ChainToRange(F)
                   F.TxtRange.Text = "0" : SendKey(F.TxtRange, Keys.Enter)
                   ' Range 0 gives Invalid Range. Range 93, which is not in RangeMaster, gives
                   ' Range Master Invalid when Enter is sent from the max-pieces box. Both
                   ' messages are checked together below.
                   F.TxtRange.Text = "93" : F.TxtMaxPcs.Text = "4" : SendKey(F.TxtMaxPcs, Keys.Enter)
                   Assert.Contains("Invalid Range", Messages) : Assert.Contains("Range Master Invalid", Messages)
                   ' With the valid range 92, the queued No at the add question must leave no row
                   ' for item 9201.
                   F.TxtRange.Text = "92" : Answers.Enqueue(DialogResult.No)
                   SendKey(F.TxtMaxPcs, Keys.Enter)
                   Assert.Contains("Do You Want Add Record", Messages)
                   Assert.Equal(0, CInt(Scalar("MAIN", "select count(*) from DiscMaster where SubCode=9201")))
               End Sub)
    End Sub

    ' The view lists the active rules only; the filter keeps the ticked branch.
    <Fact>
    Public Sub ActiveRulesAreViewed()
        Ui.Run(Sub()
                   Dim F = DiscountForm()
                   ' Three rules exist for item 9201: branch 1 with pieces 3, a deleted one (de
                   ' 'Y') with 7, and branch 2 with 5. The view must show 3 and 5 and never 7.
                   Exec("MAIN", "insert into DiscMaster (SubCode,SizeCode,Branch,Ranges,MinPcs,MaxPcs,FromWeight,ToWeight,de) values (9201,92,1,92,3,3,1,2,'N'),(9201,92,1,92,7,7,1,2,'Y'),(9201,92,2,92,5,5,1,2,'N')")
                   Pick(F.LstStockGroup, "COUNTER T")
                   F.CmdView.PerformClick()
                   ' Rows is a function, so each call reads the grid as it stands then. It starts
                   ' at row 1 to skip the header and takes column 5 of the rows whose column 2 is
                   ' the item.
                   Dim Rows = Function() Enumerable.Range(1, F.Msf.Rows.Count - 1).Where(Function(R) F.Msf.Item(R, 2) & "" = "KADA BANGLE").Select(Function(R) F.Msf.Item(R, 5) & "").ToList
                   ' The row order is not fixed, so the values are sorted before the compare.
                   Assert.Equal({"3", "5"}, Rows().OrderBy(Function(X) X))
                   ' With the filter on and only MAIN BRANCH ticked, just the branch 1 rule (3)
                   ' remains.
                   F.ChkFilter.Checked = True : F.LstBranch.Items.Cast(Of ListViewItem).First(Function(I) I.Text.StartsWith("MAIN BRANCH")).Checked = True
                   F.CmdView.PerformClick()
                   Assert.Equal({"3"}, Rows())
               End Sub)
    End Sub

    ' The stock against the rules' minimum (CmdReport), printed with Ctrl+P and saved for Excel with F4.
    <Fact>
    Public Sub StockReportIsShownPrintedAndExported()
        Ui.Run(Sub()
                   Dim F = DiscountForm()
                   ' The rules are: branch 1 with min 4 and max 6, and branch 2 with min 1 and max
                   ' 2.
                   Exec("MAIN", "insert into DiscMaster (SubCode,SizeCode,Branch,Ranges,MinPcs,MaxPcs,FromWeight,ToWeight,de) values (9201,92,1,92,4,6,1,2,'N'),(9201,92,2,92,1,2,1,2,'N')")
                   ' There are three tags: T1 with 2 pieces at 1.5 g and T2 with 1 piece at 3 g in
                   ' branch 1, and T3 with 10 pieces at 1.5 g in branch 2. T2 lies above range
                   ' 92's top weight of 2.
                   Exec("TRAN", "delete from Taged where SubCode=9201; insert into Taged (TagId,TagNo,RDate,Pieces,GrsWeight,NetWeight,RateID,ProCode,SubCode,SizeCode,Branch) values ('T1','1','01/Apr/2026',2,1.5,1.4,100,92,9201,92,1),('T2','2','01/Apr/2026',1,3,3,100,92,9201,92,1),('T3','3','01/Apr/2026',10,1.5,1.4,100,92,9201,92,2)")
                   Pick(F.LstStockGroup, "ALL") : Pick(F.LstProductGroup, "BANGLES")
                   ' The to-date is set to tomorrow, so the report's end lies past today.
                   F.DtpToDate.Value = Date.Today.AddDays(1)
                   Raise(F.CmdReport, "Click")
                   Dim Row = Enumerable.Range(0, F.MsfReport.Rows.Count).First(Function(R) F.MsfReport.Item(R, 1) & "" = "Size : SIZE 2.4")
                   ' Col is the first column from index 3 whose header reads 92. The two columns
                   ' after it hold the other figures of that range.
                   Dim Col = Enumerable.Range(3, F.MsfReport.Cols.Count - 3).First(Function(C) Val(F.MsfReport.Item(0, C) & "") = 92)
                   ' The three figures 12, 5 and 8 match 2 + 10 pieces in range (T2 left out), 4 +
                   ' 1 and 6 + 2 from the two rules.
                   Assert.Equal("12 5 8", F.MsfReport.Item(Row, Col) & " " & F.MsfReport.Item(Row, Col + 1) & " " & F.MsfReport.Item(Row, Col + 2))
                   Dim Since = Date.Now
                   SendKey(F.MsfReport, Keys.Control Or Keys.P)
                   Assert.Contains("KADA BANGLE", Printed(Since, "Untitled", "DiscMaster AS ON"))
                   Dim SaveAs = Path.Combine(Scratch(), "stock.xls") : Inputs.Enqueue(SaveAs)
                   SendKey(F.MsfReport, Keys.F4)
                   Assert.Contains("Size : SIZE 2.4", File.ReadAllText(SaveAs))
                   ' A window titled with the file name and - Excel is expected among the open
                   ' forms after F4. It is closed so later tests do not meet it.
                   Dim Excel = Application.OpenForms.Cast(Of Form).First(Function(X) X.Text = "stock.xls - Excel")
                   Excel.Close()
                   ' Exit is expected to minimise the form, not to close it.
                   F.CmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    ' Two customers of city TESTCITY93 (a third deleted) and their family's dates; the greetings form opened for Rep
    ' from MainForm's menu, listing the window 10 Mar - 5 Apr.
    Private Function Greetings(ByVal Rep As Integer) As reportform
        ' Customers 9301 to 9303 and their family rows are removed first. 9303 is then inserted
        ' already deleted (de 'Y'), so no list may show it.
        Exec("MAIN", "delete from Customer where CusCode between 9301 and 9303; delete from CustomerDetails where CusCode between 9301 and 9303")
        Exec("MAIN", "insert into Customer (CusCode,CusName,Salutation,DoorNo,Add1,City,Pincode,Cell,Email,de) values (9301,'MEENA','MRS','7','LAKE ROAD','TESTCITY93','600001','9300000001','meena@calritec.test,meena.home@calritec.test',null)," &
            "(9302,'KUMAR','MR','9','HILL ROAD','TESTCITY93','600002','9300000002','kumar@calritec.test',null),(9303,'GONE','MR','1','X','TESTCITY93','','','','Y')")
        ' The dates sit around the window: each live customer has its own birthday and wedding
        ' inside it. A son's birthday falls just before the window and a wife's just after, and a
        ' deleted father's birthday falls inside. The wife shares 9302's wedding date, so that
        ' date is listed twice.
        Exec("MAIN", "insert into CustomerDetails (CusCode,PersonName,Person,DateOfBirth,WeddingDate,de) values (9301,'MEENA','SELF','12/Mar/1985','15/Mar/2010',null),(9301,'RAHUL','SON','05/Mar/2012',null,null)," &
            "(9302,'KUMAR','SELF','03/Apr/1980','30/Mar/2005',null),(9302,'ASHA','WIFE','06/Apr/1982','30/Mar/2005',null),(9302,'OLDER','FATHER','20/Mar/1950',null,'Y')")
        ' Menu items are named MnuReportForm plus the report number. The tests use 13 for
        ' birthdays, 14 for weddings and 19 for both, and only these three take the date window
        ' here.
        Ui.OpenFromMenu("MnuReportForm" & Rep)
        Dim F = Forms.reportform : F.SkTimer.Enabled = False
        If Rep = 13 Or Rep = 14 Or Rep = 19 Then
            F.DtpFrDate.Value = #3/10/2026# : F.DtpToDate.Value = #4/5/2026#
            ' Enter is sent on the to-date only after both dates are set.
            SendKey(F.DtpToDate, Keys.Enter)
        End If
        Return F
    End Function

    ' The list's rows of the customers above: "B/W name date".
    Private Function Listed(ByVal F As reportform) As String
        ' Sub-item 12 holds the customer code. Val makes it a number, and Like "930?" keeps the
        ' codes 9300 to 9309, which covers only this file's customers. Each row is read as type
        ' letter (14), name (1) and date (7).
        Return String.Join(", ", F.LstAll.Items.Cast(Of ListViewItem).Where(Function(I) Val(I.SubItems(12).Text) Like "930?").Select(Function(I) I.SubItems(14).Text & " " & I.SubItems(1).Text & " " & I.SubItems(7).Text))
    End Function

    <Fact>
    Public Sub BirthdaysInTheWindowAreListed()
        Ui.Run(Sub()
                   Dim F = Greetings(13)
                   ' Only the two in-window birthdays of live rows are listed. The son's, the
                   ' wife's and the deleted father's birthdays must be absent.
                   Assert.Equal("B KUMAR 03/Apr/1980, B MEENA 12/Mar/1985", Listed(F))
                   Assert.Equal("Wishing you a very happy birthday from all of us.", F.TxtSMSmsg.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub WeddingDaysInTheWindowAreListed()
        Ui.Run(Sub()
                   Dim F = Greetings(14)
                   ' Two rows share the wedding date and their order is not fixed, so the pattern
                   ' accepts either name first.
                   Assert.Matches("^W (KUMAR|ASHA) 30/Mar/2005, W (ASHA|KUMAR) 30/Mar/2005, W MEENA 15/Mar/2010$", Listed(F))
                   ' Report 14 leaves the birthday text empty and fills only the wedding text.
                   Assert.Equal("", F.TxtSMSmsg.Text) : Assert.StartsWith("Warm wishes", F.TxtWedMsg.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub BirthdaysAndWeddingDaysAreListedTogether()
        Ui.Run(Sub()
                   Dim F = Greetings(19)
                   ' Report 19 lists the birthday rows (B) before the wedding rows (W).
                   Assert.Matches("^B KUMAR 03/Apr/1980, B MEENA 12/Mar/1985, W (KUMAR|ASHA) 30/Mar/2005, W (ASHA|KUMAR) 30/Mar/2005, W MEENA 15/Mar/2010$", Listed(F))
               End Sub)
    End Sub

    ' Ticked rows are mailed through the mail server the code names (the stand-in): the wedding text for wedding rows.
    <Fact>
    Public Sub GreetingsAreMailed()
        Ui.Run(Sub()
                   Dim F = Greetings(14)
                   ' Box is the folder named by CALRITEC_MAIL. The file count taken before sending
                   ' lets the test check that exactly one new mail appears.
                   Dim Box = Environment.GetEnvironmentVariable("CALRITEC_MAIL"), Before = If(Directory.Exists(Box), Directory.GetFiles(Box).Length, 0)
                   ' Only customer 9301's rows are ticked. In report 14 that is its single wedding
                   ' row, so one mail is expected.
                   For Each I As ListViewItem In F.LstAll.Items : I.Checked = I.SubItems(1).Text = "MEENA" : Next
                   F.cmdemail.PerformClick()
                   Assert.Equal({"Finished EMAIL Send"}, Messages)
                   ' The newest file by name is taken as the mail just sent.
                   Dim Mail = File.ReadAllText(Directory.GetFiles(Box).OrderBy(Function(X) X).Last)
                   Assert.Equal(Before + 1, Directory.GetFiles(Box).Length)
                   ' Both addresses in the customer's Email field, comma-separated there, must
                   ' appear in the envelope-to and in the Reply-To.
                   Assert.Contains("X-Envelope-To: meena@calritec.test, meena.home@calritec.test", Mail)
                   Assert.Contains("Subject: WEDDING DAY GREETINGS", Mail) : Assert.Contains("Warm wishes on your wedding anniversary", Mail)
                   Assert.Contains("Reply-To: meena@calritec.test, meena.home@calritec.test", Mail)
                   ' With the mail password cleared in ParamControl, sending must stop with the
                   ' message. Finally writes the value back so later tests can still send.
                   Exec("MAIN", "update ParamControl set ParamText=null where ParamCode='EMAIL_PASSWORD'")
                   Try
                       F.cmdemail.PerformClick()
                       Assert.Contains("Set EmailId, Email Password in Parameter Control", Messages)
                   Finally
                       Exec("MAIN", "update ParamControl set ParamText='StandIn-Mail-26' where ParamCode='EMAIL_PASSWORD'")
                   End Try
               End Sub)
    End Sub

    ' S opens the sticker settings; the stickers go to the dot-matrix text file (and its .Bat), or to the laser printer.
    <Fact>
    Public Sub AddressStickersArePrinted()
        Ui.Run(Sub()
                   Dim Dir = SKCurDir
                   Try
                       SKCurDir = Scratch()
                       Dim F = Greetings(13)
                       ' Only this file's customers are ticked, chosen by their codes.
                       For Each I As ListViewItem In F.LstAll.Items : I.Checked = Val(I.SubItems(12).Text) Like "930?" : Next
                       SendKey(F.LstAll, Keys.S)
                       Assert.True(F.PanelStickerPrint.Visible)
                       Dim Since = Date.Now
                       ' The queued No picks the text-file print. The next click, with no answer
                       ' queued, goes to the laser print.
                       Answers.Enqueue(DialogResult.No)
                       F.CmdStickerPrint.PerformClick()
                       Dim Lines = File.ReadAllLines(Path.Combine(SKCurDir, "Address.Txt"))
                       ' Stickers are printed two across. The first line holds both names, each
                       ' with its salutation and a dot, and the second name starts 40 characters
                       ' after the first (an 8-character name plus 32 spaces).
                       Assert.StartsWith(Chr(18) & "MR.KUMAR" & Space(32) & "MRS.MEENA", Lines(0))
                       ' The second line is the door number, a comma and the street. The third
                       ' carries the city, a hyphen and the PIN.
                       Assert.StartsWith(Chr(18) & "9, HILL ROAD", Lines(1)) : Assert.Contains("TESTCITY93-600002", Lines(2))
                       Printed(Since, "Address.txt")
                       Since = Date.Now
                       F.CmdStickerPrint.PerformClick()
                       Assert.Contains("MRS.MEENA", Printed(Since, "Untitled", "MR.KUMAR"))
                   Finally
                       SKCurDir = Dir
                   End Try
               End Sub)
    End Sub

    ' P prints the greeting card's address block of the row in focus.
    <Fact>
    Public Sub GreetingCardAddressIsPrinted()
        Ui.Run(Sub()
                   Dim F = Greetings(13)
                   ' The focused row, not the ticked ones, decides what P prints.
                   F.LstAll.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "MEENA").Focused = True
                   Dim Since = Date.Now
                   SendKey(F.LstAll, Keys.P)
                   ' The card prints the fixed salutation MR/MRS/MS before the name, followed by
                   ' door, street and email.
                   Dim Card = Printed(Since, "Untitled", "MR/MRS/MS MEENA")
                   Assert.Contains("7, LAKE ROAD", Card) : Assert.Contains("meena@calritec.test", Card)
               End Sub)
    End Sub

    ' cmdSMS: each ticked row's mobile gets its text through the modem on the SMS port (the stand-in records it).
    <Fact>
    Public Sub GreetingsAreSentBySms()
        Ui.Run(Sub()
                   Dim F = Greetings(19)
                   ' Sent is the folder named by CALRITEC_SMS. Only files written from one second
                   ' before Since are read, so older texts in it are ignored.
                   Dim Sent = Environment.GetEnvironmentVariable("CALRITEC_SMS"), Since = Date.Now
                   F.TxtPortNo.Text = Environment.GetEnvironmentVariable("CALRITEC_SMS_PORT")
                   ' In report 19, customer 9302's name ticks its birthday row and its own wedding
                   ' row; the wife's wedding row carries another name. So two texts go to the one
                   ' mobile.
                   For Each I As ListViewItem In F.LstAll.Items : I.Checked = I.SubItems(1).Text = "KUMAR" : Next
                   F.cmdSMS.PerformClick()
                   Assert.Equal({"Finished SMS Send"}, Messages)
                   ' Sorting by content puts the wedding text first, because "Wa" sorts before
                   ' "Wi".
                   Dim Texts = New DirectoryInfo(Sent).GetFiles.Where(Function(X) X.LastWriteTime >= Since.AddSeconds(-1)).Select(Function(X) File.ReadAllText(X.FullName)).OrderBy(Function(X) X).ToList
                   Assert.Equal({"To: 9300000002" & vbLf & "Warm wishes on your wedding anniversary from all of us." & vbLf, "To: 9300000002" & vbLf & "Wishing you a very happy birthday from all of us." & vbLf}, Texts)
                   ' With a port path that does not exist, exactly one message must appear, and it
                   ' must not be the finish message.
                   Messages.Clear() : F.TxtPortNo.Text = "/nonexistent/port" : F.cmdSMS.PerformClick()
                   Assert.NotEqual("Finished SMS Send", Assert.Single(Messages))
               End Sub)
    End Sub

    ' The customer lists (rep 9: by city): Enter on a value lists its customers, on ALL all of them; then exit.
    <Fact>
    Public Sub CustomersArePickedByValue()
        Ui.Run(Sub()
                   Dim F = Greetings(9)
                   ' Report 9 opens Frame2 with the list of values, with ALL as its first item.
                   Assert.True(F.Frame2.Visible) : Assert.Equal("ALL", F.LstName.Items(0).Text)
                   F.LstName.Items.Cast(Of ListViewItem).First(Function(I) I.Text = "TESTCITY93").Focused = True
                   SendKey(F.LstName, Keys.Enter)
                   ' Enter on the city lists both live customers of that city by name, code and
                   ' mobile. Customer 9303 of the same city is deleted and must not appear.
                   Assert.Equal({"KUMAR 9302 9300000002", "MEENA 9301 9300000001"}, F.LstAll.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text & " " & Val(I.SubItems(12).Text) & " " & I.SubItems(9).Text))
                   F.LstName.Items(0).Focused = True
                   SendKey(F.LstName, Keys.Enter)
                   ' Enter on ALL lists every customer not marked deleted, counted straight from
                   ' the table.
                   Assert.Equal(CInt(Scalar("MAIN", "select count(*) from Customer where isnull(de,'')<>'Y'")), F.LstAll.Items.Count)
                   F.cmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    Private Function Scratch() As String
        ' A new GUID for each call gives every test its own folder under the temp path, so files
        ' from earlier runs cannot satisfy the file checks.
        Dim D = Path.Combine(Path.GetTempPath(), "calritec-barcode-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function
End Class
