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
GO
USE CALRT2026
GO
CREATE TABLE SavTran (Rno int IDENTITY(1,1), SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3), UpDated datetime)
CREATE TABLE SavTran1 (SavNo varchar(20), RecDate datetime, RecIssNo int, RefNo numeric(18,0), No_Ins int, Amount decimal(20,2),
  Node_ID varchar(20), CashCounterCode varchar(20), UpStaff int, GRate decimal(20,2), SRate decimal(20,2), Rate decimal(20,2), Weight decimal(20,3), UpDated datetime)
GO
