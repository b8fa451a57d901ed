-- The customer forms' tables: customers and their family dates, the code counters, area master,
-- schemes, loyalty cards and cash counters (main database); proposals, points and remarks (year).
USE CALRTMAIN
GO
CREATE TABLE Customer (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode int NOT NULL UNIQUE, CusName varchar(100), Salutation varchar(20), Sof varchar(100),
  Cof varchar(100), CboSof varchar(10), SalutationSof varchar(20), DoorNo varchar(50), Add1 varchar(150), Add2 varchar(150), Add3 varchar(150),
  Area varchar(100), City varchar(100), State varchar(50), District varchar(100), Taluca varchar(100), Pincode varchar(10), Phone varchar(50),
  Cell varchar(20), WhatsappNo varchar(20), Email varchar(100), AadharNo varchar(20), GSTNos varchar(20), PanNo varchar(20), Category varchar(50),
  Religion varchar(50), AgentCode int, AreaCode int, BadDebts varchar(1), BadDebtsReason varchar(200), AlreadyCust varchar(1), CategoryS varchar(5),
  FollowUp varchar(20), StatusC varchar(5), RemainderDate datetime, Remarks1 varchar(100), Staff varchar(50), CreatedTime datetime,
  LastEntryDate datetime, Updated datetime, UpStaff int, UpTime varchar(10), Edi varchar(1), Edidated datetime, EdiTime varchar(10), EdiStaff int,
  De varchar(1), DeDated datetime, DeTime varchar(10), DeStaff int, Transfered varchar(10), BckUp varchar(10), Sms varchar(1), CreditAllow varchar(1),
  CreditDays int, Branch int, MemberNo varchar(30), MemberEmployeeNo varchar(30), MemberClass varchar(50), MemberOrganisation varchar(100),
  MemberDepositAmt numeric(18,2), MemberJDate datetime, WholeSaleRate int, Oper_ShName varchar(50))
CREATE TABLE CustomerDetails (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode int, Person varchar(30), SalutationD varchar(20), PersonName varchar(100),
  DateOfBirth datetime, WeddingDate datetime, Occupation varchar(50), Profile varchar(30), BloodGroup varchar(10), Branch int, Updated datetime,
  UpStaff int, UpTime varchar(10), Edi varchar(1), De varchar(1), Transfered varchar(10), BckUp varchar(10), DeDated datetime, DeTime varchar(10), DeStaff int)
CREATE TABLE Code (CusCode int, CustCardNo int)
CREATE TABLE AreaMaster (AreaCode int NOT NULL PRIMARY KEY, AreaName varchar(100), Active varchar(1))
CREATE TABLE Scheme (SchemeCode int NOT NULL PRIMARY KEY, SchemeName varchar(100), Active varchar(1), NewSavAllow varchar(1))
CREATE TABLE CustCard (Rno int IDENTITY(1,1) PRIMARY KEY, CardNo varchar(20), IntCardNo varchar(20), IDate datetime, RDate datetime, CusCode int, Branch int,
  Updated datetime, UpStaff int, UpTime varchar(10), Edi varchar(1), Edidated datetime, EdiStaff int, EdiTime varchar(10), De varchar(1))
CREATE TABLE CashCounter (CashCounterCode int NOT NULL PRIMARY KEY, CashCounter varchar(50), BranchCode int, Node_Id varchar(50), Active varchar(1))
CREATE TABLE Project (ProjectCode int NOT NULL PRIMARY KEY, ProjectName varchar(50), Active varchar(1))
GO
-- The cards as the forms read them: each card with its customer's name.
CREATE VIEW CustCardMaster AS SELECT C.*, (SELECT TOP 1 CusName FROM Customer WHERE CusCode = C.CusCode) CusName FROM CustCard C
GO
INSERT INTO Code (CusCode, CustCardNo) VALUES (0, 0)
INSERT INTO CashCounter (CashCounterCode, CashCounter, BranchCode, Node_Id, Active) VALUES (1, 'COUNTER 1', 1, '1', 'Y')
INSERT INTO Params (State, Active) VALUES ('TAMIL NADU', 'Y')
INSERT INTO Params (Member, Active) VALUES ('PERSON', 'Y'), ('SPOUSE', 'Y'), ('SON', 'Y'), ('DAUGHTER', 'Y')
GO
USE CALRT2026
GO
CREATE TABLE SavProPosed (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode int, Amount numeric(18,2), SchemeCode int, DueDate datetime, Updated datetime,
  UpStaff int, Node_ID varchar(50), Remarks varchar(200), UpTime varchar(10), Edi varchar(1), De varchar(1), Branch int)
CREATE TABLE CustomerPoints (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode int, CustAgent varchar(1), RecIss varchar(1), Amount numeric(18,2), De varchar(1))
-- Column order matters: the remarks grid shows and sizes its columns by position.
CREATE TABLE CustomerSuggestion (Rno int IDENTITY(1,1) PRIMARY KEY, EntryCode int, Branch int, CusCode int, SubCode int, CusName varchar(100),
  Cell varchar(20), SubProName varchar(100), Pieces numeric(18,3), EntryDate datetime, BillNo varchar(30), BillDate datetime, Remarks varchar(500),
  DueDate datetime, NoDays int, Active varchar(1), Updated datetime, UpStaff int, UpTime varchar(10), Edi varchar(1), De varchar(1),
  DelReason varchar(200), DeStaff int, DeDated datetime, DeTime varchar(10))
GO
