-- Tables that several groups of forms share (customers, items, counters, postings), each defined once with the
-- columns every group's jobs use, and their seed rows. Customer codes are decimal(20,5) (ledger codes like 2968.00004).
USE CALRTMAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5) NOT NULL UNIQUE, CusName varchar(100), NameT nvarchar(100),
  Salutation varchar(30), Sof varchar(200), Cof varchar(100), CboSof varchar(10), SalutationSof varchar(20), DoorNo varchar(100), Add1 varchar(200),
  Add2 varchar(200), Add3 varchar(200), Area varchar(100), City varchar(100), State varchar(50), District varchar(100), Taluca varchar(100),
  Country varchar(50), Pincode varchar(20), Phone varchar(200), Cell varchar(200), WhatsappNo varchar(20), Email varchar(200), AadharNo varchar(20),
  GSTNos varchar(30), PanNo varchar(30), TinNo varchar(30), CstNo varchar(30), Category varchar(50), Religion varchar(50), AgentCode decimal(20,5),
  AreaCode varchar(20), BadDebts char(1), BadDebtsReason varchar(200), AlreadyCust char(1), CategoryS varchar(5), FollowUp varchar(20),
  StatusC varchar(5), RemainderDate datetime, Remarks1 varchar(100), Staff varchar(50), CreatedTime datetime, LastEntryDate datetime,
  LastVisitTime datetime, ContactPerson varchar(100), ContactPersonCell varchar(50), BankName varchar(100), BankAcNo varchar(30),
  IFSCCode varchar(20), Accounts char(1), EmployeeNo varchar(30), Pictpath varchar(200), CusOrder int, Updated datetime, UpStaff varchar(50),
  UpTime varchar(10), Edi char(1), Edidated datetime, EdiTime varchar(10), EdiStaff int, De char(1), DeDated datetime, DeTime varchar(10),
  DeStaff int, Transfered varchar(10), BckUp varchar(10), Sms char(1), CreditAllow char(1), CreditDays int, Branch int, MemberNo varchar(30),
  MemberEmployeeNo varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100), MemberDepositAmt numeric(18,2), MemberJDate datetime,
  WholeSaleRate int, Oper_ShName varchar(50))
CREATE TABLE CustomerDetails (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), Person varchar(50), SalutationD varchar(20),
  PersonName varchar(100), DateOfBirth datetime, WeddingDate datetime, Occupation varchar(50), Profile varchar(30), BloodGroup varchar(10),
  Branch int, Updated datetime, UpStaff int, UpTime varchar(10), Edi char(1), De char(1), Transfered varchar(10), BckUp varchar(10),
  DeDated datetime, DeTime varchar(10), DeStaff int)
-- The counters: one row (customer 1 is seeded below).
CREATE TABLE Code (CusCode decimal(20,5), CustCardNo int, SubCode int)
CREATE TABLE CashCounter (CashCounterCode varchar(20) NOT NULL PRIMARY KEY, CashCounter varchar(100), Active char(1), Node_Id varchar(20),
  BranchCode int, PaymentNo numeric(18,0))
CREATE TABLE Project (ProjectCode int NOT NULL PRIMARY KEY, ProjectName varchar(100), Active char(1))
CREATE TABLE Scheme (SchemeCode int NOT NULL PRIMARY KEY, SchemeName varchar(100), RecptNo int, Active char(1), NewSavAllow char(1))
CREATE TABLE AreaMaster (AreaCode varchar(20), AreaName varchar(100), AreaOrder int, Active char(1))
CREATE TABLE Product (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, ProName varchar(100), ShName varchar(100), SubPro char(1), Category varchar(20),
  DivisionCode int, PDepartmentCode int, PCounter int, Taged char(1), Tax char(1), Metal varchar(10), Active char(1), TagNo int, TagPre varchar(10),
  Purity numeric(10,3), DefaultWeight numeric(12,3), Pieces numeric(12,3), FIFOGP numeric(10,2), Stone char(1), SaleBillGenerate varchar(20),
  PurchaseBillGenerate varchar(20), SaleReturnBillGenerate varchar(20), PurchaseReturnBillGenerate varchar(20), ReceiptBillGenerate varchar(20),
  IssueBillGenerate varchar(20), ProjectCode int, ProductGroupCode int, StockGroupCode int, PCounterCode int)
