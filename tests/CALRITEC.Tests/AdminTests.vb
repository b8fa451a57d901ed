''' <summary>The admin forms: conversions, pruning bills, spreadsheet imports, collection lines, the
''' weighbridge and Form3, each opened from MainForm's menu.</summary>
Public Class AdminTests
    ''' <summary>Opens FrmConversion from the menu and unlocks it with the shipped operator's password, admin.</summary>
    Private Shared Function OpenConversion() As FrmConversion
        Ui.OpenFromMenu("MnuConversion")
        Dim F = Forms.FrmConversion
        ' Stopping SkTimer keeps its Tick handler from firing while the test drives the form.
        F.SkTimer.Enabled = False
        For Each K In {Keys.A, Keys.D, Keys.M, Keys.I, Keys.N, Keys.Enter}
            SendKey(F.TxtOper_Pass, K)
        Next
        Return F
    End Function

    Private Shared Sub Convert(ByVal F As FrmConversion, ByVal Choice As String)
        F.CboConversion.SelectedItem = Choice
        ' Start runs whichever conversion is selected, so the choice is set before the click.
        F.cmdStart.PerformClick()
    End Sub

    <Fact>
    Public Sub ConversionUnlocksWithThePasswordOnlyAsksBeforeThePharmacyOneAndExitMinimises()
        Ui.Run(Sub()
                   Dim F = OpenConversion()
                   Assert.True(F.cmdStart.Enabled)
                   Assert.Equal("1", F.upstaff)
                   ' A wrong entry, XY, must be rejected with the form's message and must lock
                   ' Start again.
                   For Each K In {Keys.X, Keys.Y, Keys.Enter}
                       SendKey(F.TxtOper_Pass, K)
                   Next
                   Assert.Contains("Sorry Invalid Password/User ", Messages)
                   Assert.False(F.cmdStart.Enabled)
                   ' The second entry holds a Shift press and an X erased with Backspace before D,
                   ' M, I, N. Start being enabled again shows that these keys still leave the
                   ' accepted password.
                   For Each K In {Keys.ShiftKey, Keys.A, Keys.X, Keys.Back, Keys.D, Keys.M, Keys.I, Keys.N, Keys.Enter}
                       SendKey(F.TxtOper_Pass, K)
                   Next
                   Assert.True(F.cmdStart.Enabled)
                   ' The form is opened afresh, which also types the password again, before the
                   ' pharmacy choice is tried.
                   F = OpenConversion()
                   ' The queued No is the reply for the confirmation prompt, so the pharmacy
                   ' conversion is asked about and then declined. The assertion checks only that
                   ' the question was shown.
                   Answers.Enqueue(DialogResult.No)
                   Convert(F, "PHARMACY (METRO DBF)")
                   Assert.Contains("Are You Confirm Conversion ", Messages)
                   ' Exit is expected to minimise the form rather than close it, hence the
                   ' WindowState check.
                   F.cmdExit.PerformClick()
                   Assert.Equal(FormWindowState.Minimized, F.WindowState)
               End Sub)
    End Sub

    <Fact>
    Public Sub RateConversionWritesRatesAndBarcodes()
        Ui.Run(Sub()
                   ' SubCode 7101 is set up under ProCode 71, with one RateTest row holding
                   ' barcode 8901 and the figures 120.5 and 110.
                   Exec("MAIN", "delete from RateTest", "delete from RateMaster where SubCode=7101", "delete from SubProduct where SubCode=7101",
                        "insert into SubProduct (SubCode,SubProName,ProCode) values (7101,'RATE ITEM',71)",
                        "insert into RateTest values (7101,'8901',120.5,110)")
                   Convert(OpenConversion(), "RATES")
                   ' The conversion is expected to copy ProCode 71 from SubProduct, put 120.5 into
                   ' Mrp, and put the same 110 into both SalRate and WholeSale5.
                   Assert.Equal(71, Scalar("MAIN", "select ProCode from RateMaster where SubCode=7101 and EanCode='8901' and Mrp=120.5 and SalRate=110 and WholeSale5=110"))
                   ' The barcode is also written back onto the SubProduct row.
                   Assert.Equal("8901", Scalar("MAIN", "select EanCode from SubProduct where SubCode=7101"))
                   ' After the run, no RateMaster row in the whole table may be left without a
                   ' barcode.
                   Assert.Equal(0, Scalar("MAIN", "select count(*) from RateMaster where isnull(EanCode,'')=''"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DepartmentBrandAndProductConversionsCodeTheInventory()
        Ui.Run(Sub()
                   ' Item 7201 has plain names. Item 7202's brand is O'BRAND, where the doubled
                   ' quote is SQL's escape for one apostrophe, so only that brand meets the quote
                   ' handling.
                   Exec("MAIN", "delete from Inventory", "delete from PDepartment where PDepartment='DEPT A'", "delete from TagType where Type='BRAND A'", "delete from Product where ProName='GROUP A'",
                        "insert into Inventory (InventoryCode,description,category,departmentcode,BrandCode,SubCategoryCode) values (7201,'ITEM A','CAT','DEPT A','BRAND A','GROUP A')",
                        "insert into Inventory (InventoryCode,description,category,departmentcode,BrandCode,SubCategoryCode) values (7202,'ITEM B','CAT','DEPT A','O''BRAND','GROUP A')")
                   Dim F = OpenConversion()
                   ' The three conversions run in this order on one form: departments and brands
                   ' first, then products, each writing its codes into Inventory.
                   Convert(F, "DEPARTMENTS") : Convert(F, "BRANDS") : Convert(F, "PRODUCTS")
                   Assert.Equal(Scalar("MAIN", "select PDepartmentCode from PDepartment where PDepartment='DEPT A' and Category='CAT'"), Scalar("MAIN", "select PDepartmentCode from Inventory where InventoryCode=7201"))
                   Assert.Equal(Scalar("MAIN", "select TagTypeCode from TagType where Type='BRAND A'"), Scalar("MAIN", "select TagTypeCode from Inventory where InventoryCode=7201"))
                   ' The brand with an apostrophe is reported for manual entry instead of being
                   ' transferred.
                   Assert.Contains("This Brand Not Transfer O'BRAND Kindly Add Manual in Brand", Messages)
                   ' Item 7202 still receives the product code although its brand failed, so one
                   ' bad brand does not stop the products step.
                   Assert.Equal(Scalar("MAIN", "select ProCode from Product where ProName='GROUP A' and ShName='GROUP A' and Category='CAT'"), Scalar("MAIN", "select Procode from Inventory where InventoryCode=7202"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SubProductConversionMakesItemsFromTheInventory()
        Ui.Run(Sub()
                   ' Both items share ProCode 12 and TagTypeCode 3, and 7302's short name S'CUP
                   ' carries an apostrophe.
                   Exec("MAIN", "delete from Inventory", "delete from SubProduct where SubCode in (7301,7302)",
                        "insert into Inventory (InventoryCode,description,Shortdescription,ProCode,Category,Weight,UOM,TagTypeCode) values (7301,'Silver Bowl Large','SBOWL',12,'SSSS0',150,'NOS',3)",
                        "insert into Inventory (InventoryCode,description,Shortdescription,ProCode,Category,Weight,UOM,TagTypeCode) values (7302,'Silver Cup','S''CUP',12,'SSSS0',80,'NOS',3)")
                   Convert(OpenConversion(), "SUB PRODUCTS")
                   ' For 7301, the new SubProduct takes its SubCode and EanCode from
                   ' InventoryCode, the description upper-cased and the short name as it is. The
                   ' code 7301 then goes back to Inventory as its Subcode.
                   Assert.Equal("7301", Scalar("MAIN", "select EanCode from SubProduct where SubCode=7301 and SubProName='SILVER BOWL LARGE' and SubShName='SBOWL' and ProCode=12 and TagType=3"))
                   Assert.Equal(7301, Scalar("MAIN", "select Subcode from Inventory where InventoryCode=7301"))
                   Assert.Contains("This Shortname is not Proper S'CUP Kindly Create Manual", Messages)
                   ' The apostrophe item is reported, and no SubProduct is made for it.
                   Assert.Equal(0, Scalar("MAIN", "select count(*) from SubProduct where SubCode=7302"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CategoryConversionOpensEightLedgersAndTheCategory()
        Ui.Run(Sub()
                   ' There is one tax, VAT5 at 5 percent, and one item of category GOLD taxed
                   ' VAT5. Earlier ledgers named for GOLDVAT5 are cleared so that the counts below
                   ' start from zero.
                   Exec("MAIN", "delete from Inventory", "delete from TaxMaster", "delete from Category where CategoryCode='SSSS0'", "delete from Customer where CusName like '%: GOLDVAT5 A/C'",
                        "insert into TaxMaster values ('VAT5',5)",
                        "insert into Inventory (InventoryCode,description,CategoryCode,Tax) values (7401,'RING','GOLD','VAT5')")
                   Convert(OpenConversion(), "CATEGORIES AND LEDGERS")
                   ' Eight ledgers are expected for the category and tax pair. Each is named with
                   ' a kind followed by ': GOLDVAT5 A/C' in Customer, and each is opened as an
                   ' account head in the TRAN database. MAINDB names the main database in the
                   ' cross-database query.
                   Assert.Equal(8, Scalar("MAIN", "select count(*) from Customer where CusName like '%: GOLDVAT5 A/C' and category='ACCOUNTS'"))
                   Assert.Equal(8, Scalar("TRAN", "select count(*) from AcHeadMaster where CusCode in (select CusCode from " & MAINDB & ".dbo.Customer where CusName like '%: GOLDVAT5 A/C')"))
                   ' The category SSSS0 is named from the category plus the tax, GOLDVAT5. It
                   ' carries the 5 percent and points PurRetTaxCode at the PUR_RET_TAX ledger, one
                   ' of the eight.
                   Assert.Equal(Scalar("MAIN", "select CusCode from Customer where CusName='PUR_RET_TAX : GOLDVAT5 A/C'"), Scalar("MAIN", "select PurRetTaxCode from Category where CategoryCode='SSSS0' and CategoryName='GOLDVAT5' and Tax=5"))
                   ' The item itself is moved to the new category code.
                   Assert.Equal("SSSS0", Scalar("MAIN", "select Category from Inventory where InventoryCode=7401"))
                   ' No category row may be left without a name.
                   Assert.Equal(0, Scalar("MAIN", "select count(*) from Category where isnull(CategoryName,'')=''"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MemberVendorAndCustomerConversionsOpenCustomers()
        Ui.Run(Sub()
                   ' There is one source row each: a member, a vendor paid by cheque, and a
                   ' NewCustomer row with title and place.
                   Exec("MAIN", "delete from Member", "delete from Vendor", "delete from NewCustomer", "delete from Customer where CusName in ('MEMBER ONE','VENDOR ONE','NEW ONE')",
                        "insert into Member (nricno,MemberName,Address1,Address2,Zipcode,ResPhone,Mobile) values ('7501','Member One','1, East St','Salem','636001','0427','9000000001')",
                        "insert into Vendor (VendorCode,VendorName,Address1,Address2,Phone,MobileNo,chequeprintname,GST,GstNo,bankcode,bankaccountno,paymentmode) values ('V1','Vendor One','2, West St','Erode','0424','9000000002','VENDOR ONE LTD','18','33AAA','SBI','123','CHEQUE')",
                        "insert into NewCustomer (Mcm_Cust_Code,Mcm_Cust_Name,Mcm_Cust_Title,Mcm_Cust_Addr1,Mcm_Cust_Addr2,Mcm_Addr3,Mcm_Place,Mcm_Cust_Pin,Mcm_Cust_Tel) values ('7502','New One','MR','3, North St','Near Temple','Fairlands','Salem','636016','9000000003')")
                   Dim F = OpenConversion()
                   ' Members, vendors and new customers are converted in this order on the same
                   ' form.
                   Convert(F, "MEMBERS") : Convert(F, "VENDORS") : Convert(F, "CUSTOMERS (NEWCUSTOMER)")
                   ' A member's customer code is expected to be its nricno, 7501, followed by .3.
                   ' The same code is written back on the Member row.
                   Assert.Equal(7501.3D, CDec(Scalar("MAIN", "select CusCode from Customer where CusName='MEMBER ONE' and Add1='1, East St' and category='CUSTOMER'")))
                   Assert.Equal(7501.3D, CDec(Scalar("MAIN", "select Cuscode from Member where nricno='7501'")))
                   ' The vendor's code is whatever the conversion assigns, so it is read here and
                   ' then checked on Vendor and in AcHeadMaster.
                   Dim V = Scalar("MAIN", "select CusCode from Customer where CusName='VENDOR ONE' and category='ACCOUNTS'")
                   Assert.Equal(V, Scalar("MAIN", "select Cuscode from Vendor where VendorCode='V1'"))
                   ' The vendor's head sits under LIABILITIES with its cheque print name, and the
                   ' payment mode CHEQUE is stored as Q.
                   Assert.Equal("Q", Scalar("TRAN", "select paymentmode from AcHeadMaster where acgroup='LIABILITIES' and chequeprintname='VENDOR ONE LTD' and CusCode=" & V))
                   ' A NewCustomer keeps its own code, 7502, with its title as Salutation and its
                   ' place as City.
                   Assert.Equal(7502D, CDec(Scalar("MAIN", "select CusCode from Customer where CusName='NEW ONE' and Salutation='MR' and City='Salem'")))
                   ' After the three runs, the Code table's next customer code must be one past
                   ' the highest CusCode; if that were 7502, the next code would be 7503.
                   Assert.Equal(CDec(Scalar("MAIN", "select max(CusCode)+1 from Customer")), CDec(Scalar("MAIN", "select cuscode from Code")))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoyaltyPointsConversionCopiesThePrivileges()
        Ui.Run(Sub()
                   ' Privilege rows are set up as 7601 with 250 points, 7602 with zero and 7603
                   ' with NULL, all with the same text date.
                   Exec("MAIN", "delete from Privilege", "insert into Privilege values ('7601',250,'05/Jan/2026')", "insert into Privilege values ('7602',0,'05/Jan/2026')", "insert into Privilege values ('7603',NULL,'05/Jan/2026')")
                   Exec("TRAN", "delete from CustomerPoints where Cuscode in (7601,7602,7603)")
                   Convert(OpenConversion(), "LOYALTY POINTS")
                   ' The 250 points are expected as a receipt (RecIss R), with the text date
                   ' stored as a real date.
                   Assert.Equal(250D, CDec(Scalar("TRAN", "select Amount from CustomerPoints where Cuscode=7601 and RecIss='R' and Rdate='2026-01-05'")))
                   ' Rows with zero or NULL points make no CustomerPoints row.
                   Assert.Equal(0, Scalar("TRAN", "select count(*) from CustomerPoints where Cuscode in (7602,7603)"))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoyaltyPointsConversionRollsBackWhenARowFails()
        Ui.Run(Sub()
                   ' Row 7611 is valid, but 7612 has a NULL date, which the conversion cannot turn
                   ' into a date.
                   Exec("MAIN", "delete from Privilege", "insert into Privilege values ('7611',100,'05/Jan/2026')", "insert into Privilege values ('7612',50,NULL)")
                   Exec("TRAN", "delete from CustomerPoints where Cuscode in (7611,7612)")
                   Convert(OpenConversion(), "LOYALTY POINTS")
                   ' The failure surfaces as the Visual Basic conversion error text.
                   Assert.Contains("Argument 'Expression' is not a valid value.", Messages)
                   ' Neither row is kept, the valid 7611 included, so the run writes either all
                   ' rows or none.
                   Assert.Equal(0, Scalar("TRAN", "select count(*) from CustomerPoints where Cuscode in (7611,7612)"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductsFromCategoriesLinkTheItems()
        Ui.Run(Sub()
                   ' Category PFC1, named Platinum, has one item, 7701, and no product yet.
                   Exec("MAIN", "delete from Category where CategoryCode='PFC1'", "delete from Product where Category='PFC1'", "delete from SubProduct where SubCode=7701",
                        "insert into Category (CategoryCode,CategoryName) values ('PFC1','Platinum')", "insert into SubProduct (SubCode,SubProName,Category) values (7701,'PT RING','PFC1')")
                   Convert(OpenConversion(), "PRODUCTS FROM CATEGORIES")
                   Assert.Contains("Finished", Messages)
                   ' The product is made under the category with its name upper-cased to PLATINUM,
                   ' and the item takes that product's code.
                   Assert.Equal(Scalar("MAIN", "select ProCode from Product where Category='PFC1' and ProName='PLATINUM'"), Scalar("MAIN", "select ProCode from SubProduct where SubCode=7701"))
               End Sub)
    End Sub

    ''' <summary>One cash bill of 17-18 in the older database JewelCare1 (on dbserver.example, this
    ''' machine): a sale, an old-gold purchase, a card payment and a discount; the cash tallies.</summary>
    Private Shared Sub JewelCareBill(ByVal Cash As Decimal)
        ' The bill has a sale total of 51500 (amount 50000 plus tax 1500), old gold bought for
        ' 19800, a card payment of 1000 and a discount of 50. Cash is what the bill records as
        ' paid in cash.
        Exec("JewelCare1", "delete from Sales", "delete from Sales_Det", "delete from Sales_Det3", "delete from Purc_det",
             "insert into Sales (Sales_Code,Purc_Code,Bill_No,Bill_Date,Bill_Type,fin_year,Staff_Code,cust_Code,card_amount,chit_amount,cash_amount,Discount,cc_no,cc_code,Close_no) values (1,2,45,'05/Jan/2018','C','17-18',3,501,1000,0," & Cash & ",50,'4111','VISA',0)",
             "insert into Sales_Det (Sales_Code,Sno,BarCode_Code,Product_code,Qty,Gross_Weight,Net_Weight,hm_nos,hm_charges,pgm_mc,Piece_mc,fixed_wastage,wastage_per,Discount,Amount,Tax_amount,Rate,sales_Amount,tax_per,total_amount) values (1,1,'T100',7801,1,10.5,9.8,1,25,0,0,0,8,0,50000,1500,5000,50000,3,51500)",
             "insert into Purc_det (Purc_Code,Sno,stock_type_code,Qty,Weight,Wastage,Net_Weight,Purity,Rate,Amount,total_amount) values (2,1,1,1,5,0.2,4.8,91.6,4500,19800,19800)")
        ' SubCode 7801 gives the sale its ProCode 78, and both ledger codes the conversion reads
        ' are set in ParamControl.
        Exec("MAIN", "delete from SubProduct where SubCode=7801", "insert into SubProduct (SubCode,SubProName,ProCode) values (7801,'GOLD CHAIN',78)",
             "delete from ParamControl where ParamCode in ('SAVINGSCLOSINGCODE','CASHCODE')",
             "insert into ParamControl (ParamCode,ParamLong) values ('SAVINGSCLOSINGCODE',2975)", "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',1)")
        ' Earlier converted bills are removed, and the bill counter is set to 10 and unlocked, so
        ' the converted bill must take RefNo 11.
        Exec("TRAN", "delete from Sales where BillNo like 'ONCONVE%'", "delete from Collection where BillNo like 'ONCONVE%'", "update BControl set RefNo=10,Lok='N'")
    End Sub

    <Fact>
    Public Sub JewelleryBillConversionWritesSalesAndCollection()
        Ui.Run(Sub()
                   ' The figure 30650 tallies: 51500 - 19800 - 1000 - 50 = 30650.
                   JewelCareBill(30650)
                   Convert(OpenConversion(), "JEWELLERY BILLS (JEWELCARE1)")
                   Assert.Contains("Process Finished", Messages)
                   Assert.DoesNotContain("Cash Amount Not Tally", Messages)
                   ' The sale line carries ProCode 78 from SubProduct 7801, the tag T100, the
                   ' source bill number 45 as RecIssNo and the line total 51500. Its bill number
                   ' starts with ONCONVE.
                   Assert.Equal(78, Scalar("TRAN", "select ProCode from Sales where BillNo='ONCONVE45-20171' and BillType='SA' and TagId='T100' and RefNo=11 and RecIssNo=45 and Total=51500"))
                   ' The old gold comes in as a PU line received (RecIss R) for 19800.
                   Assert.Equal(19800D, CDec(Scalar("TRAN", "select Total from Sales where BillNo='ONCONVE45-20171' and BillType='PU' and RecIss='R'")))
                   ' Each entry is a flag, a ledger CusCode and an amount: sale 50000, tax 1500,
                   ' card 1000, purchase 19800, discount 50, and cash 30650 to CASHCODE 1. All are
                   ' for customer 501, written as 501.10001.
                   For Each Row In {"S,2968.00004,50000", "T,2971.00004,1500", "R,2974.00004,1000", "P,2969.00004,19800", "LS,6.00004,50", "C,1,30650"}
                       Dim P = Row.Split(","c)
                       Assert.Equal(CDec(P(2)), CDec(Scalar("TRAN", "select Amount from Collection where BillNo='ONCONVE45-20171' and flag='" & P(0) & "' and CusCode=" & P(1) & " and TCusCode=501.10001")))
                   Next
                   ' The counter ends at 11 and is unlocked again, read here as Lok followed by
                   ' RefNo.
                   Assert.Equal("N11", Scalar("TRAN", "select Lok+cast(RefNo as varchar) from BControl"))
               End Sub)
    End Sub

    <Fact>
    Public Sub JewelleryBillConversionNeedsItsLedgerCodesAndReportsAnUntalliedBill()
        Ui.Run(Sub()
                   ' The figure 30000 is 650 short of the 30650 the bill works out to, so the run
                   ' must report it.
                   JewelCareBill(30000)
                   Exec("MAIN", "delete from ParamControl where ParamCode='CASHCODE'")
                   Dim F = OpenConversion()
                   Convert(F, "JEWELLERY BILLS (JEWELCARE1)")
                   ' Without CASHCODE, the run stops with this message before writing any Sales
                   ' row.
                   Assert.Contains("Please Set CASHCODE in ParamControl", Messages)
                   Assert.Equal(0, Scalar("TRAN", "select count(*) from Sales where BillNo like 'ONCONVE%'"))
                   Exec("MAIN", "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',1)")
                   ' The same form runs again with CASHCODE restored.
                   Convert(F, "JEWELLERY BILLS (JEWELCARE1)")
                   Assert.Contains("Cash Amount Not Tally", Messages)
                   ' Though reported, the bill is still written, and its cash line holds the
                   ' computed 30650, not the 30000 stored on the bill.
                   Assert.Equal(30650D, CDec(Scalar("TRAN", "select Amount from Collection where BillNo='ONCONVE45-20171' and flag='C'")))
               End Sub)
    End Sub

    ''' <summary>Branch 2 with its own transaction database CALBR2026, and two bills of today at counter
    ''' C1 in the head office's database (backed up) and in the branch's (transferred).</summary>
    Private Shared Function OpenDeleteTransactions() As FrmDeleteTransactions
        ' Branch 2 is added fresh here, and each test removes it again in its Finally block.
        Exec("MAIN", "delete from Branch where BranchCode=2", "insert into Branch (BranchCode,Branch,Active,CompCode) values (2,'CITY BRANCH','Y','CALBR')")
        ' The branch database is created once and then reused, so its tables and its BControl row
        ' starting at 0 are made only on that first run.
        If Scalar("MAIN", "select count(*) from master.dbo.sysdatabases where name='CALBR2026'") = 0 Then
            Exec("MAIN", "create database CALBR2026")
            Exec("CALBR2026", "create table Sales (Rno int identity(1,1), BillNo varchar(30), RDate datetime, RecIssNo int, RefNo int, Branch int, YearControl varchar(10), Transfered char(1))",
                 "create table Collection (Rno int identity(1,1), BillNo varchar(30), RDate datetime, RecIssNo int, RefNo int, Branch int, YearControl varchar(10), Transfered char(1))",
                 "create table BControl (RefNo numeric(18,0), Lok char(1))", "insert into BControl values (0,'N')")
        End If
        ' Today's date is written as a quoted dd/MMM/yyyy literal, so both bills are dated today.
        Dim Day As String = "'" & Format(ServerDate, "dd/MMM/yyyy") & "'"
        For Each Db In {"TRAN", "CALBR2026"}
            Exec(Db, "delete from Sales where Branch=2", "delete from Collection where Branch=2")
            ' Each entry is RecIssNo, RefNo, total and metal: bill 1 is 1000 of G, and bill 2 is
            ' 500 of S.
            For Each B In {"1,11,1000,'G'", "2,12,500,'S'"}
                Dim P = B.Split(","c)
                ' Keys holds the columns common to both databases: the bill number (such as
                ' BILL1-20261), date, RecIssNo, RefNo, branch 2 and the year control.
                Dim Keys = "'BILL" & P(0) & "-20261'," & Day & "," & P(0) & "," & P(1) & ",2,'2026'"
                If Db = "TRAN" Then
                    ' In TRAN, each bill is a sale at counter C1 with a cash collection of the
                    ' same amount, both marked BCKUP 'Y'.
                    Exec(Db, "insert into Sales (BillNo,RDate,RecIssNo,RefNo,Branch,YearControl,BillDate,BillType,CashCounterCode,RecIss,Total,Metal,BCKUP) values (" & Keys & "," & Day & ",'SA','C1','I'," & P(2) & "," & P(3) & ",'Y')",
                         "insert into Collection (BillNo,RDate,RecIssNo,RefNo,Branch,YearControl,flag,RecIss,Amount,CashCounterCode,BCKUP) values (" & Keys & ",'C','I'," & P(2) & ",'C1','Y')")
                Else
                    ' In the branch's database, each copy is only marked Transfered 'Y'.
                    Exec(Db, "insert into Sales (BillNo,RDate,RecIssNo,RefNo,Branch,YearControl,Transfered) values (" & Keys & ",'Y')",
                         "insert into Collection (BillNo,RDate,RecIssNo,RefNo,Branch,YearControl,Transfered) values (" & Keys & ",'Y')")
                End If
            Next
        Next
        Ui.OpenFromMenu("MnuDeleteTransactions")
        Dim F = Forms.FrmDeleteTransactions
        ' The branch is picked as the item ending in `2, the code that follows the backtick.
        F.CboBranch.Text = F.CboBranch.Items.Cast(Of String).First(Function(S) S.EndsWith("`2"))
        F.CboCashCounter.Text = "C1"
        F.CmdView.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub DeleteTransactionsListsMarksAndDeletesABranchsBills()
        Ui.Run(Sub()
                   Try
                       Dim F = OpenDeleteTransactions()
                       ' There are three rows: the heading row and the two bills.
                       Assert.Equal(3, F.Msf.Rows.Count)
                       ' The totals are all sales 1500, selected 1500, balance 0, G metal 1000 and
                       ' cash 1500, so the view starts with every bill selected.
                       Assert.Equal("1500.00 1500.00 0.00 1000.00 1500.00", String.Join(" ", F.TxtTotSales.Text, F.TxtTotSeleSales.Text, F.TxtTotBalSales.Text, F.TxtTotSalesG.Text, F.TxtTotCash.Text))
                       ' Ctrl+R clears the selection, leaving the whole 1500 as balance.
                       SendKey(F.Msf, Keys.R Or Keys.Control)
                       Assert.Equal("1500.00", F.TxtTotBalSales.Text)
                       ' Ctrl+A selects all again. Space on row 1 then unticks BILL1's 1000,
                       ' leaving 500 selected and 1000 in balance.
                       SendKey(F.Msf, Keys.A Or Keys.Control)
                       F.Msf.Row = 1 : SendKey(F.Msf, Keys.Space)
                       Assert.Equal("500.00 1000.00", F.TxtTotSeleSales.Text & " " & F.TxtTotBalSales.Text)
                       ' F3 deletes the selected bill after confirmation, in TRAN and in the
                       ' branch database alike.
                       SendKey(F.Msf, Keys.F3)
                       Assert.Contains("Are You Confirm Delete", Messages)
                       For Each Db In {"TRAN", "CALBR2026"}
                           Assert.Equal("BILL1-20261", Scalar(Db, "select BillNo from Sales where Branch=2"))
                           Assert.Equal(1, Scalar(Db, "select count(*) from Collection where Branch=2"))
                       Next
                       ' The deleted bill also leaves the grid.
                       Assert.Equal(2, F.Msf.Rows.Count)
                   Finally
                       ' Branch 2 is removed even when an assertion fails, so the next test can
                       ' add it again.
                       Exec("MAIN", "delete from Branch where BranchCode=2")
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteTransactionsKeepsBillsNotYetTransferred()
        Ui.Run(Sub()
                   Try
                       Dim F = OpenDeleteTransactions()
                       ' Bill 2's collection in the branch database is marked as not transferred,
                       ' while both bills are still selected from the view.
                       Exec("CALBR2026", "update Collection set Transfered=NULL where BillNo='BILL2-20261'")
                       SendKey(F.Msf, Keys.F3)
                       ' F3 then refuses and names the grid line, and TRAN keeps both bills, so
                       ' one pending bill blocks the whole deletion.
                       Assert.Contains("Transfered Pending At Line2", Messages)
                       Assert.Equal(2, Scalar("TRAN", "select count(*) from Sales where Branch=2"))
                   Finally
                       Exec("MAIN", "delete from Branch where BranchCode=2")
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteTransactionsRenumbersPrintsAndExports()
        Ui.Run(Sub()
                   Try
                       Dim F = OpenDeleteTransactions()
                       ' Since is set one second back so that Printed can find printouts made from
                       ' here on, and the .xls name is a fresh temporary name.
                       Dim Since = Now.AddSeconds(-1), Xls = IO.Path.GetTempFileName() & ".xls"
                       SendKey(F.Msf, Keys.P Or Keys.Control)
                       ' The queued path answers the file-name prompt of the F4 export.
                       Inputs.Enqueue(Xls) : SendKey(F.Msf, Keys.F4)
                       Assert.Contains("BILL2-20261", IO.File.ReadAllText(Xls))
                       Printed(Since, "Untitled", "SALES SUMMARY [CITY BRANCH]")
                       ' F11 renumbers from the entered 100: BILL1 gets 100 and BILL2 gets 101,
                       ' and the sale's counter code becomes BYR01.
                       Inputs.Enqueue("100") : SendKey(F.Msf, Keys.F11)
                       Assert.Contains("FINISHED", Messages)
                       Assert.Equal("100 BYR01 101", Scalar("TRAN", "select cast(RecIssNo as varchar)+' '+CashCounterCode from Sales where BillNo='BILL1-20261'") & " " & Scalar("TRAN", "select RecIssNo from Collection where BillNo='BILL2-20261'"))
                   Finally
                       Exec("MAIN", "delete from Branch where BranchCode=2")
                   End Try
               End Sub)
    End Sub

    ''' <summary>Opens the line master from the menu with areas A71 NORTH STREET and A72 SOUTH STREET and
    ''' no line named LINE NORTH.</summary>
    Private Shared Function OpenAreaLines() As FrmAreaLineMasterJewellers
        Exec("MAIN", "delete from AreaLineMaster where AreaLineName='LINE NORTH'", "delete from AreaMaster where AreaCode in ('A71','A72')",
             "insert into AreaMaster (AreaCode,AreaName,AreaOrder,Active) values ('A71','NORTH STREET',1,'Y')", "insert into AreaMaster (AreaCode,AreaName,AreaOrder,Active) values ('A72','SOUTH STREET',2,'Y')")
        Ui.OpenFromMenu("MnuAreaLineMasterJewellers")
        Dim F = Forms.FrmAreaLineMasterJewellers
        ' As with FrmConversion, stopping SkTimer keeps its ticks out of the test.
        F.SkTimer.Enabled = False
        Return F
    End Function

    ''' <summary>F1 in the area grid lists the areas; Space ticks the named ones.</summary>
    Private Shared Sub TickAreas(ByVal F As FrmAreaLineMasterJewellers, ByVal ParamArray Areas As String())
        SendKey(F.Msf, Keys.F1)
        For R = 1 To F.Msf.Rows.Count - 1
            ' Row 0 is the heading. Rows already ticked are skipped because Space toggles a tick,
            ' so this helper never unticks an area.
            If Areas.Contains(F.Msf(R, "City") & "") AndAlso F.Msf(R, "Sele") & "" <> "Y" Then F.Msf.Row = R : SendKey(F.Msf, Keys.Space)
        Next
    End Sub

    Private Shared Function AddLine() As FrmAreaLineMasterJewellers
        Dim F = OpenAreaLines()
        ' The helper presses Add, then sets day 5, the new name and NORTH STREET; Escape from the
        ' area grid then starts the save.
        F.CmdAdd.PerformClick()
        F.CboDayDate.Text = "5" : F.CboLineName.Text = "LINE NORTH"
        TickAreas(F, "NORTH STREET")
        SendKey(F.Msf, Keys.Escape)
        Return F
    End Function

    <Fact>
    Public Sub AreaLineAddsALineWithItsAreasAndListsIt()
        Ui.Run(Sub()
                   Dim F = AddLine()
                   ' The confirmation counts the ticked areas, one here.
                   Assert.Contains("Your Selected Areas 1 Are You Confirm Save", Messages)
                   Assert.Contains("Saved", Messages)
                   ' One row is expected per area: NORTH STREET with code A71, day 5 and
                   ' WeekDayDate D.
                   Assert.Equal("NORTH STREET A71 5D", Scalar("MAIN", "select Area+' '+AreaCode+' '+cast(Days as varchar)+WeekDayDate from AreaLineMaster where AreaLineName='LINE NORTH' and isnull(de,'')<>'Y'"))
                   ' The report lists a line's name on one row and its areas on the rows below it.
                   Dim Shown = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).Select(Function(R) Trim(F.MsfReport(R, "Area") & "")).ToList
                   Assert.Equal("NORTH STREET", Shown(Shown.IndexOf("LINE NORTH") + 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub AreaLineRefusesATakenNameAndALineWithoutAreas()
        Ui.Run(Sub()
                   Dim F = AddLine()
                   ' The same name again, with a different area, must be refused as already taken.
                   F.CboLineName.Text = "LINE NORTH"
                   TickAreas(F, "SOUTH STREET")
                   SendKey(F.Msf, Keys.Escape)
                   Assert.Contains("This Line Name Already Exist", Messages)
                   F.CboLineName.Text = "LINE EMPTY"
                   ' A new name with the area list shown but nothing ticked must be refused too.
                   SendKey(F.Msf, Keys.F1) : SendKey(F.Msf, Keys.Escape)
                   Assert.Contains("No Areas Selected", Messages)
                   ' Only the first LINE NORTH row exists afterwards, so neither refused attempt
                   ' saved anything.
                   Assert.Equal(1, Scalar("MAIN", "select count(*) from AreaLineMaster where AreaLineName like 'LINE%'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AreaLineEditsAndDeletesALine()
        Ui.Run(Sub()
                   Dim F = AddLine()
                   F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(R) F.MsfReport(R, "AreaLineName") & "" = "LINE NORTH")
                   ' The day set to 3 before Enter does not survive: Enter loads the chosen line,
                   ' resetting the day to its saved 5 and showing its area.
                   F.CboDayDate.Text = "3" : SendKey(F.MsfReport, Keys.Enter)
                   Assert.Equal("NORTH STREET", F.Msf(1, "City")) : Assert.Equal("5", F.CboDayDate.Text)
                   ' Escape with nothing changed keeps the line as it was.
                   SendKey(F.Msf, Keys.Escape)
                   Assert.Equal("NORTH STREET 5", Scalar("MAIN", "select Area+' '+cast(Days as varchar) from AreaLineMaster where AreaLineName='LINE NORTH' and isnull(de,'')<>'Y'"))
                   F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(R) F.MsfReport(R, "AreaLineName") & "" = "LINE NORTH")
                   SendKey(F.MsfReport, Keys.Enter)
                   ' In the second edit, SOUTH STREET is added to the already ticked NORTH STREET.
                   TickAreas(F, "SOUTH STREET")
                   SendKey(F.Msf, Keys.Escape)
                   Assert.Contains("Do You Want Edit Record", Messages)
                   ' Both areas now belong to the live line while some row is marked de 'Y', so an
                   ' edit marks the old rows deleted and writes the line anew.
                   Assert.Equal("NORTH STREET,SOUTH STREET,Y", Scalar("MAIN", "select (select min(Area) from AreaLineMaster where AreaLineName='LINE NORTH' and isnull(de,'')<>'Y')+','+(select max(Area) from AreaLineMaster where AreaLineName='LINE NORTH' and isnull(de,'')<>'Y')+','+(select max(de) from AreaLineMaster where AreaLineName='LINE NORTH')"))
                   F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(R) F.MsfReport(R, "AreaLineName") & "" = "LINE NORTH")
                   ' Delete on the report row marks the line deleted, and no live row remains.
                   SendKey(F.MsfReport, Keys.Delete)
                   Assert.Equal(0, Scalar("MAIN", "select count(*) from AreaLineMaster where AreaLineName='LINE NORTH' and isnull(de,'')<>'Y'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AreaLinePrintsAndExportsTheList()
        Ui.Run(Sub()
                   Dim F = AddLine(), Since = Now.AddSeconds(-1), Xls = IO.Path.GetTempFileName() & ".xls"
                   SendKey(F.MsfReport, Keys.P Or Keys.Control)
                   Inputs.Enqueue(Xls) : SendKey(F.MsfReport, Keys.F4)
                   Assert.Contains("NORTH STREET", IO.File.ReadAllText(Xls))
                   Printed(Since, "Untitled", "AREA LINE MASTER as on")
               End Sub)
    End Sub

    ''' <summary>Opens the weighbridge screen from the menu for lorry TN01AB1234, not weighed before (year control 2627).</summary>
    Private Shared Function OpenWeighbridge() As FrmWeightTransfer
        ' The lorry's earlier weighings are cleared in SRR822026, and the counters are set to
        ' RefNo 20 and DCEmptyNo 5, so a new weighing must take 21 and 6.
        Exec("SRR822026", "delete from VehicleWeightTrans where VehicleNo='TN01AB1234'")
        Exec("TRAN", "update BControl set RefNo=20,DCEmptyNo=5")
        Ui.OpenFromMenu("MnuWeightTransfer")
        Dim F = Forms.FrmWeightTransfer
        F.SKTimer.Enabled = False
        ' Enter on the vehicle loads any earlier weighing for it, and there is none here.
        F.CboVehicle.Text = "TN01AB1234" : SendKey(F.CboVehicle, Keys.Enter)
        Return F
    End Function

    ''' <summary>Puts Kg on the platform of the weighbridge stand-in (tests/run.sh starts it) and waits for its frame.</summary>
    Private Shared Sub OnPlatform(ByVal Kg As Integer)
        IO.File.WriteAllText(Environment.GetEnvironmentVariable("WEIGHBRIDGE_LOAD"), Kg.ToString)
        Threading.Thread.Sleep(800)
    End Sub

    <Fact>
    Public Sub WeighbridgeWeighsALorryEmptyThenLoaded()
        Ui.Run(Sub()
                   Dim F = OpenWeighbridge()
                   Assert.True(F.TxtEmptyWeight.Enabled)
                   ' F3 in the empty-weight box reads the scale's frame into the box.
                   OnPlatform(4250) : SendKey(F.TxtEmptyWeight, Keys.F3)
                   Assert.Equal("4250", F.TxtEmptyWeight.Text)
                   F.CmdSave.PerformClick()
                   ' The first save stores only the tare: LoadWeight 0, RefNo 21, RecIssNo 6 and
                   ' bill WMC16-26271.
                   Assert.Equal("WMC16-26271 0.000", Scalar("SRR822026", "select BillNo+' '+cast(LoadWeight as varchar) from VehicleWeightTrans where VehicleNo='TN01AB1234' and EmptyWeight=4250 and RefNo=21 and RecIssNo=6"))
                   F.CboVehicle.Text = "TN01AB1234" : SendKey(F.CboVehicle, Keys.Enter)
                   ' When reopened, the lorry shows its tare with three decimals.
                   Assert.Equal("4250.000", F.TxtEmptyWeight.Text)
                   OnPlatform(12500) : SendKey(F.TxtLoadWeight, Keys.F3)
                   ' Net weight is load minus tare: 12500 - 4250 = 8250.
                   Assert.Equal("8250.000", F.TxtNetWeight.Text)
                   F.CmdSave.PerformClick()
                   ' The second save fills in LoadWeight on the same bill rather than adding a new
                   ' one.
                   Assert.Equal(12500D, CDec(Scalar("SRR822026", "select LoadWeight from VehicleWeightTrans where VehicleNo='TN01AB1234' and BillNo='WMC16-26271'")))
                   ' The counters stay at 21 and 6, so completing a weighing takes no new numbers.
                   Assert.Equal("21 6", Scalar("TRAN", "select cast(RefNo as varchar)+' '+cast(DCEmptyNo as varchar) from BControl"))
                   F.CboVehicle.Text = "TN01AB1234" : SendKey(F.CboVehicle, Keys.Enter)
                   ' A lorry with a complete weighing reopens with its tare filled in and locked.
                   Assert.Equal("4250.000 False", F.TxtEmptyWeight.Text & " " & F.TxtEmptyWeight.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub WeighbridgeRefusesAWeighingWithoutTareOverweightOrFutureDatedAndCancelClears()
        Ui.Run(Sub()
                   Dim F = OpenWeighbridge()
                   ' Each of the three saves fails one check: no tare, then a tare of 5000 above a
                   ' load of 4000, then a valid pair dated tomorrow.
                   F.CmdSave.PerformClick()
                   F.TxtEmptyWeight.Text = "5000" : F.TxtLoadWeight.Text = "4000" : F.CmdSave.PerformClick()
                   F.TxtLoadWeight.Text = "9000" : F.DtpTranDate.Value = Today.AddDays(1) : F.CmdSave.PerformClick()
                   ' Exactly these three messages are expected, in this order, and nothing is
                   ' saved.
                   Assert.Equal({"Invalid Empty Weight", "Empty Weight Exceed Load Weight", "Not Accept Future Date "}, Messages.ToArray)
                   Assert.Equal(0, Scalar("SRR822026", "select count(*) from VehicleWeightTrans where VehicleNo='TN01AB1234'"))
                   F.CmdExit.PerformClick()
                   ' After Exit, the counter and branch show items ending in `C1 and `1, and the
                   ' tare and vehicle boxes are empty.
                   Assert.Equal("`C1 `1 ", Right(F.CboCashCounter.Text, 3) & " " & Right(F.CboBranch.Text, 2) & " " & F.TxtEmptyWeight.Text & F.CboVehicle.Text)
                   F.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub WeighbridgeListsPrintsAndExportsTheWeighings()
        Ui.Run(Sub()
                   Dim F = OpenWeighbridge(), Since = Now.AddSeconds(-1), Xls = IO.Path.GetTempFileName() & ".xls"
                   ' A weighing of 4000 empty and 9000 loaded, dated today, is added straight into
                   ' the table.
                   Exec("SRR822026", "insert into VehicleWeightTrans (RDate,VehicleNo,SubCode,EmptyWeight,LoadWeight,RecIssNo,de) values ('" & Format(Today, "dd/MMM/yyyy") & "','TN01AB1234',1,4000,9000,7,'N')")
                   F.CmdView.PerformClick()
                   ' Enter on the end date fills the report, where the net weight is 9000 - 4000 =
                   ' 5000.
                   SendKey(F.DtpToDate, Keys.Enter)
                   Assert.Equal("TN01AB1234 5000.000", F.MsfReport(1, "VehicleNo") & " " & F.MsfReport(1, "NetWeight"))
                   SendKey(F.MsfReport, Keys.P Or Keys.Control)
                   Inputs.Enqueue(Xls) : SendKey(F.MsfReport, Keys.F4)
                   Assert.Contains("TN01AB1234", IO.File.ReadAllText(Xls))
                   Printed(Since, "Untitled", "WEIGHT TRANSFER FROM")
               End Sub)
    End Sub

    ''' <summary>Sheet1 of an .xls as the Jet provider reads it (its "." in headings become "#"); under
    ''' Mono the import cannot read it, so the tests put it in the grid as the import would.</summary>
    Private Shared Function Sheet(ByVal Heads As String, ByVal ParamArray Rows As String()) As DataTable
        Dim T As New DataTable
        ' All columns are untyped strings, and each row string is split on commas, so no value may
        ' contain a comma.
        For Each C In Heads.Split(","c) : T.Columns.Add(C) : Next
        For Each R In Rows : T.Rows.Add(R.Split(","c)) : Next
        Return T
    End Function

    <Fact>
    Public Sub ExcelImportTakesOnlyAnXlsAndSavesTheSheetsCustomers()
        Ui.Run(Sub()
                   Exec("MAIN", "delete from Customer where EmployeeNo='E7001'")
                   Ui.OpenFromMenu("MnuExcel")
                   Dim F = Forms.FrmExcel, Csv = IO.Path.GetTempFileName() & ".csv"
                   ' The import accepts only an .xls, and an empty .csv file is enough to show the
                   ' refusal.
                   IO.File.WriteAllText(Csv, "")
                   Inputs.Enqueue(Csv) : F.CmdImport.PerformClick()
                   Assert.Contains("Invaild File", Messages)
                   ' One customer row is supplied; the apostrophe in Anand's and the separate sof1
                   ' and Add 1 columns exercise the mapping.
                   F.DataGrid.DataSource = Sheet("S#No,Sub#No,sof,Name,sof1,Add 1,Door No,Town,District,Ph#No", "1,E7001,MR,Anand's,S/O KUMAR,NEAR CHURCH,12A,FAIRLANDS,SALEM,9000000007")
                   F.CmdSave.PerformClick()
                   ' The row is expected to be saved with the name upper-cased and its apostrophe
                   ' turned into a space, sof1 and Add 1 joined into sof, Door No as doorno, Town
                   ' as area, District as City, and de X.
                   Assert.Equal("ANAND S|MR|S/O KUMAR NEAR CHURCH|12A|FAIRLANDS", Scalar("MAIN", "select CusName+'|'+Salutation+'|'+sof+'|'+doorno+'|'+area from Customer where EmployeeNo='E7001' and City='SALEM' and de='X'"))
                   ' The message gives the new customer code without decimals.
                   Assert.Contains("Saved Customer code " & CDec(Scalar("MAIN", "select CusCode from Customer where EmployeeNo='E7001'")).ToString("0"), Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExcelImportSavesTamilProductNamesForItsCompany()
        Ui.Run(Sub()
                   ' The test runs as company SRRB0, for which the sheet holds product names
                   ' instead of customers.
                   AsCompany("SRRB0", Sub()
                       ' Product 7003 CHAIN exists already, and 7002 RING does not.
                       Exec("MAIN", "delete from SubProduct where SubCode in (7002,7003) or SubProName in ('RING','CHAIN')", "insert into SubProduct (SubCode,SubProName) values (7003,'CHAIN')")
                       ' The next customer code is noted here to check that a product import
                       ' leaves it unchanged.
                       Dim Code = Scalar("MAIN", "select cuscode from Code")
                       Ui.OpenFromMenu("MnuExcel")
                       Dim F = Forms.FrmExcel
                       F.DataGrid.DataSource = Sheet("CODE NO,PRODUCT NAME TAMIL,PRODUCT NAME ENGLISH", "7002,மோதிரம்,RING", "7003,சங்கிலி,CHAIN")
                       F.CmdSave.PerformClick()
                       ' The existing product is reported with its Tamil name and skipped, while
                       ' the other row is saved with its Tamil name in SubProNameT.
                       Assert.Contains("This Product Already Exist Code : 7003 ProdcutName : CHAIN TamilName : சங்கிலி", Messages)
                       Assert.Equal("RING மோதிரம்", Scalar("MAIN", "select SubProName+' '+SubProNameT from SubProduct where SubCode=7002"))
                       Assert.Equal(Code, Scalar("MAIN", "select cuscode from Code"))
                   End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form3OpensWithItsItemsForItsCompany()
        Ui.Run(Sub()
                   ' Form3 is tested as company SOLRERA.
                   AsCompany("SOLRERA", Sub()
                       Ui.OpenFromMenu("MnuForm3")
                       Dim F = Forms.Form3
                       F.SKTimer.Enabled = False
                       ' On opening, the form is expected to show OK, fill Combo1 with 14 items
                       ' and put Box7 at store(0, 14).
                       Assert.Contains("OK", Messages)
                       Assert.Equal(14, F.Combo1.Items.Count)
                       Assert.Equal("Box7", F.store(0, 14))
                       ' VFrmGolusu is expected to be set while the form is open and cleared once
                       ' Close runs.
                       Assert.True(VFrmGolusu)
                       F.Close()
                       Assert.False(VFrmGolusu)
                   End Sub)
               End Sub)
    End Sub
End Class
