-- Admin forms: conversions (and the older jewellery database JewelCare1 they read), pruning bills,
-- spreadsheet imports, collection lines, and the weighbridge's yearly database SRR82<year>.
USE CALRTMAIN
GO
ALTER TABLE Branch ADD CompCode varchar(10)
GO
UPDATE Branch SET CompCode = 'CALRT' WHERE BranchCode = 1
CREATE TABLE Code (cuscode decimal(20,5))
CREATE TABLE CashCounter (CashCounterCode varchar(10), CashCounter varchar(50), BranchCode int, Node_Id varchar(20), Active char(1))
CREATE TABLE Customer (CusCode decimal(20,5), CusName varchar(100), NameT nvarchar(100), Oper_ShName varchar(30), Salutation varchar(30),
  sof varchar(200), cof varchar(100), doorno varchar(40), Add1 varchar(200), Add2 varchar(200), Add3 varchar(200), area varchar(100),
  City varchar(100), State varchar(50), District varchar(50), Taluca varchar(50), Country varchar(50), pincode varchar(20),
  ContactPerson varchar(100), ContactPersonCell varchar(50), Phone varchar(200), Cell varchar(200), email varchar(200), AadharNo varchar(20),
  GSTNos varchar(30), panno varchar(30), tinno varchar(30), cstno varchar(30), category varchar(50), Religion varchar(30), areacode varchar(20),
  creditdays int, baddebts char(1), Accounts char(1), AgentCode decimal(20,5), Branch int, sms char(1), EmployeeNo varchar(30),
  MemberEmployeeNo varchar(30), MemberJDate datetime, WholeSaleRate decimal(12,2), Pictpath varchar(200), CusOrder int, updated datetime,
  uptime varchar(10), upstaff varchar(50), edi char(1), de char(1))
CREATE TABLE AreaMaster (AreaCode varchar(20), AreaName varchar(100), AreaOrder int, Active char(1))
CREATE TABLE AreaLineMaster (AreaLineCode int, AreaLineName varchar(50), Area varchar(100), AreaCode varchar(20), Days int, WeekDayDate char(1),
  updated datetime, uptime varchar(10), upstaff varchar(50), de char(1), destaff varchar(50), detime varchar(10), Transfered char(1), BR1 char(1))
CREATE TABLE Scheme (SchemeCode int, SchemeName varchar(100))
CREATE TABLE TagType (Rno int IDENTITY(1,1), Type varchar(100), TagTypeCode int, Active char(1), updated datetime, uptime varchar(10), upstaff varchar(50))
CREATE TABLE PDepartment (Rno int IDENTITY(1,1), PDepartment varchar(100), Category varchar(50), PDepartmentCode int, Active char(1),
  updated datetime, uptime varchar(10), upstaff varchar(50))
CREATE TABLE Division (Rno int IDENTITY(1,1), Division varchar(100), DivisionCode int, Active char(1))
CREATE TABLE PCounter (Rno int IDENTITY(1,1), Counter varchar(50), CounterCode int, Active char(1))
CREATE TABLE Product (ProCode int, ProName varchar(100), ShName varchar(10), Category varchar(10), SubPro char(1), Taged char(1), Tax char(1),
  Metal char(1), Active char(1), TagNo int, tagpre varchar(10), Purity decimal(6,2), defaultweight decimal(12,3), pieces decimal(12,2), fifogp int,
  Stone char(1), PCounter int, ProjectCode int, SaleBillGenerate varchar(20), SaleReturnBillGenerate varchar(20), PurchaseBillGenerate varchar(20),
  PurchaseReturnBillGenerate varchar(20), ReceiptBillGenerate varchar(20), IssueBillGenerate varchar(20))
CREATE TABLE SubProduct (SubCode int, SubProName varchar(200), SubProNameT nvarchar(200), SubShName varchar(30), ProCode int, TagType int,
  Category varchar(10), PDepartmentCode int, DivisionCode int, Schedule varchar(10), Pieces decimal(15,2), PCounter int, Appn_Code varchar(20),
  Rate decimal(12,2), Unit varchar(10), EanCode varchar(50), Active char(1), Sales char(1), SalesReturn char(1), Purchase char(1),
  PurchaseReturn char(1), RateEdit char(1), UnitEdit char(1), CustomerIncentive char(1), BulkRate char(1), Taged char(1), Metal char(1),
  Stone char(1), defaultWeight decimal(12,3), FIFOGP int, ProjectCode int, SOrder int, SaleBillGenerate varchar(20),
  SaleReturnBillGenerate varchar(20), PurchaseBillGenerate varchar(20), PurchaseReturnBillGenerate varchar(20),
  ReceiptBillGenerate varchar(20), IssueBillGenerate varchar(20))
