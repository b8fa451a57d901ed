-- The customer forms' own tables: loyalty cards (main database); savings proposals and remarks (year).
-- Customers, their family dates, the counters, areas and schemes are in 05_Common.sql.
USE CALRTMAIN
GO
CREATE TABLE CustCard (Rno int IDENTITY(1,1) PRIMARY KEY, CardNo varchar(20), IntCardNo varchar(20), IDate datetime, RDate datetime, CusCode int, Branch int,
  Updated datetime, UpStaff int, UpTime varchar(10), Edi varchar(1), Edidated datetime, EdiStaff int, EdiTime varchar(10), De varchar(1))
GO
-- The cards as the forms read them: each card with its customer's name.
CREATE VIEW CustCardMaster AS SELECT C.*, (SELECT TOP 1 CusName FROM Customer WHERE CusCode = C.CusCode) CusName FROM CustCard C
GO
INSERT INTO Params (State, Active) VALUES ('TAMIL NADU', 'Y')
INSERT INTO Params (Member, Active) VALUES ('PERSON', 'Y'), ('SPOUSE', 'Y'), ('SON', 'Y'), ('DAUGHTER', 'Y')
GO
USE CALRT2026
GO
CREATE TABLE SavProPosed (Rno int IDENTITY(1,1) PRIMARY KEY, CusCode int, Amount numeric(18,2), SchemeCode int, DueDate datetime, Updated datetime,
  UpStaff int, Node_ID varchar(50), Remarks varchar(200), UpTime varchar(10), Edi varchar(1), De varchar(1), Branch int)
-- Column order matters: the remarks grid shows and sizes its columns by position.
CREATE TABLE CustomerSuggestion (Rno int IDENTITY(1,1) PRIMARY KEY, EntryCode int, Branch int, CusCode int, SubCode int, CusName varchar(100),
  Cell varchar(20), SubProName varchar(100), Pieces numeric(18,3), EntryDate datetime, BillNo varchar(30), BillDate datetime, Remarks varchar(500),
  DueDate datetime, NoDays int, Active varchar(1), Updated datetime, UpStaff int, UpTime varchar(10), Edi varchar(1), De varchar(1),
  DelReason varchar(200), DeStaff int, DeDated datetime, DeTime varchar(10))
GO