-- BRn: a transfer flag for each branch n (an edit blanks one per row of Branch; branch 2 is a second branch).
CREATE TABLE SubProduct (Rno int IDENTITY(1,1) PRIMARY KEY, SubCode int, SubProName varchar(200), SubProNameT nvarchar(200), SubShName varchar(30),
  ProCode int, Category varchar(20), DivisionCode int, PDepartmentCode int, PCounter int, TagType int, Metal varchar(10), Rate numeric(12,2),
  Pieces numeric(15,3), SOrder int, UOMCode int, Unit varchar(20), NoDaysReOrder int, DefaultWeight numeric(12,3), FIFOGP numeric(10,2),
  Stone char(1), Taged char(1), Active char(1), Sales char(1), SalesReturn char(1), Purchase char(1), PurchaseReturn char(1), RateEdit char(1),
  UnitEdit char(1), CustomerIncentive char(1), BulkRate char(1), SaleBillGenerate varchar(20), PurchaseBillGenerate varchar(20),
  SaleReturnBillGenerate varchar(20), PurchaseReturnBillGenerate varchar(20), ReceiptBillGenerate varchar(20), IssueBillGenerate varchar(20),
  SaleBillNo int, SaleReturnBillNo int, PurchaseBillNo int, PurchaseReturnBillNo int, ReceiptBillNo int, IssueBillNo int, SubName varchar(50),
  ProjectCode int, EanCode varchar(50), Transfered varchar(1), BR1 varchar(1), BR2 varchar(1), Schedule varchar(10), Appn_Code varchar(50), CusCode decimal(20,5))
CREATE TABLE RateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, SubCode int, EanCode varchar(50), MRP numeric(12,2), SalRate numeric(12,2),
  PurRate numeric(12,2), WholeSale1 numeric(12,2), WholeSale2 numeric(12,2), WholeSale3 numeric(12,2), WholeSale4 numeric(12,2), WholeSale5 numeric(12,2),
  PerAmt varchar(5), MrpAmt numeric(12,3), MrpPer numeric(12,3), SalRateAmt numeric(12,3), SalRatePer numeric(12,3),
  WholeSale1Amt numeric(12,3), WholeSale2Amt numeric(12,3), WholeSale3Amt numeric(12,3), WholeSale4Amt numeric(12,3), WholeSale5Amt numeric(12,3),
  WholeSale1Per numeric(12,3), WholeSale2Per numeric(12,3), WholeSale3Per numeric(12,3), WholeSale4Per numeric(12,3), WholeSale5Per numeric(12,3),
  Active char(1), de char(1), Transfered varchar(1), IntLineSet int, RefNo int, RecIssNo int, YearControl varchar(10), updated datetime,
  uptime varchar(10), upstaff varchar(50))
CREATE TABLE SubRateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, Active char(1), PerAmt varchar(5), MrpAmt numeric(12,3), MrpPer numeric(12,3),
  SalRateAmt numeric(12,3), SalRatePer numeric(12,3), WholeSale1Amt numeric(12,3), WholeSale2Amt numeric(12,3), WholeSale3Amt numeric(12,3),
  WholeSale4Amt numeric(12,3), WholeSale5Amt numeric(12,3), WholeSale1Per numeric(12,3), WholeSale2Per numeric(12,3), WholeSale3Per numeric(12,3),
  WholeSale4Per numeric(12,3), WholeSale5Per numeric(12,3))
CREATE TABLE Category (CategoryCode varchar(20), CategoryName varchar(50), Tax numeric(6,2), Active char(1), PTax numeric(6,2), Purity numeric(6,2),
  SalesCode decimal(20,5), SalTaxCode decimal(20,5), PurchaseCode decimal(20,5), PurTaxCode decimal(20,5), SalReturnCode decimal(20,5),
  SalRetTaxCode decimal(20,5), PurReturnCode decimal(20,5), PurRetTaxCode decimal(20,5), SaleBillNo int, PurchaseBillNo int,
  SaleReturnBillNo int, PurchaseReturnBillNo int, ReceiptBillNo int, IssueBillNo int)
CREATE TABLE Division (Rno int IDENTITY(1,1), DivisionCode int, Division varchar(100), PDepartmentCode int, Active char(1))
CREATE TABLE PDepartment (Rno int IDENTITY(1,1), PDepartmentCode int, PDepartment varchar(100), Category varchar(50), Active char(1),
  updated datetime, uptime varchar(10), upstaff varchar(50))