CREATE TABLE RateMaster (ProCode int, SubCode int, EanCode varchar(50), Mrp decimal(12,2), SalRate decimal(12,2), PurRate decimal(12,2),
  WholeSale1 decimal(12,2), WholeSale2 decimal(12,2), WholeSale3 decimal(12,2), WholeSale4 decimal(12,2), WholeSale5 decimal(12,2),
  MRPPer decimal(6,2), SalRatePer decimal(6,2), WholeSale1Per decimal(6,2), WholeSale2Per decimal(6,2), WholeSale3Per decimal(6,2),
  WholeSale4Per decimal(6,2), WholeSale5Per decimal(6,2), IntLineSet int, RefNo int, RecIssNo int, YearControl varchar(10), Active char(1),
  de char(1), updated datetime, uptime varchar(10), upstaff varchar(50))
CREATE TABLE Category (CategoryCode varchar(5), CategoryName varchar(50), Tax decimal(6,2), PTax decimal(6,2), Active char(1), Purity decimal(6,2),
  SalesCode decimal(20,5), SalTaxCode decimal(20,5), PurchaseCode decimal(20,5), PurTaxCode decimal(20,5), SalReturnCode decimal(20,5),
  SalRetTaxCode decimal(20,5), PurReturnCode decimal(20,5), PurRetTaxCode decimal(20,5), SaleBillno int, PurchaseBillNo int,
  SaleReturnBillno int, PurchaseReturnBillNo int, ReceiptBillNo int, IssueBillNo int)
CREATE TABLE TaxMaster (TaxCode varchar(10), Percentage decimal(6,2))
-- The older systems' rows, copied here before a conversion runs.
CREATE TABLE RateTest (mid_item_code int, mid_eancode varchar(50), mid_max_rate decimal(12,2), mid_mrp decimal(12,2))
CREATE TABLE Inventory (InventoryCode int, description varchar(200), Shortdescription varchar(50), ProCode int, Category varchar(10),
  CategoryCode varchar(20), Tax varchar(10), Weight decimal(12,3), UOM varchar(10), BrandCode varchar(100), TagTypeCode int,
  SubCategoryCode varchar(100), departmentcode varchar(100), PDepartmentCode int, Subcode int)
CREATE TABLE Member (nricno varchar(30), MemberName varchar(100), Address1 varchar(200), Address2 varchar(200), Zipcode varchar(20),
  ResPhone varchar(30), Mobile varchar(30), Cuscode decimal(20,5))
CREATE TABLE Vendor (Vendorcode varchar(20), VendorName varchar(100), Address1 varchar(200), Address2 varchar(200), Phone varchar(30),
  MobileNo varchar(30), chequeprintname varchar(100), GST varchar(10), GstNo varchar(30), bankcode varchar(20), bankaccountno varchar(30),
  paymentmode varchar(10), Cuscode decimal(20,5))
CREATE TABLE NewCustomer (Mcm_Cust_Code varchar(20), Mcm_Cust_Name varchar(100), Mcm_Cust_Title varchar(20), Mcm_Cust_Addr1 varchar(200),
  Mcm_Cust_Addr2 varchar(200), Mcm_Addr3 varchar(200), Mcm_Place varchar(100), Mcm_Cust_Pin varchar(20), Mcm_Cust_Tel varchar(30),
  Cuscode decimal(20,5))
