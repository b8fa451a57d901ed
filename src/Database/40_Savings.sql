-- Savings and receipt forms (festival receipts, harvest issues, savings postings, savings recovery):
-- their tables and the rows they need to work.
USE CALRTMAIN
GO
CREATE TABLE Customer (CusCode numeric(18,0) NOT NULL PRIMARY KEY, CusName varchar(100), EmployeeNo varchar(30), sof varchar(100), cof varchar(100),
  DoorNo varchar(50), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100), Area varchar(100), City varchar(100), PinCode varchar(10),
  Phone varchar(50), Cell varchar(50), Category varchar(50), de char(1), Transfered varchar(1), LastVisitTime datetime)
CREATE TABLE Code (CusCode numeric(18,0))
CREATE TABLE CashCounter (CashCounterCode varchar(20) NOT NULL PRIMARY KEY, CashCounter varchar(100), Node_Id varchar(20), Active char(1))
CREATE TABLE Project (ProjectCode int NOT NULL PRIMARY KEY, ProjectName varchar(100), Active char(1))
CREATE TABLE BankMaster (BankName varchar(100), BankAcCode numeric(18,0), Active char(1))
CREATE TABLE FunctionMaster (FunctionCode int NOT NULL PRIMARY KEY, FunctionName varchar(100), AccountCode numeric(18,0), Active char(1), de char(1))
CREATE TABLE SubProduct (SubCode int NOT NULL PRIMARY KEY, SubProName varchar(200), ProCode int)
CREATE TABLE Scheme (SchemeCode int NOT NULL PRIMARY KEY, SchemeName varchar(100), RecptNo int, Active char(1), NewSavAllow char(1))
CREATE TABLE BullionRate (RDate datetime NOT NULL, Metal char(1) NOT NULL, Purity decimal(10,3) NOT NULL, Rate decimal(20,2))
CREATE TABLE SmsTable (Rno int IDENTITY(1,1), Message varchar(1000), InsertDate datetime, CusCode numeric(18,0), Mobile varchar(50))
GO
INSERT INTO Code (CusCode) VALUES (0)
INSERT INTO CashCounter (CashCounterCode, CashCounter, Node_Id, Active) VALUES ('1', 'MAIN COUNTER', '1', 'Y')
INSERT INTO Project (ProjectCode, ProjectName, Active) VALUES (1, 'GENERAL', 'Y')
INSERT INTO Scheme (SchemeCode, SchemeName, RecptNo, Active) VALUES (10, 'MONTHLY SAVINGS', 0, 'Y')
INSERT INTO ParamControl (ParamCode, ParamDouble) VALUES ('SAVINGGOLDRATEPURITY', 91.6)
INSERT INTO ParamControl (ParamCode, ParamDouble) VALUES ('SAVINGSILVERRATEPURITY', 100)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('CASHCODE', 1)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('DISCOUNTCODE', 2)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('HARVESTSALES', 3)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('HARVESTDUES', 4)
GO
USE CALRT2026
GO
CREATE TABLE SavTran (Rno int IDENTITY(1,1), SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3), UpDated datetime)
CREATE TABLE SavTran1 (SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3), UpDated datetime)
GO
-- Posted rows share these columns: the account, the bill, the amounts, who and where, edits and deletions.
CREATE TABLE Collection (CusCode numeric(18,0), TCusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(60),
  BType varchar(10), Pieces int, Weight decimal(20,3), LessWeight decimal(20,3), NetWeight decimal(20,3), PureWeight decimal(20,3), Amount decimal(20,2),
  Discount decimal(20,2), Flag varchar(10), RefNo numeric(18,0), RecIssNo bigint, YearControl varchar(10), Remarks varchar(500), ChqNo varchar(50), ChqDate datetime,
  Node_Id varchar(20), CashCounterCode varchar(20), Branch int, ProjectCode int, EntryPoint varchar(50), RecIss char(1), CashCounterReport char(1),
  updated datetime, upstaff int, uptime varchar(20), edi char(1), EdiStaff int, EdiTime varchar(20), de char(1), DeStaff int, dedated datetime,
  DeTime varchar(20), DelReason varchar(200), Transfered varchar(1), bckup char(1))
CREATE TABLE MemberTrans (Rno int IDENTITY(1,1), CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(60),
  BillTypes varchar(10), BType varchar(10), Amount decimal(20,2), Discount decimal(20,2), TDS decimal(20,2), Others decimal(20,2), OthersAcCode numeric(18,0),
  RefNo numeric(18,0), RecIssNo bigint, YearControl varchar(10), Remarks varchar(500), Remark1 varchar(100), InvoiceNo varchar(50), ChqNo varchar(50),
  ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(20), Branch int, ProjectCode int, FestivalCode int, RecPay char(1), Flag varchar(10),
  EntryPoint varchar(50), RecIss char(1), updated datetime, upstaff int, uptime varchar(20), edi char(1), de char(1), DeStaff int, dedated datetime,
  DeTime varchar(20), DelReason varchar(200), Transfered varchar(1))
CREATE TABLE OutStanding (CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, DueDate datetime, BillNo varchar(60),
  BType varchar(10), Amount decimal(20,2), RefNo numeric(18,0), RecIssNo bigint, YearControl varchar(10), Remarks varchar(500), Remark1 varchar(100),
  ChqNo varchar(50), ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(20), Branch int, ProjectCode int, SubCode int, RecPay char(1), Flag varchar(10),
  EntryPoint varchar(50), RecIss char(1), updated datetime, upstaff int, uptime varchar(20), edi char(1), EdiStaff int, EdiTime varchar(20), de char(1),
  DeStaff int, dedated datetime, DeTime varchar(20), DelReason varchar(200), Transfered varchar(1), bckup char(1))
CREATE TABLE CollTran (CusCode numeric(18,0), TCusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(60), BType varchar(10), BillType varchar(10),
  Pieces int, Weight decimal(20,3), LessWeight decimal(20,3), NetWeight decimal(20,3), PureWeight decimal(20,3), Amount decimal(20,2), Discount decimal(20,2),
  Flag varchar(10), RefNo numeric(18,0), RecIssNo bigint, YearControl varchar(10), Remarks varchar(500), ChqNo varchar(50), ChqDate datetime, Node_Id varchar(20),
  CashCounterCode varchar(20), Branch int, ProjectCode int, AdjFlag char(1), PettyCash char(1), LineOrder int, EntryPoint varchar(50), RecIss char(1),
  updated datetime, upstaff int, uptime varchar(20), edi char(1), de char(1))
CREATE TABLE BillControl (BillType varchar(50), BillNo bigint, EntryDate datetime, LUpDated datetime, LUpTime varchar(30))
CREATE TABLE AcHeadMaster (CusCode numeric(18,0), DealerSeal varchar(100), AcSubGroup varchar(50), de char(1))
ALTER TABLE BControl ADD YearControl varchar(10)
GO
UPDATE BControl SET YearControl = '2627'
GO
