-- The cash forms: cash-counter report, branch cash transfer, branch-issue report viewer.
USE CALRTMAIN
GO
CREATE TABLE Flag (Flag varchar(5) NOT NULL PRIMARY KEY, FlagDetail varchar(50))
CREATE TABLE GiftCouponMaster (CouponCode varchar(20) NOT NULL PRIMARY KEY, GiftCode int)
GO
INSERT INTO Flag (Flag, FlagDetail) VALUES ('C', 'CASH')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('Q', 'CHEQUE')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('R', 'CARD')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('CR', 'CREDIT')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('PA', 'PAYMENT')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('RE', 'RECEIPT')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('VO', 'VOUCHER')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('LO', 'LOYALITY')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('LS', 'DISCOUNT')
INSERT INTO Flag (Flag, FlagDetail) VALUES ('OR', 'ORDER ADVANCE')
GO
USE CALRT2026
GO
CREATE TABLE CollectionTmp (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), TCusCode numeric(18,0), RDate datetime, BillDate datetime,
  BillNo varchar(30), Flag varchar(5), Amount decimal(14,2), Remarks varchar(200), RefNo numeric(18,0), RecIssNo numeric(18,0),
  YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(20), Branch int, RecIss char(1), EntryPoint varchar(50),
  CashCounterReport char(1), OrderNo varchar(30), DelReason varchar(200), UpDated datetime, UpStaff int, UpTime varchar(12), De char(1))
CREATE TABLE SalesReturn (Rno int IDENTITY(1,1) PRIMARY KEY, TCusCode numeric(18,0), RDate datetime, SubCode int, Pieces decimal(10,1),
  MRP decimal(14,2), Free char(1), Rate decimal(14,2), Amount decimal(14,2), Tax decimal(14,2), Total decimal(14,2), RefNo numeric(18,0),
  RecIssNo numeric(18,0), YearControl varchar(10), Node_Id varchar(20), CashCounterCode varchar(20), Branch int, RecIss char(1), UpStaff int, UpTime datetime, De char(1))
CREATE TABLE CardTrans (Rno int IDENTITY(1,1) PRIMARY KEY, RDate datetime, CardAmount decimal(14,2), Pieces decimal(10,1), Amount decimal(14,2),
  RecIss char(1), CashCounterCode varchar(20), Branch int, UpStaff int, De char(1))
CREATE TABLE DPurchase (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), RDate datetime, BillNo varchar(30), BillType varchar(5),
  InvoiceNo varchar(30), Flag varchar(5), TotalAmt decimal(14,2), RecIss char(1), CashCounterCode varchar(20), Branch int, UpStaff int, De char(1))
CREATE TABLE GiftCoupon (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), RDate datetime, CouponCode varchar(20), Amount decimal(14,2),
  RecIss char(1), RecIssNo numeric(18,0), Adjt char(1), CashCounterCode varchar(20), Branch int, UpStaff int, UpDated datetime,
  UpTime varchar(12), De char(1))
CREATE TABLE GiftTrans (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode numeric(18,0), TranDate datetime, SubCode int, Amount decimal(14,2),
  RecIss char(1), RecIssNo numeric(18,0), CashCounterCode varchar(20), Branch int, UpStaff int, UpDated datetime, UpTime varchar(12), De char(1))
CREATE TABLE BranchInventoryTrans (Rno int IDENTITY(1,1) PRIMARY KEY, TranDate datetime, Branch int, RecIss char(1), Recd char(1), De char(1))
-- The branch-issue report viewer's work tables, which the reports' callers fill.
CREATE TABLE SKBranchIssue (RDate datetime, Details varchar(100), Qty decimal(14,3), Amount decimal(14,2))
CREATE TABLE SKPR (RDate datetime, IntLineSet int, Details varchar(100), Qty decimal(14,3), Amount decimal(14,2))
CREATE TABLE SKIndBalView (IndentBranch int, IndentRecIssNo numeric(18,0), Details varchar(100), Qty decimal(14,3))
CREATE TABLE SKStkReps (ProName varchar(100), ProCode int, ItemName varchar(100), SubCode int, BatchNo varchar(30), Sno int, RDates datetime, Qty decimal(14,3))
CREATE TABLE SKJobCardRep (RDate datetime, Details varchar(100), Qty decimal(14,3))
CREATE TABLE SKJobCardRepIss (RDate datetime, Details varchar(100), Qty decimal(14,3))
CREATE TABLE SKLedAcRep (CusCode numeric(18,0), Sno int, RDate datetime, VchType varchar(10), VchNo varchar(20), Details varchar(100),
  Debit decimal(14,2), Credit decimal(14,2))
CREATE TABLE SKLedAcRepAll (AcName varchar(100), CusCode numeric(18,0), Sno int, RDate datetime, VchType varchar(10), VchNo varchar(20),
  Details varchar(100), Debit decimal(14,2), Credit decimal(14,2))
CREATE TABLE SKLedAcRepAllIndex (AcName varchar(100), CusCode numeric(18,0))
CREATE TABLE SKSavDAYBOOK (RDate datetime, Sno int, VchType varchar(10), VchNo varchar(20), Details varchar(100), Debit decimal(14,2), Credit decimal(14,2))
GO
