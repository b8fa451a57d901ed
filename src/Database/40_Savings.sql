-- Savings and receipt forms (festival receipts, harvest issues, savings postings, savings recovery):
-- their tables and the rows they need to work.
USE CALRTMAIN
GO
CREATE TABLE BankMaster (BankName varchar(100), BankAcCode numeric(18,0), Active char(1))
CREATE TABLE FunctionMaster (FunctionCode int NOT NULL PRIMARY KEY, FunctionName varchar(100), AccountCode numeric(18,0), Active char(1), de char(1))
CREATE TABLE BullionRate (RDate datetime NOT NULL, Metal char(1) NOT NULL, Purity decimal(10,3) NOT NULL, Rate decimal(20,2))
CREATE TABLE SmsTable (Rno int IDENTITY(1,1), Message varchar(1000), InsertDate datetime, CusCode numeric(18,0), Mobile varchar(50))
GO
INSERT INTO ParamControl (ParamCode, ParamDouble) VALUES ('SAVINGGOLDRATEPURITY', 91.6)
INSERT INTO ParamControl (ParamCode, ParamDouble) VALUES ('SAVINGSILVERRATEPURITY', 100)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('DISCOUNTCODE', 2)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('HARVESTSALES', 3)
INSERT INTO ParamControl (ParamCode, ParamLong) VALUES ('HARVESTDUES', 4)
GO
USE CALRT2026
GO
-- The savings postings' work copy: SavTran's columns (05_Common.sql), which the import copies by name.
CREATE TABLE SavTran1 (SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3), UpDated datetime,
  SchemeCode int, CusCode decimal(20,5), RecIss char(1), de char(1))
GO
-- Members' postings: the account, the bill, the amounts, who and where, edits and deletions.
CREATE TABLE MemberTrans (Rno int IDENTITY(1,1), CusCode numeric(18,0), AgainstCusCode numeric(18,0), RDate datetime, BillDate datetime, BillNo varchar(60),
  BillTypes varchar(10), BType varchar(10), Amount decimal(20,2), Discount decimal(20,2), TDS decimal(20,2), Others decimal(20,2), OthersAcCode numeric(18,0),
  RefNo numeric(18,0), RecIssNo bigint, YearControl varchar(10), Remarks varchar(500), Remark1 varchar(100), InvoiceNo varchar(50), ChqNo varchar(50),
  ChqDate datetime, Node_Id varchar(20), CashCounterCode varchar(20), Branch int, ProjectCode int, FestivalCode int, RecPay char(1), Flag varchar(10),
  EntryPoint varchar(50), RecIss char(1), updated datetime, upstaff int, uptime varchar(20), edi char(1), de char(1), DeStaff int, dedated datetime,
  DeTime varchar(20), DelReason varchar(200), Transfered varchar(1))
CREATE TABLE BillControl (BillType varchar(50), BillNo bigint, EntryDate datetime, LUpDated datetime, LUpTime varchar(30))
GO
