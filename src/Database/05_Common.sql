-- Tables that several groups of forms share: items, cash counters, customers, projects.
USE CALRTMAIN
GO
CREATE TABLE SubProduct (Rno int IDENTITY(1,1) PRIMARY KEY, SubCode int, SubProName varchar(50), SubProNameT nvarchar(100), SubShName varchar(10),
  ProCode int, Category varchar(20), DivisionCode int, PDepartmentCode int, PCounter int, TagType int, Metal varchar(10), Rate numeric(12,2),
  Pieces numeric(12,3), SOrder int, UOMCode int, Unit varchar(20), NoDaysReOrder int, DefaultWeight numeric(12,3), FIFOGP numeric(10,2),
  Stone char(1), Taged char(1), Active char(1), Sales char(1), SalesReturn char(1), Purchase char(1), PurchaseReturn char(1), RateEdit char(1),
  UnitEdit char(1), CustomerIncentive char(1), BulkRate char(1), SaleBillGenerate varchar(20), PurchaseBillGenerate varchar(20),
  SaleReturnBillGenerate varchar(20), PurchaseReturnBillGenerate varchar(20), ReceiptBillGenerate varchar(20), IssueBillGenerate varchar(20),
  SaleBillNo int, SaleReturnBillNo int, PurchaseBillNo int, PurchaseReturnBillNo int, ReceiptBillNo int, IssueBillNo int, SubName varchar(50),
  ProjectCode int, EanCode varchar(20), Transfered varchar(1), BR1 varchar(1))
CREATE TABLE CashCounter (CashCounterCode varchar(20) NOT NULL PRIMARY KEY, CashCounter varchar(50), Active char(1), Node_Id varchar(20),
  BranchCode int, PaymentNo numeric(18,0))
CREATE TABLE Customer (CusCode numeric(18,0) NOT NULL PRIMARY KEY, CusName varchar(100), DE char(1), Category varchar(30), SOF varchar(100),
  COF varchar(100), DoorNo varchar(100), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100), Area varchar(100), City varchar(100),
  Pincode varchar(10), Phone varchar(30), Cell varchar(30), PanNo varchar(20), TinNo varchar(20), BankName varchar(100), BankAcNo varchar(30),
  IFSCCode varchar(20), ContactPerson varchar(100), ContactPersonCell varchar(30))
CREATE TABLE Project (ProjectCode int NOT NULL PRIMARY KEY, ProjectName varchar(100), Active char(1))
GO