-- The item master's counters are CounterCode/Counter, the discount master's PCounterCode/PCounter.
CREATE TABLE PCounter (Rno int IDENTITY(1,1), CounterCode int, Counter varchar(50), PCounterCode int, PCounter varchar(50), Active char(1))
CREATE TABLE TagType (Rno int IDENTITY(1,1), TagTypeCode int, Type varchar(100), Active char(1), updated datetime, uptime varchar(10), upstaff varchar(50))
CREATE TABLE SizeMaster (SizeCode int, SizeName varchar(50), SizeValue decimal(10,2), Active char(1))
GO
INSERT INTO Code (CusCode, CustCardNo, SubCode) VALUES (1, 0, 0)
INSERT INTO CashCounter (CashCounterCode, CashCounter, Active, Node_Id, BranchCode, PaymentNo) VALUES ('C1', 'COUNTER 1', 'Y', '1', 1, 0)
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (1, 'GENERAL', 'Y')
INSERT INTO Scheme (SchemeCode, SchemeName, RecptNo, Active) VALUES (10, 'MONTHLY SAVINGS', 0, 'Y')
INSERT INTO Category (CategoryCode, CategoryName, Tax, Active) VALUES ('GEN', 'GENERAL', 0, 'Y')
-- Account 1: the cash account (ParamControl CASHCODE) and the fixed-wastage party of the charges form.
INSERT INTO Customer (CusCode, CusName, de) VALUES (1, 'FIXWASTAGE', 'N')
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CASHCODE', 1)
GO
USE CALRT2026
GO
CREATE TABLE AcHeadMaster (CusCode decimal(20,5), acgroup varchar(30), AcSubGroup varchar(100), AcSubLedGroup varchar(50), DealerSeal varchar(100),
  category varchar(50), De char(1), TnGstNo varchar(30), LicenceName1 varchar(100), LicenceName2 varchar(100), LicenceNo1 varchar(100),
  LicenceNo2 varchar(100), LicenceNo3 varchar(100), LicenceNo4 varchar(100), LicenceNo5 varchar(100), LicenceNo6 varchar(100),
  LocalOutState varchar(100), Branch int, Purity decimal(6,2), CreditDays int, chequeprintname varchar(100), Gst varchar(10), GstNo varchar(30),
  bankcode varchar(20), bankaccountno varchar(30), paymentmode char(1), baddebts char(1), updated datetime, uptime varchar(10), edi char(1))
CREATE TABLE Collection (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), TCusCode decimal(20,5), AgainstCusCode decimal(20,5), RDate datetime,
  BillDate datetime, BillNo varchar(60), BillType varchar(10), Flag varchar(10), BType varchar(10), Amount decimal(20,2), Discount decimal(20,2),
  Pieces decimal(12,3), Weight decimal(20,3), LessWeight decimal(20,3), NetWeight decimal(20,3), PureWeight decimal(20,3), ChqNo varchar(50),
  ChqDate datetime, Remarks varchar(500), OthRemrks varchar(200), SlipNo int, RefNo numeric(18,0), RecIssNo numeric(18,0), SerNo int,
  YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(20), Branch int, ProjectCode int, RecIss char(1), EntryPoint varchar(50),
  CashCounterReport char(1), OrderNo varchar(30), DelReason varchar(200), UpDated datetime, UpStaff int, UpTime varchar(20), Edi char(1),
  EdiStaff int, EdiDated datetime, EdiTime varchar(20), De char(1), DeStaff int, DeDated datetime, DeTime varchar(20), Transfered varchar(1),
  BckUp char(1), AuditDate datetime, AuditStaff int, AuditTime varchar(12))
CREATE TABLE CollTran (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), TCusCode decimal(20,5), RDate datetime, BillDate datetime,
  BillNo varchar(60), Flag varchar(10), BType varchar(10), BillType varchar(10), Amount decimal(20,2), Discount decimal(20,2), Pieces decimal(12,3),
  Weight decimal(20,3), LessWeight decimal(20,3), NetWeight decimal(20,3), PureWeight decimal(20,3), ChqNo varchar(50), ChqDate datetime,
  Remarks varchar(500), OthRemrks varchar(200), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Node_Id varchar(20),
  CashCounterCode varchar(20), Branch int, ProjectCode int, RecIss char(1), EntryPoint varchar(50), CashCounterReport char(1), AdjFlag char(1),
  PettyCash char(1), LineOrder int, UpDated datetime, UpStaff int, UpTime varchar(20), Edi char(1), EdiStaff int, EdiDated datetime,
  EdiTime varchar(20), De char(1), DeStaff int, DeDated datetime, DeTime varchar(20), Transfered varchar(1))