CREATE TABLE Privilege (Mlh_Cust_Code varchar(20), mlh_Amount decimal(12,2), TS datetime)
CREATE TABLE DBAreaCode (Ar_No varchar(20), Ar_name varchar(100))
GO
INSERT INTO Code (cuscode) VALUES (0)
INSERT INTO CashCounter (CashCounterCode, CashCounter, BranchCode, Node_Id, Active) VALUES ('C1', 'COUNTER 1', 1, '1', 'Y')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('WEIGHTTRANSFERPORT', NULL, 'WEIGHBRIDGE')
GO
USE CALRT2026
GO
ALTER TABLE BControl ADD YearControl varchar(10)
GO
ALTER TABLE BControl ADD DCEmptyNo numeric(18,0)
GO
CREATE TABLE Sales (Rno int IDENTITY(1,1), CusCode decimal(20,5), TCusCode decimal(20,5), RDate datetime, BillDate datetime, EstDate datetime,
  BillNo varchar(30), TagNo bigint, TagId varchar(50), Home char(1), Weight decimal(12,3), LessWeight decimal(12,3), NetWeight decimal(12,3),
  PureWeight decimal(12,3), Wastage decimal(12,3), Pieces decimal(10,1), Makcharge decimal(12,2), HM decimal(12,2), ProCode int, SubCode int,
  StoneLine int, SalesMan int, MCfix decimal(12,2), MCgm decimal(12,2), MCpcs decimal(12,2), MCper decimal(12,2), HMfix decimal(12,2),
  HMgm decimal(12,2), HMpcs decimal(12,2), HMper decimal(12,2), Wasfix decimal(12,2), Wasgm decimal(12,2), Waspcs decimal(12,2),
  Wasper decimal(12,2), StoneWt decimal(12,3), DiamondWt decimal(12,3), DiaWt decimal(12,3), StnWt decimal(12,3), DiaWtCt decimal(12,3),
  StnWtCt decimal(12,3), DiaWtGm decimal(12,3), StnWtGm decimal(12,3), StoneAmt decimal(12,2), DiamondAmt decimal(12,2), BillType varchar(2),
  OpenCloseSet varchar(10), Purity decimal(6,2), SalesCode int, STaxCode int, DealerTagID varchar(50), Remarks varchar(200),
  TagPieces decimal(10,1), TagGrsweight decimal(12,3), Tagnetweight decimal(12,3), TagDiaWt decimal(12,3), TagStnWt decimal(12,3),
  TagRateid int, TagDiamondAmt decimal(12,2), TagStoneAmt decimal(12,2), TagDiamondPcs int, TagStonePcs int, DiamondPcs int, StonePcs int,
  Maker int, Certificate varchar(50), PC int, Discount decimal(14,2), AmtBeforeDisc decimal(14,2), TaxBeforeDisc decimal(14,2),
  TotalBeforeDisc decimal(14,2), Rate decimal(14,2), Others decimal(14,2), Amount decimal(14,2), TaxPer decimal(6,2), Tax decimal(14,2),
  Total decimal(14,2), Grate decimal(14,2), Srate decimal(14,2), SEstNo int, RefNo int, RecIssNo int, SerNo int, YearControl varchar(10),
  Node_Id varchar(20), CashCounterCode varchar(10), Branch int, ProjectCode int, Metal char(1), RecIss char(1), EntryPoint varchar(30),
  upStaff varchar(50), updated datetime, uptime varchar(10), edi char(1), de char(1), Transfered char(1), BCKUP char(1))
CREATE TABLE Collection (Rno int IDENTITY(1,1), CusCode decimal(20,5), TCusCode decimal(20,5), RDate datetime, BillDate datetime,
  BillNo varchar(30), BillType varchar(2), flag varchar(2), Amount decimal(14,2), Pieces decimal(10,1), Weight decimal(12,3),
  LessWeight decimal(12,3), NetWeight decimal(12,3), PureWeight decimal(12,3), CHQDate datetime, CHQNO varchar(30), REMARKS varchar(200),
  SlipNo int, RefNo int, RecIssNo int, SerNo int, YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(10), Branch int,
  ProjectCode int, RecIss char(1), EntryPoint varchar(30), updated datetime, upstaff varchar(50), uptime varchar(10), edi char(1), de char(1),
  Transfered char(1), BCKUP char(1))
CREATE TABLE OutStanding (CusCode decimal(20,5), BillNo varchar(30), BillDate datetime, RDate datetime, DueDate datetime, RecIss char(1),
  Amount decimal(14,2), RecIssNo int, RefNo int, Branch int, YearControl varchar(10), CashcounterCode varchar(10), de char(1))
CREATE TABLE InventoryTrans (ProCode int, SubCode int, EanCode varchar(50), Pieces decimal(12,3), Mrp decimal(12,2), SalRate decimal(12,2),
  PurRate decimal(12,2), WholeSale1 decimal(12,2), WholeSale2 decimal(12,2), WholeSale3 decimal(12,2), WholeSale4 decimal(12,2),
  WholeSale5 decimal(12,2), De char(1), Remarks varchar(100), BType varchar(5), Node_Id varchar(20), Branch int, intlineset int,
  TranDate datetime, BillDate datetime, RecIss char(1), RecIssNo int, RefNo int, YearControl varchar(10), BillNo varchar(30),
  CashcounterCode varchar(10))
