Imports System.Data.SqlClient

''' <summary>The item forms: the item master (FrmItemNameG), the weight-slab charges (FrmHmchargesMinMax),
''' FrmDivision and FrmDesignMaster, driven from MainForm's menu.</summary>
Public Class ItemTests
    ''' <summary>An item with its product and one price line, as the add job leaves it; returns its SubCode.</summary>
    Private Shared Function NewItem(ByVal Name As String, Optional ByVal Ean As String = "") As Integer
        ' The new code is the highest SubCode plus 100, or 100 on an empty table; for example, a
        ' top SubCode of 205 gives 305. That one number then serves as the item's ProCode, its
        ' SubCode and, when no Ean is passed, its barcode.
        Dim Code As Integer = Val(Scalar("MAIN", "select isnull(max(SubCode),0)+100 from SubProduct") & "")
        ' The product is named "P" plus the code, which is why later tests type "P" & Code as the
        ' HSN in the add chain to land on this item's product.
        Exec("MAIN", "insert into Product (ProCode,ProName,ShName,Category,Active) values (" & Code & ",'P" & Code & "','P" & Code & "','GEN','Y')")
        ' The short name is the first 10 characters of the name, and EanCode falls back to the
        ' code when Ean is blank. Both choices must match what the price line below uses, or the
        ' item and its price line would carry different barcodes.
        Exec("MAIN", "insert into SubProduct (SubCode,SubProName,SubShName,ProCode,Category,DivisionCode,PDepartmentCode,PCounter,TagType,Stone,Active,Taged,Sales,Purchase,SaleBillGenerate,PurchaseBillGenerate,SaleReturnBillGenerate,PurchaseReturnBillGenerate,ReceiptBillGenerate,IssueBillGenerate,EanCode,Unit,UOMCode,SOrder,Pieces,DefaultWeight,FIFOGP,Rate) values (" &
             Code & ",'" & Name & "','" & Left(Name, 10) & "'," & Code & ",'GEN',0,0,0,0,'N','Y','N','Y','Y','GENERAL','GENERAL','GENERAL','GENERAL','GENERAL','GENERAL','" & IIf(Ean = "", Code, Ean) & "','PCS',0,1,0,0,0,0)")
        ' Every item starts with one active price line (MRP 50, sale rate 45) under the same
        ' barcode. The search-grid tests find their row by that barcode, and the edit tests need
        ' it present.
        Exec("MAIN", "insert into RateMaster (ProCode,SubCode,EanCode,MRP,SalRate,Active) values (" & Code & "," & Code & ",'" & IIf(Ean = "", Code, Ean) & "',50,45,'Y')")
        Return Code
    End Function

    ''' <summary>Opens the item master from the menu, behind the licence check.</summary>
    Private Shared Function OpenItems() As FrmItemNameG
        ' The form is reached through its menu entry rather than by direct construction, so
        ' whatever the menu handler checks first also runs in every test.
        Ui.OpenFromMenu("MnuItemNameG")
        ' The form's timer is stopped so the test alone drives the form, through its own keys and
        ' clicks.
        Forms.FrmItemNameG.SkTimer.Enabled = False
        ' The default instance is returned, so a second call hands back the same form object;
        ' ExitMinimisesTheItemMaster depends on this.
        Return Forms.FrmItemNameG
    End Function

    <Fact>
    Public Sub ItemMasterOpensWithItsLists()
        Ui.Run(Sub()
                   Dim F = OpenItems()
                   ' VFrmItemMaster is the open flag the app keeps for this form, and it must be
                   ' set once the form shows.
                   Assert.True(F.Visible) : Assert.True(VFrmItemMaster)
                   ' The title carries the branch name in brackets.
                   Assert.Equal("ITEM MASTER [MAIN BRANCH]", F.LblTrans.Text)
                   Assert.Contains("GENERAL", F.CboCategory.Items(0).ToString)
                   ' Combo entries hold a padded display text and a code joined by a backtick. The
                   ' test splits at the backtick and trims to read only the name part.
                   Assert.Equal("COUNTER 1", Trim(Split(F.CboCashCounter.Text, "`")(0)))
                   Assert.Equal(7, F.CboIssueBill.Items.Count)
               End Sub)
    End Sub

    ''' <summary>Types a new item into the add chain, Enter after each field, down to its save.</summary>
    Private Shared Sub AddChain(ByVal F As FrmItemNameG, ByVal Name As String, ByVal Hsn As String, ByVal Unit As String)
        ' ADD puts the form in add mode. From there each field takes its value and then Enter
        ' moves on. The Tamil name is left blank, and the category is the first list entry, which
        ' ItemMasterOpensWithItsLists shows to be GENERAL.
        F.CmdAdd.PerformClick()
        F.TxtSubProName.Text = Name : SendKey(F.TxtSubProName, Keys.Enter)
        SendKey(F.TxtTamilName, Keys.Enter)
        F.CboProduct.Text = Hsn : SendKey(F.CboProduct, Keys.Enter)
        F.CboCategory.Text = F.CboCategory.Items(0) : SendKey(F.CboCategory, Keys.Enter)
        F.CboUnit.Text = Unit : SendKey(F.CboUnit, Keys.Enter)
        F.TxtAscending.Text = "4" : SendKey(F.TxtAscending, Keys.Enter)
        ' The Enter on the default weight is the last step of the chain and the one that saves, so
        ' tests read the database straight after this call.
        F.TxtDefaultWeight.Text = "2.5" : SendKey(F.TxtDefaultWeight, Keys.Enter)
    End Sub

    ''' <summary>Loads the item of that code from the VIEW grid (Enter on its row), as for an edit.</summary>
    Private Shared Sub LoadFromGrid(ByVal F As FrmItemNameG, ByVal Code As Integer)
        ' VIEW fills the Msf grid. Row 0 is the header, so the scan runs from 1 to Rows.Count - 1.
        ' If several rows match, the last one wins. If none match, the current row is left as it
        ' was and Enter loads that row.
        F.CmdView.PerformClick()
        For R = 1 To F.Msf.Rows.Count - 1
            ' Appending "" before Val turns an empty cell into 0, so blank rows never match a real
            ' code.
            If Val(F.Msf.Item(R, "SubCode") & "") = Code Then F.Msf.Row = R
        Next
        SendKey(F.Msf, Keys.Enter)
    End Sub

    ''' <summary>The Enter chain of an edit, from the name down to its save.</summary>
    Private Shared Sub EditChain(ByVal F As FrmItemNameG)
        ' Enter is sent on each field in turn, ending on the Active combo, whose Enter saves the
        ' edit. Unlike the add chain, this list has no category step.
        For Each C As Control In {F.TxtSubProName, F.TxtTamilName, F.CboProduct, F.CboUnit, F.TxtAscending, F.TxtDefaultWeight, F.CboActive}
            SendKey(C, Keys.Enter)
        Next
    End Sub

    <Fact>
    Public Sub AddItemThroughTheEnterChain()
        Ui.Run(Sub()
                   ' A second project, code 7, is added so the test can check that the new product
                   ' gets a LinkProduct row for it. The Finally removes it even if the chain
                   ' throws.
                   Exec("MAIN", "insert into Project values (7,'RETAIL','Y')")
                   Dim F = OpenItems()
                   Try
                       AddChain(F, "GOLD RING PLAIN", "HSN7113", "NOS")
                   Finally
                       Exec("MAIN", "delete from Project where ProjectCode=7") ' the other forms expect the one project
                   End Try
                   ' The code the save assigned is read back by name, because the form picks the
                   ' code itself.
                   Dim Code = Val(Scalar("MAIN", "select SubCode from SubProduct where SubProName='GOLD RING PLAIN'") & "")
                   ' Messages collects the texts of the message boxes the form raised; the add
                   ' reports the new SubCode.
                   Assert.Contains("SubCode = " & Code, Messages)
                   ' One query checks the whole saved row: product name as the typed HSN, category
                   ' code GEN, unit NOS, order 4, and weight 2.5. The weight goes through a float
                   ' cast so it reads "2.5" rather than a fixed-decimal text. The query also
                   ' expects a barcode equal to the SubCode and the short name GOLD RING.
                   Assert.Equal("HSN7113|GEN|NOS|4|2.5|" & Code & "|GOLD RING", Scalar("MAIN", "select P.ProName+'|'+S.Category+'|'+S.Unit+'|'+cast(S.SOrder as varchar)+'|'+cast(cast(S.DefaultWeight as float) as varchar)+'|'+S.EanCode+'|'+S.SubShName from SubProduct S join Product P on P.ProCode=S.ProCode where S.SubCode=" & Code))
                   ' The Code table's counter must now hold the new SubCode.
                   Assert.Equal(Code, Val(Scalar("MAIN", "select SubCode from Code") & ""))
                   ' The product must be linked, as active, to the extra project.
                   Assert.Equal("7|Y", Scalar("MAIN", "select cast(L.ProjectCode as varchar)+'|'+L.Active from LinkProduct L join Product P on P.ProCode=L.ProCode where P.ProName='HSN7113' and L.ProjectCode=7"))
                   ' Exactly one NOS unit must exist in UOMMaster: the add creates the unit, and
                   ' it must not create a second row.
                   Assert.Equal(1, Val(Scalar("MAIN", "select count(*) from UOMMaster where UOM='NOS'") & ""))
                   ' After a successful save the form is cleared, ready for the next entry.
                   Assert.Equal("", F.TxtSubProName.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditItemLoadedFromTheGrid()
        Ui.Run(Sub()
                   Dim Code = NewItem("COPPER BANGLE")
                   Dim F = OpenItems()
                   LoadFromGrid(F, Code)
                   ' Loading a row from the grid fills the fields and hides the view frame.
                   Assert.Equal("COPPER BANGLE", F.TxtSubProName.Text) : Assert.False(F.FrameView.Visible)
                   ' The price line's ProCode is zeroed so the last assertion can show the edit
                   ' writes it back to the item's product code.
                   Exec("MAIN", "update RateMaster set ProCode=0 where SubCode=" & Code)
                   F.TxtSubProName.Text = "COPPER BANGLE WIDE" : EditChain(F)
                   Assert.Contains("Edit Sucessfully", Messages)
                   ' Besides the new name, the edit must leave Transfered as an empty string,
                   ' since a null would make the whole concatenation null, and keep ProCode equal
                   ' to the code.
                   Assert.Equal("COPPER BANGLE WIDE||" & Code, Scalar("MAIN", "select SubProName+'|'+Transfered+'|'+cast(ProCode as varchar) from SubProduct where SubCode=" & Code))
                   Assert.Equal(Code, Val(Scalar("MAIN", "select ProCode from RateMaster where SubCode=" & Code) & ""))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddAndEditAtABranchWriteTheHeadOfficeAndTheBranch()
        Ui.Run(Sub()
                   ' A head-office database beside the branch's, holding the item tables; its item counter past the branch's codes.
                   Dim Code = Val(Scalar("MAIN", "select isnull(max(SubCode),0)+1 from SubProduct") & "")
                   ' The head-office database is created on the same server, and its connection
                   ' string below differs only in the database name.
                   Exec("MAIN", "create database CALHOMAIN")
                   ' Each schema script is read from the source tree with line ends made LF. The
                   ' text after the first "USE CALRTMAIN / GO" is kept, up to the next GO line, so
                   ' only that batch runs. A script without the USE marker would make the (1)
                   ' index throw.
                   Dim Scripts = From N In {"05_Common.sql", "20_Items.sql"} Select Split(Split(IO.File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "../../../../../../src/Database/" & N).Replace(vbCrLf, vbLf), "USE CALRTMAIN" & vbLf & "GO" & vbLf)(1), vbLf & "GO" & vbLf)(0)
                   Dim Ho = Replace(MainStr, MAINDB, "CALHOMAIN")
                   ' HoQ opens a fresh connection for each statement and returns the scalar as
                   ' text, "" when the result is null.
                   Dim HoQ = Function(Sql As String) As String
                                 Using Con As New SqlConnection(Ho)
                                     Con.Open()
                                     Return New SqlCommand(Sql, Con).ExecuteScalar & ""
                                 End Using
                             End Function
                   ' Beyond the schema, the head office needs a Branch table holding main branch
                   ' 1, a GENERAL category and a Code counter at Code - 1. The assertions then
                   ' expect the add to produce Code in both databases.
                   For Each Stmt In Scripts.Concat({"create table Branch (BranchCode int, Branch varchar(50), Active char(1))", "insert into Branch values (1,'MAIN BRANCH','Y')", "insert into Code (SubCode) values (" & Code - 1 & ")", "insert into Category (CategoryCode,CategoryName,Tax,Active) values ('GEN','GENERAL',0,'Y')"})
                       HoQ(Stmt)
                   Next
                   ' The head-office settings are globals shared with every other test, so they
                   ' are saved here and restored in the Finally.
                   Dim OldHo = HeadMainStr, WasHo = HeadOffice
                   Try
                       ' Any open item master is closed so the next open reads the branch settings
                       ' set just below.
                       If VFrmItemMaster Then Forms.FrmItemNameG.Close()
                       ' With HeadOffice off, the app runs as a branch, and HeadMainStr points it
                       ' at the new head-office database.
                       HeadOffice = False : HeadMainStr = Ho
                       Dim F = OpenItems()
                       AddChain(F, "BRANCH ITEM", "HSNBR", "BOX")
                       ' The query returns the item's SubCode and the count of BOX units. Run
                       ' against each database, it shows that the add wrote both the item and its
                       ' new unit in both places.
                       Dim Both = "select cast(SubCode as varchar)+'|'+cast((select count(*) from UOMMaster where UOM='BOX') as varchar) from SubProduct where SubProName="
                       Assert.Equal(Code & "|1", HoQ(Both & "'BRANCH ITEM'"))
                       Assert.Equal(Code & "|1", Scalar("MAIN", Both & "'BRANCH ITEM'"))
                       ' The edit goes through the same grid load and Enter chain. The assertions
                       ' then expect the rename in both databases, with still only one BOX unit in
                       ' each.
                       LoadFromGrid(F, Code)
                       F.TxtSubProName.Text = "BRANCH ITEM 2" : EditChain(F)
                       Assert.Contains("Edit Sucessfully", Messages)
                       Assert.Equal(Code & "|1", HoQ(Both & "'BRANCH ITEM 2'"))
                       Assert.Equal(Code & "|1", Scalar("MAIN", Both & "'BRANCH ITEM 2'"))
                   Finally
                       Forms.FrmItemNameG.Close()
                       ' HeadMainCon is closed and given the old string back, so a connection
                       ' opened on the head-office database is not reused by later tests.
                       HeadOffice = WasHo : HeadMainStr = OldHo : HeadMainCon.Close() : HeadMainCon.ConnectionString = OldHo
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub FindItemsByViewNameBarcodeAndCode()
        Ui.Run(Sub()
                   ' Two items with barcodes SC1 and SC2 give a name search that matches both, and
                   ' separate barcode and code searches that each match only one.
                   Dim A = NewItem("SILVER CHAIN A", "SC1"), B = NewItem("SILVER COIN", "SC2")
                   Dim F = OpenItems()
                   F.CmdView.PerformClick()
                   Assert.True(F.FrameView.Visible)
                   ' The view grid lists every SubProduct row, plus one header row.
                   Assert.Equal(Val(Scalar("MAIN", "select count(*) from SubProduct") & ""), F.Msf.Rows.Count - 1)
                   ' Typing alone filters DataSearch; "SILVER C" matches both SILVER CHAIN A and
                   ' SILVER COIN. The count skips the grid's new-row placeholder.
                   F.TxtSearch.Text = "SILVER C"
                   Assert.Equal(2, F.DataSearch.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
                   ' Enter in the search box with a barcode loads that item into the form.
                   F.TxtSearch.Text = "SC2" : SendKey(F.TxtSearch, Keys.Enter)
                   Assert.Equal("SILVER COIN", F.TxtSubProName.Text)
                   Assert.Equal(B.ToString, F.TxtSubcode.Text)
                   ' The box is shown again before the next search, as SearchRow also does. Enter
                   ' with a plain SubCode loads the item of that code.
                   F.TxtSearch.Visible = True : F.TxtSearch.Text = A.ToString : SendKey(F.TxtSearch, Keys.Enter)
                   Assert.Equal("SILVER CHAIN A", F.TxtSubProName.Text)
                   ' The second search box filters its own grid, DataGridView1, by the same name.
                   F.TxtSearchSpl.Text = "SILVER C"
                   Assert.Equal(2, F.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
               End Sub)
    End Sub

    ''' <summary>Types the name into the live search and puts the search grid on the price line of that barcode.</summary>
    Private Shared Function SearchRow(ByVal F As FrmItemNameG, ByVal Name As String, ByVal Ean As String) As DataGridView
        ' Setting the text fills DataSearch. The loop then moves the current cell to the row whose
        ' barcode matches, so the key that follows acts on that price line. With no match the
        ' current cell stays put; with several matches, the last one wins.
        F.TxtSearch.Visible = True : F.TxtSearch.Text = Name
        For Each R As DataGridViewRow In F.DataSearch.Rows
            If R.Cells("EanCode").Value & "" = Ean Then F.DataSearch.CurrentCell = R.Cells(2)
        Next
        Return F.DataSearch
    End Function

    <Fact>
    Public Sub SearchGridAAndEAddPriceLinesAndBarcodes()
        Ui.Run(Sub()
                   ' Besides the active PS1 line, this item gets an inactive OLD line carrying a
                   ' wholesale percent of 5.
                   Dim Code = NewItem("PEARL STUD", "PS1")
                   Exec("MAIN", "insert into RateMaster (ProCode,SubCode,EanCode,MRP,SalRate,Active,WholeSale1Per,SalRatePer) values (" & Code & "," & Code & ",'OLD',40,35,'N',5,2)")
                   Dim F = OpenItems()
                   ' Input boxes take queued answers in order: MRP, sale rate, then the new
                   ' barcode.
                   Inputs.Enqueue("120") : Inputs.Enqueue("110") : Inputs.Enqueue("PS2")
                   ' A on the PS1 line adds a new price line. The assertions expect the new PS2
                   ' line to be active with wholesale 5 and PS1 to stay active, and expect the
                   ' item's own barcode to become PS2 with the item loaded into the form.
                   SendKey(SearchRow(F, "PEARL STUD", "PS1"), Keys.A)
                   Dim Line = "select cast(cast(MRP as int) as varchar)+'|'+cast(cast(SalRate as int) as varchar)+'|'+Active+'|'+cast(cast(WholeSale1Per as int) as varchar) from RateMaster where SubCode=" & Code & " and EanCode="
                   Assert.Equal("120|110|Y|5", Scalar("MAIN", Line & "'PS2'"))
                   Assert.Equal("50|45|Y|5", Scalar("MAIN", Line & "'PS1'"))
                   Assert.Equal("PS2", Scalar("MAIN", "select EanCode from SubProduct where SubCode=" & Code))
                   Assert.Equal("PEARL STUD", F.TxtSubProName.Text)
                   ' E on the PS2 line adds PS3 with the queued prices, and the assertions expect
                   ' PS2 to be switched off.
                   Inputs.Enqueue("130") : Inputs.Enqueue("125") : Inputs.Enqueue("PS3")
                   SendKey(SearchRow(F, "PEARL STUD", "PS2"), Keys.E)
                   Assert.Equal("120|110|N|5", Scalar("MAIN", Line & "'PS2'"))
                   Assert.Equal("130|125|Y|5", Scalar("MAIN", Line & "'PS3'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchGridDeleteSwitchesAPriceLineOff()
        Ui.Run(Sub()
                   Dim Code = NewItem("RUBY DROP", "RD1")
                   Dim F = OpenItems()
                   ' Nothing is queued in Answers here, and the test expects the delete prompt to
                   ' go through. The price line is then marked inactive rather than removed.
                   SendKey(SearchRow(F, "RUBY DROP", "RD1"), Keys.Delete)
                   Assert.Contains("Do You Want Delete?", Messages)
                   Assert.Equal("N", Scalar("MAIN", "select Active from RateMaster where EanCode='RD1'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchGridSSetsTheItemFlags()
        Ui.Run(Sub()
                   Dim Code = NewItem("JADE BEAD", "JB1")
                   Dim F = OpenItems()
                   ' The four queued answers go, in order, to Active, Taged, Sales and Purchase.
                   For Each A In {"N", "Y", "N", "Y"} : Inputs.Enqueue(A) : Next
                   Dim G = SearchRow(F, "JADE BEAD", "JB1")
                   SendKey(G, Keys.S)
                   ' Transfered is expected empty after the change.
                   Assert.Equal("N|Y|N|Y|", Scalar("MAIN", "select Active+'|'+Taged+'|'+Sales+'|'+Purchase+'|'+Transfered from SubProduct where SubCode=" & Code))
                   ' The grid row itself is updated, not just the database.
                   Assert.Equal("N", G.CurrentRow.Cells("Sales").Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchGridWSetsTheDefaultWeight()
        Ui.Run(Sub()
                   Dim Code = NewItem("ONYX RING", "OR1")
                   Dim F = OpenItems()
                   ' The single input is the new default weight.
                   Inputs.Enqueue("3.25")
                   SendKey(SearchRow(F, "ONYX RING", "OR1"), Keys.W)
                   Assert.Equal(3.25, CDbl(Scalar("MAIN", "select DefaultWeight from SubProduct where SubCode=" & Code)))
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchGridKeysWriteNothingWhenAnEntryIsCancelled()
        Ui.Run(Sub()
                   Dim Code = NewItem("OPAL PIN", "OP1")
                   Dim F = OpenItems()
                   ' Each key is cancelled in a different way: a No to the A prompt, an empty
                   ' input for W, and a No to the delete prompt. The final query expects one price
                   ' line, still active, with the default weight still 0.
                   Answers.Enqueue(DialogResult.No)
                   SendKey(SearchRow(F, "OPAL PIN", "OP1"), Keys.A)
                   Inputs.Enqueue("")
                   SendKey(SearchRow(F, "OPAL PIN", "OP1"), Keys.W)
                   Answers.Enqueue(DialogResult.No)
                   SendKey(SearchRow(F, "OPAL PIN", "OP1"), Keys.Delete)
                   Assert.Equal("1|Y|0", Scalar("MAIN", "select cast(count(*) as varchar)+'|'+min(R.Active)+'|'+cast(cast(min(S.DefaultWeight) as int) as varchar) from RateMaster R join SubProduct S on S.SubCode=R.SubCode where R.SubCode=" & Code))
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintTheItemList()
        Ui.Run(Sub()
                   NewItem("TOPAZ CUFFLINK")
                   ' Since is taken before printing, so Printed only looks at output from this
                   ' test.
                   Dim F = OpenItems(), Since = Now
                   F.CmdView.PerformClick()
                   ' Ctrl+P on the view grid prints the list, which the check expects under the
                   ' title Untitled.
                   SendKey(F.Msf, Keys.Control Or Keys.P)
                   Printed(Since, "Untitled", "TOPAZ CUFFLINK")
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportTheItemListToExcel()
        Ui.Run(Sub()
                   NewItem("AMBER BROOCH")
                   ' Ticks in the name keep each run's file apart.
                   Dim File = IO.Path.Combine(IO.Path.GetTempPath, "items" & Now.Ticks & ".xls")
                   Dim F = OpenItems()
                   F.CmdView.PerformClick()
                   ' With no file name queued, the export must refuse with "InValid File" before
                   ' anything is written.
                   SendKey(F.Msf, Keys.F4)
                   Assert.Contains("InValid File", Messages)
                   Inputs.Enqueue(File)
                   ' With a name queued, F4 writes the file and opens it in a window titled after
                   ' the file.
                   SendKey(F.Msf, Keys.F4)
                   Assert.Contains("AMBER BROOCH", IO.File.ReadAllText(File))
                   Assert.True(Application.OpenForms.Cast(Of Form).Any(Function(W) W.Text = IO.Path.GetFileName(File) & " - Excel" AndAlso W.Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveTheDisplayOrder()
        Ui.Run(Sub()
                   Dim Code = NewItem("CORAL BEAD")
                   Dim F = OpenItems()
                   F.CmdView.PerformClick()
                   ' Only the test item's row gets order 9. Ctrl+O then writes the grid's order
                   ' column back to SubProduct.
                   For R = 1 To F.Msf.Rows.Count - 1
                       If Val(F.Msf.Item(R, "SubCode") & "") = Code Then F.Msf.Item(R, "SOrder") = 9
                   Next
                   SendKey(F.Msf, Keys.Control Or Keys.O)
                   Assert.Equal(9, CInt(Scalar("MAIN", "select SOrder from SubProduct where SubCode=" & Code)))
               End Sub)
    End Sub

    <Fact>
    Public Sub EanCodeCreatesTheMissingBarcodeRowsForSRR71()
        Ui.Run(Sub()
                   Dim Code = NewItem("BERYL TIKKA")
                   ' Switching the only price line off leaves the item with no active barcode row
                   ' for the button to make.
                   Exec("MAIN", "update RateMaster set Active='N' where SubCode=" & Code)
                   Try
                       ' The form is closed so it reopens under the company set by AsCompany,
                       ' where the barcode button must be visible.
                       If VFrmItemMaster Then Forms.FrmItemNameG.Close()
                       AsCompany("SRR71", Sub()
                           Dim F = OpenItems()
                           Assert.True(F.ButEanCode.Visible)
                           F.ButEanCode.PerformClick()
                           Assert.Contains("UpDate Success", Messages)
                           ' The button must create an active price line whose ProCode and barcode
                           ' both equal the item's code.
                           Assert.Equal(Code & "|" & Code, Scalar("MAIN", "select cast(ProCode as varchar)+'|'+EanCode from RateMaster where Active='Y' and SubCode=" & Code))
                       End Sub)
                   Finally
                       Forms.FrmItemNameG.Close()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub F3OpensTheHelperMastersAndTamilNameBox()
        Ui.Run(Sub()
                   Dim F = OpenItems()
                   ' F3 on each combo opens its helper master with the matching open flag, and
                   ' sets a ReturnSet value to TEXTILEITEM.
                   SendKey(F.CboProduct, Keys.F3)
                   Assert.True(Forms.FrmTextileProduct.Visible And VfrmSuperMarketProduct) : Assert.Equal("TEXTILEITEM", ReturnSet2)
                   SendKey(F.CmbProductCounter, Keys.F3)
                   Assert.True(Forms.FrmPCounter.Visible And VfrmPCounter) : Assert.Equal("TEXTILEITEM", ReturnSet3)
                   SendKey(F.CboDivision, Keys.F3)
                   Assert.True(Forms.FrmDivision.Visible And VFrmDivision) : Assert.Equal("TEXTILEITEM", ReturnSet1)
                   Forms.FrmTextileProduct.Close() : Forms.FrmPCounter.Close() : Forms.FrmDivision.Close()
                   ' Closing the helpers must clear all three open flags.
                   Assert.False(VfrmSuperMarketProduct Or VfrmPCounter Or VFrmDivision)
                   ' The Tamil button takes its text from the input queue and puts it in the Tamil
                   ' name box unchanged.
                   Inputs.Enqueue("தங்க மோதிரம்")
                   F.CmdTamil.PerformClick()
                   Assert.Equal("தங்க மோதிரம்", F.TxtTamilName.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitMinimisesTheItemMaster()
        Ui.Run(Sub()
                   Dim F = OpenItems()
                   ' EXIT only minimises the form, so its open flag stays set.
                   F.CmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState) : Assert.True(VFrmItemMaster)
                   ' Opening again from the menu returns the same form and restores it to normal
                   ' size.
                   Assert.Same(F, OpenItems())
                   Assert.Equal(FormWindowState.Normal, F.WindowState)
               End Sub)
    End Sub

    <Fact>
    Public Sub ItemMasterStopsWithoutTheHeadOffice()
        Ui.Run(Sub()
                   Dim Old = HeadMainStr
                   Try
                       If VFrmItemMaster Then Forms.FrmItemNameG.Close()
                       ' The head office points at a database that does not exist.
                       ' ConnectRetryCount=0 makes the connection fail at once instead of
                       ' retrying.
                       HeadMainStr = Replace(MainStr, MAINDB, "NOSUCHDB") & ";ConnectRetryCount=0"
                       Dim F = OpenItems()
                       ' The form reports the missing head office and leaves the category list
                       ' empty.
                       Assert.Contains("Head Office Not Set", Messages)
                       Assert.Equal(0, F.CboCategory.Items.Count)
                   Finally
                       Forms.FrmItemNameG.Close() : HeadMainStr = Old : HeadMainCon.Close() : HeadMainCon.ConnectionString = Old
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AddRefusesABlankOrTakenNameAMismatchedCategoryAndANo()
        Ui.Run(Sub()
                   ' An existing item gives a taken name, and its product "P" & Code gives a valid
                   ' HSN.
                   Dim Code = NewItem("SAPPHIRE NOSE PIN")
                   ' The OTHERS category, with tax 5, is the mismatched category used further
                   ' down.
                   Exec("MAIN", "insert into Category (CategoryCode,CategoryName,Tax,Active) values ('OTH','OTHERS',5,'Y')")
                   Dim F = OpenItems()
                   F.CmdAdd.PerformClick()
                   ' Enter on an empty name is refused before the chain moves on.
                   SendKey(F.TxtSubProName, Keys.Enter)
                   Assert.Contains("Invalid Item Name", Messages)
                   AddChain(F, "SAPPHIRE NOSE PIN", "P" & Code, "PCS")
                   Assert.Contains("This SubProduct Name Already Exist", Messages)
                   ' The queued No answers the add prompt, so the otherwise valid item is not
                   ' saved.
                   Answers.Enqueue(DialogResult.No)
                   AddChain(F, "SAPPHIRE EAR PIN", "P" & Code, "PCS")
                   Assert.Contains("Do You Want Add Record", Messages)
                   F.CmdAdd.PerformClick()
                   ' These fields are set directly, skipping their Enter steps, so only the Active
                   ' combo's Enter runs the save checks. The category is picked by its backtick
                   ' code OTH.
                   F.TxtSubProName.Text = "SAPPHIRE TOE RING" : F.TxtShName.Text = "SAPPHIRE T" : F.CboProduct.Text = "P" & Code : F.CboUnit.Text = "PCS"
                   F.CboCategory.Text = F.CboCategory.Items.Cast(Of String).First(Function(C) C.EndsWith("`OTH"))
                   SendKey(F.CboActive, Keys.Enter)
                   Assert.Contains("Mismatch HSN DETAILS TO CATEGORY", Messages)
                   ' Only the item made at the start may remain: each of the three refusals and
                   ' the No saved nothing.
                   Assert.Equal(1, CInt(Scalar("MAIN", "select count(*) from SubProduct where SubProName like 'SAPPHIRE%'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddReportsAFailedSaveAndRollsBack()
        Ui.Run(Sub()
                   Dim Code = NewItem("LOCK PRODUCT ITEM")
                   ' The unit must already exist so the add gets as far as its save.
                   Exec("MAIN", "insert into UOMMaster (UOMCode,UOM,Active) values (90,'LOCKBOX','Y')")
                   Dim F = OpenItems()
                   Using Con As New SqlConnection(MainStr)
                       Con.Open()
                       Dim T = Con.BeginTransaction
                       ' The open transaction's update locks the Code table. The add's save then
                       ' has to wait on that lock, and the test expects it to give up with SQL
                       ' Server's lock time-out message.
                       Dim Cmd As New SqlCommand("update Code set SubCode=SubCode", Con, T) : Cmd.ExecuteNonQuery()
                       AddChain(F, "LOCKED ITEM", "P" & Code, "LOCKBOX")
                       ' The rollback runs only after the chain returns, so the lock is held for
                       ' the whole save.
                       T.Rollback()
                   End Using
                   Assert.Contains(Messages, Function(M) M.StartsWith("Lock request time out"))
                   ' No SubProduct row may remain, showing the failed save left nothing behind.
                   Assert.Equal(0, CInt(Scalar("MAIN", "select count(*) from SubProduct where SubProName='LOCKED ITEM'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub EditRefusesAnItemWithoutABarcode()
        Ui.Run(Sub()
                   Dim Code = NewItem("GARNET CHARM")
                   ' With its price lines removed and its barcode blanked, the item has no barcode
                   ' at all.
                   Exec("MAIN", "delete from RateMaster where SubCode=" & Code) : Exec("MAIN", "update SubProduct set EanCode='' where SubCode=" & Code)
                   Dim F = OpenItems()
                   LoadFromGrid(F, Code)
                   F.TxtSubProName.Text = "GARNET CHARM 2" : EditChain(F)
                   Assert.Contains("Ean Code is Empty", Messages)
                   ' The refused edit must leave the old name in the database.
                   Assert.Equal("GARNET CHARM", Scalar("MAIN", "select SubProName from SubProduct where SubCode=" & Code))
               End Sub)
    End Sub

    ' ---------- FrmHmchargesMinMax ----------

    Private Shared Function OpenHm() As FrmHmchargesMinMax
        Ui.OpenFromMenu("MnuHmchargesMinMax")
        ' As with the item master, the timer is stopped so only the test drives the form.
        Forms.FrmHmchargesMinMax.SkTimer.Enabled = False
        Return Forms.FrmHmchargesMinMax
    End Function

    ''' <summary>A product with two items; returns the product's code (the items are code+1 and code+2).</summary>
    Private Shared Function NewHmProduct() As Integer
        ' The product's code is also the first item's SubCode, since NewItem gives both the same
        ' number. The second item, HM ITEM B, takes the code plus 1.
        Dim Code = NewItem("HM ITEM A")
        Exec("MAIN", "insert into SubProduct (SubCode,SubProName,ProCode,Active) values (" & Code + 1 & ",'HM ITEM B'," & Code & ",'Y')")
        Return Code
    End Function

    Private Shared Sub Tick(ByVal L As CheckedListBox, ByVal Code As Integer)
        For I = 0 To L.Items.Count - 1
            ' Entries end with a backtick and a code, so the match needs the backtick; code 5 then
            ' does not match an entry ending in 15. The ticked entry is also selected, because the
            ' Enter that follows acts on the selection.
            If L.Items(I).ToString.EndsWith("`" & Code) Then L.SetItemChecked(I, True) : L.SelectedIndex = I
        Next
    End Sub

    ''' <summary>ADD, then the product's first item ticked: the lists down to the weight boxes.</summary>
    Private Shared Function PickHm(ByVal P As Integer) As FrmHmchargesMinMax
        Dim F = OpenHm()
        F.CmdAdd.PerformClick()
        ' ADD, then F1 on the product list, then the product is ticked and Enter moves on to its
        ' items.
        SendKey(F.LstProduct, Keys.F1) : Tick(F.LstProduct, P) : SendKey(F.LstProduct, Keys.Enter)
        ' Ticking the product's code in the item list picks the first item, HM ITEM A.
        Tick(F.LstSubProduct, P) : SendKey(F.LstSubProduct, Keys.Enter) : AllLists(F)
        Return F
    End Function

    ''' <summary>The chain ticks ALL in the size, branch and tag lists holding one entry; with more (other tests'
    ''' masters) it waits on the list, and the user ticks ALL.</summary>
    Private Shared Sub AllLists(ByVal F As FrmHmchargesMinMax)
        For Each L In {F.LstSize, F.LstBranch, F.LstTagType}
            ' More than two entries means ALL plus several masters. That is the case where the
            ' chain waits, so ALL is ticked and Enter sent.
            If L.Items.Count > 2 Then L.SetItemChecked(0, True) : SendKey(L, Keys.Enter)
        Next
    End Sub

    ''' <summary>Types a slab into the Enter chain, from the weights down to the hallmark maximum that saves it: one row,
    ''' as the user keeps a single entry in each list that holds other tests' masters (the main branch, the first size
    ''' and tag type).</summary>
    Private Shared Sub SlabChain(ByVal F As FrmHmchargesMinMax, ParamArray V As String())
        ' In each list with more than one entry, exactly one entry is kept ticked and the rest,
        ' ALL included, are cleared. That keeps the saved slab to a single row.
        For Each L In {F.LstSize, F.LstBranch, F.LstTagType}.Where(Function(X) X.Items.Count > 1)
            ' For branches, the first entry after ALL whose code is 1 is kept; it throws if no
            ' branch has code 1. For the other lists, entry 1 is kept.
            Dim Keep = If(L Is F.LstBranch, Enumerable.Range(1, L.Items.Count - 1).First(Function(I) L.Items(I).ToString.EndsWith("`1")), 1)
            For I = 0 To L.Items.Count - 1 : L.SetItemChecked(I, I = Keep) : Next
        Next
        ' The boxes follow the Enter order. Only as many are filled as values passed, so two
        ' values stop after the to-weight box.
        Dim Boxes = {F.TxtFrWt, F.TxtToWt, F.TxtWasPerMin, F.TxtWasPer, F.TxtMcPerMin, F.TxtMCper, F.TxtHMPerMin, F.TxtHMper}
        For I = 0 To V.Length - 1
            Boxes(I).Text = V(I) : SendKey(Boxes(I), Keys.Enter)
        Next
    End Sub

    ''' <summary>
    ''' The query gives one slab as from-to|wastage min/max|making min/max|hallmark
    ''' min/max|customer|branch|deleted flag, for example 1-5|2/8|3/12|1/4|1|1|N. The float casts
    ''' drop trailing zeros, and the SubCode is appended by the caller.
    ''' </summary>
    Private Const Slab = "select cast(cast(FromWeight as float) as varchar)+'-'+cast(cast(ToWeight as float) as varchar)+'|'+cast(cast(WasPerMin as float) as varchar)+'/'+cast(cast(WasPerMax as float) as varchar)+'|'+cast(cast(MCPerMin as float) as varchar)+'/'+cast(cast(MCPerMax as float) as varchar)+'|'+cast(cast(HMPerMin as float) as varchar)+'/'+cast(cast(HMPerMax as float) as varchar)+'|'+cast(CusCode as varchar)+'|'+cast(Branch as varchar)+'|'+isnull(de,'') from HMMCWastageS where SubCode="

    <Fact>
    Public Sub ChargesFormOpensWithItsLists()
        Ui.Run(Sub()
                   Dim F = OpenHm()
                   Assert.Equal("CUSTOMER Wastage / Making Charges / HallMarkCharges", F.LblTrans.Text)
                   ' The branch list starts with ALL BRANCH, followed by the padded main branch
                   ' with code 1.
                   Assert.Equal("ALL BRANCH", F.LstBranch.Items(0)) : Assert.Matches("^MAIN BRANCH +`1$", F.LstBranch.Items(1).ToString)
                   ' The party code may be shown with decimals, so the pattern accepts both `1 and
                   ' `1.000.
                   Assert.Matches("^FIXWASTAGE +`1(\.0*)?$", F.LstParty.Items(1).ToString)
                   Assert.Equal("%", F.CboHm.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesAddPicksProductsAndShowsTheirSlabs()
        Ui.Run(Sub()
                   Dim P = NewHmProduct()
                   ' An existing slab for HM ITEM B, with wastage max 7, must show up as soon as
                   ' the product is picked.
                   Exec("MAIN", "insert into HMMCWastageS (RefNo,CusCode,ProCode,SubCode,SizeCode,TagType,Branch,FromWeight,ToWeight,WasPerMax,de) values (0,1," & P & "," & P + 1 & ",0,0,1,0.5,0.9,7,'N')")
                   Dim F = OpenHm()
                   F.CmdAdd.PerformClick()
                   Assert.True(F.LstParty.GetItemChecked(0))
                   SendKey(F.LstProduct, Keys.F1) : Tick(F.LstProduct, P) : SendKey(F.LstProduct, Keys.Enter)
                   ' The item list holds ALL plus the product's two items.
                   Assert.Equal(3, F.LstSubProduct.Items.Count)
                   ' List columns 1, 2, 6 and 24 show the party, the item, the from weight 0.500
                   ' and the wastage max 7.000 of the stored slab.
                   Assert.Equal("FIXWASTAGE|HM ITEM B|0.500|7.000", String.Join("|", F.LstAdd.Items(0).SubItems(1).Text, F.LstAdd.Items(0).SubItems(2).Text, F.LstAdd.Items(0).SubItems(6).Text, F.LstAdd.Items(0).SubItems(24).Text))
                   F.LstSubProduct.SetItemChecked(0, True) : F.LstSubProduct.SelectedIndex = 1 : SendKey(F.LstSubProduct, Keys.Enter)
                   Assert.Equal("HM ITEM B", F.LstAdd.Items(0).SubItems(2).Text) : F.LstSubProduct.SetItemChecked(0, False)
                   ' HM ITEM A has no slabs, so picking it must leave the list empty, and the
                   ' later lists must default to ALL.
                   Tick(F.LstSubProduct, P) : SendKey(F.LstSubProduct, Keys.Enter) : AllLists(F)
                   Assert.Equal(0, F.LstAdd.Items.Count)
                   Assert.True(F.LstSize.GetItemChecked(0) And F.LstBranch.GetItemChecked(0) And F.LstTagType.GetItemChecked(0))
                   Assert.Equal("ALL", F.ListTagType.Items(0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesSaveASlabAndItsOverlap()
        Ui.Run(Sub()
                   Dim P = NewHmProduct()
                   ' RefNo is the running reference counter that each saved slab takes from.
                   Dim Ref = CDbl(Scalar("MAIN", "select RefNo from CALRT2026.dbo.BControl"))
                   Dim F = PickHm(P)
                   SlabChain(F, "1", "5", "2", "8", "3", "12", "1", "4")
                   Assert.Contains("Saved", Messages)
                   Assert.Equal("1-5|2/8|3/12|1/4|1|1|N", Scalar("MAIN", Slab & P))
                   ' After a save, the next from weight is the last to weight plus 0.001: 5
                   ' becomes 5.001.
                   Assert.Equal("5.001", F.TxtFrWt.Text)
                   Assert.Equal("FIXWASTAGE", F.LstAdd.Items(0).SubItems(1).Text)
                   ' The 4-9 slab overlaps the saved 1-5. The assertions expect the old row marked
                   ' deleted (de Y) and the new row live (de N).
                   SlabChain(F, "4", "9", "0", "6", "0", "10", "0", "3")
                   Assert.Equal("N|Y", Scalar("MAIN", "select min(de)+'|'+max(de) from HMMCWastageS where SubCode=" & P))
                   Assert.Equal("4-9|0/6|0/10|0/3|1|1|N", Scalar("MAIN", Slab & P & " and de='N'"))
                   ' The two saves take the next two references, and the counter ends two past its
                   ' start.
                   Assert.Equal(Ref + 1 & "|" & Ref + 2, Scalar("MAIN", "select cast(cast(min(RefNo) as int) as varchar)+'|'+cast(cast(max(RefNo) as int) as varchar) from HMMCWastageS where SubCode=" & P))
                   Assert.Equal(Ref + 2, CDbl(Scalar("MAIN", "select RefNo from CALRT2026.dbo.BControl")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesDeleteASlab()
        Ui.Run(Sub()
                   Dim P = NewHmProduct()
                   ' The slab belongs to HM ITEM A, the item PickHm ticks, so it is listed once
                   ' picked.
                   Exec("MAIN", "insert into HMMCWastageS (RefNo,CusCode,ProCode,SubCode,SizeCode,TagType,Branch,FromWeight,ToWeight,de) values (0,1," & P & "," & P & ",0,0,1,1,2,'N')")
                   Dim F = PickHm(P)
                   F.LstAdd.Items(0).Selected = True
                   SendKey(F.LstAdd, Keys.Delete)
                   Assert.Equal(0, F.LstAdd.Items.Count)
                   ' Delete marks the row deleted and records staff 1 instead of removing the row.
                   Assert.Equal("Y|1", Scalar("MAIN", "select de+'|'+DeStaff from HMMCWastageS where SubCode=" & P))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesF3AppliesHallmarkChargesToProductsAndStock()
        Ui.Run(Sub()
                   Dim P = NewHmProduct()
                   ' Both customer 1 and a second FIXWASTAGE customer get a hallmark 4 slab for HM
                   ' ITEM B, so the update must reach the slabs of every party.
                   Exec("MAIN", "insert into HMMCWastageS (RefNo,CusCode,ProCode,SubCode,SizeCode,TagType,Branch,FromWeight,ToWeight,HMPerMax,de) values (0,1," & P & "," & P + 1 & ",0,0,1,1,2,4,'N')")
                   Exec("MAIN", "insert into Customer (CusCode,CusName,de) values (9451,'FIXWASTAGE','N')", "insert into HMMCWastageS (RefNo,CusCode,ProCode,SubCode,SizeCode,TagType,Branch,FromWeight,ToWeight,HMPerMax,de) values (0,9451," & P & "," & P + 1 & ",0,0,1,1,2,4,'N')")
                   ' A tagged stock row for the product and a non-tagged one for HM ITEM B both
                   ' carry hallmark 4, for the stock update to change.
                   Exec("MAIN", "insert into CALRT2026.dbo.Taged (SubCode,HMPer) values (" & P & ",4)") : Exec("MAIN", "insert into CALRT2026.dbo.NonTaged (SubCode,RecIss,HMPer) values (" & P + 1 & ",'R',4)")
                   Dim F = OpenHm()
                   SendKey(F.LstParty, Keys.F1) : F.CmdAdd.PerformClick()
                   SendKey(F.LstProduct, Keys.F1) : Tick(F.LstProduct, P)
                   ' The new hallmark value is 6, and the stock box asks for stock rows to be
                   ' updated too.
                   F.TxtHMper.Text = "6" : F.ChkStockUpDate.Checked = True
                   ' F3 on the product list asks for confirmation and then rewrites the hallmark
                   ' maximum of each slab, marking it edited (Edi Y).
                   SendKey(F.LstProduct, Keys.F3)
                   Assert.Contains("Do You Want UpDate HM Charges ", Messages) : Assert.Contains("Saved", Messages)
                   Assert.Equal("6|Y", Scalar("MAIN", "select cast(cast(HMPerMax as int) as varchar)+'|'+Edi from HMMCWastageS where CusCode=1 and SubCode=" & P + 1))
                   Assert.Equal("6|Y", Scalar("MAIN", "select cast(cast(HMPerMax as int) as varchar)+'|'+Edi from HMMCWastageS where CusCode=9451 and SubCode=" & P + 1))
                   Exec("MAIN", "delete from Customer where CusCode=9451") : SendKey(F.LstParty, Keys.F1)
                   ' With the stock box ticked, both the tagged and non-tagged stock rows must now
                   ' carry 6.
                   Assert.Equal("6|6", Scalar("MAIN", "select cast(cast((select HMPer from CALRT2026.dbo.Taged where SubCode=" & P & ") as int) as varchar)+'|'+cast(cast((select HMPer from CALRT2026.dbo.NonTaged where SubCode=" & P + 1 & ") as int) as varchar)"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesViewListsEveryProduct()
        Ui.Run(Sub()
                   ' An inactive product must still be listed in view mode.
                   Exec("MAIN", "insert into Product (ProCode,ProName,Active) values (999,'OLD PRODUCT','N')")
                   Dim F = OpenHm()
                   F.CmdView.PerformClick()
                   Assert.Equal("ALL", F.LstProduct.Items(0))
                   ' View lists every Product row plus the ALL entry at the top.
                   Assert.Equal(CInt(Scalar("MAIN", "select count(*) from Product")) + 1, F.LstProduct.Items.Count)
                   Assert.Contains(F.LstProduct.Items.Cast(Of String), Function(I) I.StartsWith("OLD PRODUCT") And I.EndsWith("`999"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesExitMinimises()
        Ui.Run(Sub()
                   Dim F = OpenHm()
                   F.CmdExit.PerformClick()
                   ' As with the item master, EXIT only minimises.
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChargesRefuseAZeroWeightAndSaveNothingOnANo()
        Ui.Run(Sub()
                   Dim P = NewHmProduct()
                   Dim F = PickHm(P)
                   ' A to weight of 0 is refused with "Fill Value" before any charges are asked.
                   SlabChain(F, "1", "0")
                   Assert.Contains("Fill Value", Messages)
                   ' A No to the save prompt must leave no slab for the item.
                   Answers.Enqueue(DialogResult.No)
                   SlabChain(F, "1", "2", "0", "5", "0", "5", "0", "5")
                   Assert.Contains("Do You Want Save", Messages)
                   Assert.Equal(0, CInt(Scalar("MAIN", "select count(*) from HMMCWastageS where SubCode=" & P)))
               End Sub)
    End Sub

    <Fact>
    Public Sub DivisionAndDesignMasterOpenFromTheMenu()
        Ui.Run(Sub()
                   Ui.OpenFromMenu("MnuDivision")
                   Dim D = Forms.FrmDivision
                   ' The division form opens as an MDI child of the main form, with its open flag
                   ' set.
                   Assert.True(D.Visible And VFrmDivision) : Assert.Same(Forms.MainForm, D.MdiParent)
                   ' Closing after ADD must clear the flag, and the menu must open the form again.
                   D.CmdAdd.PerformClick() : D.Close()
                   Assert.False(VFrmDivision)
                   Ui.OpenFromMenu("MnuDivision")
                   Assert.True(Forms.FrmDivision.Visible) : Forms.FrmDivision.Close()
                   Ui.OpenFromMenu("MnuDesignMaster")
                   Assert.True(Forms.FrmDesignMaster.Visible) : Assert.Same(Forms.MainForm, Forms.FrmDesignMaster.MdiParent)
                   ' The design master is checked the same way: it opens from the menu as an MDI
                   ' child, and ADD then Close must not throw.
                   Forms.FrmDesignMaster.cmdAdd.PerformClick() : Forms.FrmDesignMaster.Close()
               End Sub)
    End Sub
End Class