CREATE TABLE OutStanding (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), AgainstCusCode decimal(20,5), RDate datetime, BillDate datetime,
  DueDate datetime, BillNo varchar(60), BType varchar(10), Amount decimal(20,2), RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10),
  Remarks varchar(500), Remark1 varchar(100), ChqNo varchar(50), ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(20), Branch int,
  ProjectCode int, SubCode int, RecPay char(1), Flag varchar(10), EntryPoint varchar(50), RecIss char(1), updated datetime, upstaff int,
  uptime varchar(20), edi char(1), EdiStaff int, EdiTime varchar(20), de char(1), DeStaff int, dedated datetime, DeTime varchar(20),
  DelReason varchar(200), Transfered varchar(1), bckup char(1))
CREATE TABLE Sales (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), TCusCode decimal(20,5), RDate datetime, BillDate datetime, EstDate datetime,
  BillNo varchar(30), TagNo bigint, TagId varchar(50), Home char(1), Weight decimal(12,3), LessWeight decimal(12,3), NetWeight decimal(12,3),
  PureWeight decimal(12,3), Wastage decimal(12,3), Pieces decimal(10,1), Makcharge decimal(12,2), HM decimal(12,2), ProCode int, SubCode int,
  StoneLine int, SalesMan int, MCfix decimal(12,2), MCgm decimal(12,2), MCpcs decimal(12,2), MCper decimal(12,2), HMfix decimal(12,2),
  HMgm decimal(12,2), HMpcs decimal(12,2), HMper decimal(12,2), Wasfix decimal(12,2), Wasgm decimal(12,2), Waspcs decimal(12,2),
  Wasper decimal(12,2), StoneWt decimal(12,3), DiamondWt decimal(12,3), DiaWt decimal(12,3), StnWt decimal(12,3), DiaWtCt decimal(12,3),
  StnWtCt decimal(12,3), DiaWtGm decimal(12,3), StnWtGm decimal(12,3), StoneAmt decimal(12,2), DiamondAmt decimal(12,2), BillType varchar(2),
  OpenCloseSet varchar(10), Purity decimal(6,2), SalesCode int, STaxCode int, DealerTagID varchar(50), Remarks varchar(200),
  TagPieces decimal(10,1), TagGrsweight decimal(12,3), Tagnetweight decimal(12,3), TagDiaWt decimal(12,3), TagStnWt decimal(12,3),
  TagRateid int, TagDiamondAmt decimal(12,2), TagStoneAmt decimal(12,2), TagDiamondPcs int, TagStonePcs int, DiamondPcs int, StonePcs int,
  Maker int, Certificate varchar(50), PC int, MRP decimal(14,2), Free char(1), Discount decimal(14,2), AmtBeforeDisc decimal(14,2),
  TaxBeforeDisc decimal(14,2), TotalBeforeDisc decimal(14,2), Rate decimal(14,2), Others decimal(14,2), Amount decimal(14,2), TaxPer decimal(6,2),
  Tax decimal(14,2), Total decimal(14,2), Grate decimal(14,2), Srate decimal(14,2), OrderNo varchar(30), HomeDel char(1), SEstNo int,
  RefNo numeric(18,0), RecIssNo numeric(18,0), SerNo int, YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(20), Branch int,
  ProjectCode int, Metal char(1), RecIss char(1), EntryPoint varchar(30), UpStaff int, UpDated datetime, UpTime datetime, Edi char(1), De char(1),
  DelReason varchar(200), ReturnCash decimal(14,2), Transfered char(1), BCKUP char(1))