CREATE TABLE AcHeadMaster (CusCode decimal(20,5), acgroup varchar(30), AcSubGroup varchar(100), AcSubLedGroup varchar(50), dealerseal varchar(30),
  category varchar(50), de char(1), TnGstNo varchar(30), LicenceName1 varchar(100), LicenceName2 varchar(100), LicenceNo1 varchar(100),
  LicenceNo2 varchar(100), LicenceNo3 varchar(100), LicenceNo4 varchar(100), LicenceNo5 varchar(100), LicenceNo6 varchar(100),
  LocalOutState varchar(100), Branch int, Purity decimal(6,2), CreditDays int, chequeprintname varchar(100), Gst varchar(10), GstNo varchar(30),
  bankcode varchar(20), bankaccountno varchar(30), paymentmode char(1), baddebts char(1), updated datetime, uptime varchar(10), edi char(1))
CREATE TABLE OpeningBal (CusCode decimal(20,5), Amount decimal(20,3), De char(1), RecIss char(1), Branch int, RDate datetime, Projectcode int)
CREATE TABLE CustomerPoints (Cuscode decimal(20,5), YearControl varchar(10), Branch int, RecIss char(1), ProjectCode int, Rdate datetime,
  Billdate datetime, Amount decimal(12,2), updated datetime, uptime varchar(10), edi char(1), de char(1))
CREATE TABLE SavMaster (CusCode decimal(20,5), SavNo int, SchemeCode int, Amount decimal(12,2), Jdate datetime, Closed char(1), de char(1))
CREATE TABLE SavTran (SavNo int, SchemeCode int, CusCode decimal(20,5), RecIss char(1), Amount decimal(12,2), RecDate datetime, de char(1))
CREATE TABLE SavTranL (SavNo int, SchemeCode int, CusCode decimal(20,5), RecIss char(1), Amount decimal(12,2), RecDate datetime, de char(1))
GO
-- The older jewellery billing database the jewellery-bill conversion reads (server dbserver.example,
-- which the README and .ci/run point at this machine).
CREATE DATABASE JewelCare1
GO
USE JewelCare1
GO
CREATE TABLE Sales (Sales_Code int, Purc_Code int, Bill_No int, Bill_Date datetime, Bill_Type char(1), fin_year varchar(5), Staff_Code int,
  cust_Code int, card_amount decimal(14,2), chit_amount decimal(14,2), cash_amount decimal(14,2), Discount decimal(14,2), cc_no varchar(30),
  cc_code varchar(30), Close_no int)
CREATE TABLE Sales_Det (Sales_Code int, Sno int, BarCode_Code varchar(30), Product_code int, Qty decimal(10,1), Gross_Weight decimal(12,3),
  Net_Weight decimal(12,3), hm_nos int, hm_charges decimal(14,2), pgm_mc decimal(14,2), Piece_mc decimal(14,2), fixed_wastage decimal(14,2),
  wastage_per decimal(14,2), Discount decimal(14,2), Amount decimal(14,2), Tax_amount decimal(14,2), Rate decimal(14,2), sales_Amount decimal(14,2),
  tax_per decimal(14,2), total_amount decimal(14,2))
CREATE TABLE Sales_Det3 (Sales_Code int, Sno int, Product_code int, Qty decimal(10,1), Gross_Weight decimal(12,3), Net_Weight decimal(12,3),
  pgm_mc decimal(14,2), Piece_mc decimal(14,2), fixed_wastage decimal(14,2), wastage_per decimal(14,2), Discount decimal(14,2),
  Amount decimal(14,2), Tax_amount decimal(14,2), Rate decimal(14,2), Sr_Amount decimal(14,2), tax_per decimal(14,2), total_amount decimal(14,2))
CREATE TABLE Purc_det (Purc_Code int, Sno int, stock_type_code int, Qty decimal(10,1), Weight decimal(12,3), Wastage decimal(12,3),
  Net_Weight decimal(12,3), Purity decimal(6,2), Rate decimal(14,2), Amount decimal(14,2), total_amount decimal(14,2))
GO
-- The weighbridge's weighings: company SRR82's database for the year, named in FrmWeightTransfer's code.
CREATE DATABASE SRR822026
GO
USE SRR822026
GO
CREATE TABLE VehicleWeightTrans (Rno int IDENTITY(1,1), RDate datetime, BillDate datetime, BillNo varchar(30), SubCode int, VehicleNo varchar(20),
  EmptyWeight decimal(18,3), EmptyDate datetime, LoadWeight decimal(18,3), LoadDate datetime, UpDated datetime, UpTime varchar(12),
  UpStaff int, RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Branch int, Node_Id varchar(20),
  CashCounterCode varchar(20), De char(1), Adjt char(1))
GO