-- Bills on hold: the columns of Sales, as the cash report reads both with *.
CREATE TABLE SalesTmp (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), TCusCode decimal(20,5), RDate datetime, BillDate datetime, EstDate datetime,
  BillNo varchar(30), TagNo bigint, TagId varchar(50), Home char(1), Weight decimal(12,3), LessWeight decimal(12,3), NetWeight decimal(12,3),
  PureWeight decimal(12,3), Wastage decimal(12,3), Pieces decimal(10,1), Makcharge decimal(12,2), HM decimal(12,2), ProCode int, SubCode int,
  StoneLine int, SalesMan int, MCfix decimal(12,2), MCgm decimal(12,2), MCpcs decimal(12,2), MCper decimal(12,2), HMfix decimal(12,2),
  HMgm decimal(12,2), HMpcs decimal(12,2), HMper decimal(12,2), Wasfix decimal(12,2), Wasgm decimal(12,2), Waspcs decimal(12,2),
  Wasper decimal(12,2), StoneWt decimal(12,3), DiamondWt decimal(12,3), DiaWt decimal(12,3), StnWt decimal(12,3), DiaWtCt decimal(12,3),
  StnWtCt decimal(12,3), DiaWtGm decimal(12,3), StnWtGm decimal(12,3), StoneAmt decimal(12,2), DiamondAmt decimal(12,2), BillType varchar(2),
  OpenCloseSet varchar(10), Purity decimal(6,2), SalesCode int, STaxCode int, DealerTagID varchar(50), Remarks varchar(200),
  TagPieces decimal(10,1), TagGrsweight decimal(12,3), Tagnetweight decimal(12,3), TagDiaWt decimal(12,3), TagStnWt decimal(12,3),
  TagRateid int, TagDiamondAmt decimal(12,2), TagStoneAmt decimal(12,2), TagDiamondPcs int, TagStonePcs int, DiamondPcs int, StonePcs int,
  Maker int, Certificate varchar(50), PC int, MRP decimal(14,2), Free char(1), Discount decimal(14,2), AmtBeforeDisc decimal(14,2),
  TaxBeforeDisc decimal(14,2), TotalBeforeDisc decimal(14,2), Rate decimal(14,2), Others decimal(14,2), Amount decimal(14,2), TaxPer decimal(6,2),
  Tax decimal(14,2), Total decimal(14,2), Grate decimal(14,2), Srate decimal(14,2), OrderNo varchar(30), HomeDel char(1), SEstNo int,
  RefNo numeric(18,0), RecIssNo numeric(18,0), SerNo int, YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(20), Branch int,
  ProjectCode int, Metal char(1), RecIss char(1), EntryPoint varchar(30), UpStaff int, UpDated datetime, UpTime datetime, Edi char(1), De char(1),
  DelReason varchar(200), ReturnCash decimal(14,2), Transfered char(1), BCKUP char(1))
CREATE TABLE CustomerPoints (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode decimal(20,5), CustAgent char(1), RecIss char(1), Amount decimal(14,2),
  De char(1), YearControl varchar(10), Branch int, ProjectCode int, RDate datetime, BillDate datetime, updated datetime, uptime varchar(10), edi char(1))
CREATE TABLE InventoryTrans (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, SubCode int, EanCode varchar(50), MRP numeric(12,2), SalRate numeric(12,2),
  PurRate numeric(12,2), WholeSale1 numeric(12,2), WholeSale2 numeric(12,2), WholeSale3 numeric(12,2), WholeSale4 numeric(12,2),
  WholeSale5 numeric(12,2), Pieces numeric(12,3), RecIss char(1), de char(1), Remarks varchar(100), BType varchar(5), Node_Id varchar(20),
  Branch int, IntLineSet int, TranDate datetime, BillDate datetime, RecIssNo int, RefNo int, YearControl varchar(10), BillNo varchar(30),
  CashCounterCode varchar(20))
-- Savings postings (SavTran1, the savings forms' work copy, keeps the same columns).
CREATE TABLE SavTran (Rno int IDENTITY(1,1), SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3),
  UpDated datetime, SchemeCode int, CusCode decimal(20,5), RecIss char(1), de char(1))
-- Stock: tagged and untagged lots with their charges.
CREATE TABLE Taged (Rno int IDENTITY(1,1) PRIMARY KEY, TagId varchar(20), TagNo varchar(20), BType varchar(10), Remarks varchar(200), RDate datetime,
  De char(1), Pieces int, GrsWeight decimal(12,3), NetWeight decimal(12,3), LessWeight decimal(12,3), RateID decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255),
  HMPer numeric(12,2), HMFix numeric(12,2), HMPcs numeric(12,2), HMGm numeric(12,2), Edi char(1), EdiStaff varchar(20), EdiDated datetime,
  EdiTime varchar(10))
CREATE TABLE NonTaged (Rno int IDENTITY(1,1) PRIMARY KEY, TagId varchar(20), TagNo varchar(20), BType varchar(10), RDate datetime, De char(1),
  Pieces int, GrsWeight decimal(12,3), NetWeight decimal(12,3), LessWeight decimal(12,3), RateID decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255),
  RecIss char(1), BckUp char(1), HMPer numeric(12,2), HMFix numeric(12,2), HMPcs numeric(12,2), HMGm numeric(12,2), Edi char(1), EdiStaff varchar(20),
  EdiDated datetime, EdiTime varchar(10))
GO
