-- The item masters (items, their product groups, price lines, units and lookups) and the weight-slab charges.
USE CALRTMAIN
GO
CREATE TABLE Product (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, ProName varchar(100), ShName varchar(100), SubPro char(1), Category varchar(20),
  DivisionCode int, PDepartmentCode int, PCounter int, Taged char(1), Tax char(1), Metal varchar(10), Active char(1), TagNo int, TagPre varchar(10),
  Purity numeric(10,3), DefaultWeight numeric(12,3), Pieces numeric(12,3), FIFOGP numeric(10,2), Stone char(1), SaleBillGenerate varchar(20),
  PurchaseBillGenerate varchar(20), SaleReturnBillGenerate varchar(20), PurchaseReturnBillGenerate varchar(20), ReceiptBillGenerate varchar(20),
  IssueBillGenerate varchar(20))
CREATE TABLE RateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, SubCode int, EanCode varchar(20), MRP numeric(12,2), SalRate numeric(12,2),
  PurRate numeric(12,2), WholeSale1 numeric(12,2), WholeSale2 numeric(12,2), WholeSale3 numeric(12,2), WholeSale4 numeric(12,2), WholeSale5 numeric(12,2),
  PerAmt char(1), MrpAmt numeric(12,3), MrpPer numeric(12,3), SalRateAmt numeric(12,3), SalRatePer numeric(12,3),
  WholeSale1Amt numeric(12,3), WholeSale2Amt numeric(12,3), WholeSale3Amt numeric(12,3), WholeSale4Amt numeric(12,3), WholeSale5Amt numeric(12,3),
  WholeSale1Per numeric(12,3), WholeSale2Per numeric(12,3), WholeSale3Per numeric(12,3), WholeSale4Per numeric(12,3), WholeSale5Per numeric(12,3),
  Active char(1), de char(1), Transfered varchar(1))
CREATE TABLE SubRateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, Active char(1), PerAmt char(1), MrpAmt numeric(12,3), MrpPer numeric(12,3),
  SalRateAmt numeric(12,3), SalRatePer numeric(12,3), WholeSale1Amt numeric(12,3), WholeSale2Amt numeric(12,3), WholeSale3Amt numeric(12,3),
  WholeSale4Amt numeric(12,3), WholeSale5Amt numeric(12,3), WholeSale1Per numeric(12,3), WholeSale2Per numeric(12,3), WholeSale3Per numeric(12,3),
  WholeSale4Per numeric(12,3), WholeSale5Per numeric(12,3))
CREATE TABLE UOMMaster (UOMCode int, UOM varchar(20), ProCode int, Active char(1), Updated datetime, UpTime varchar(10), UpStaff varchar(50))
CREATE TABLE Category (CategoryCode varchar(20), CategoryName varchar(50), Tax numeric(6,2), Active char(1))
CREATE TABLE Division (DivisionCode int, Division varchar(50), PDepartmentCode int, Active char(1))
CREATE TABLE PDepartment (PDepartmentCode int, PDepartment varchar(50), Active char(1))
CREATE TABLE PCounter (CounterCode int, Counter varchar(50), Active char(1))
CREATE TABLE TagType (TagTypeCode int, Type varchar(50), Active char(1))
CREATE TABLE Metal (MetalCode varchar(10), MetalName varchar(50))
CREATE TABLE LinkProduct (ProCode int, ProjectCode int, Active char(1))
CREATE TABLE Code (SubCode int)
CREATE TABLE VendorProduct (CusCode int, SubCode int, Active char(1))
CREATE TABLE SizeMaster (SizeCode int, SizeName varchar(50), Active char(1))
CREATE TABLE HMMCWastageS (Rno int IDENTITY(1,1) PRIMARY KEY, RefNo numeric(18,0), YearControl varchar(10), CusCode int, ProCode int, SubCode int,
  SizeCode int, TagType int, Branch int, FromWeight numeric(12,3), ToWeight numeric(12,3), RateMax numeric(12,2),
  WasFixMin numeric(12,3), WasGmMin numeric(12,3), WasPcsMin numeric(12,3), WasPerMin numeric(12,3),
  WasFixMax numeric(12,3), WasGmMax numeric(12,3), WasPcsMax numeric(12,3), WasPerMax numeric(12,3),
  MCFixMin numeric(12,2), MCGmMin numeric(12,2), MCPcsMin numeric(12,2), MCPerMin numeric(12,2),
  MCFixMax numeric(12,2), MCGmMax numeric(12,2), MCPcsMax numeric(12,2), MCPerMax numeric(12,2),
  HMFixMin numeric(12,2), HMGmMin numeric(12,2), HMPcsMin numeric(12,2), HMPerMin numeric(12,2),
  HMFixMax numeric(12,2), HMGmMax numeric(12,2), HMPcsMax numeric(12,2), HMPerMax numeric(12,2),
  Updated datetime, UpTime varchar(10), Edi char(1), EdiStaff varchar(20), EdiDated datetime, EdiTime varchar(10),
  de char(1), DeStaff varchar(20), DeDated datetime, DeTime varchar(10))
GO
INSERT INTO Code (SubCode) VALUES (0)
INSERT INTO Category (CategoryCode, CategoryName, Tax, Active) VALUES ('GEN', 'GENERAL', 0, 'Y')
INSERT INTO Customer (CusCode, CusName, de) VALUES (1, 'FIXWASTAGE', 'N')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('SUBPRODUCTWISEWASTAGE', NULL, 'N')
GO
USE CALRT2026
GO
CREATE TABLE InventoryTrans (Rno int IDENTITY(1,1) PRIMARY KEY, SubCode int, EanCode varchar(20), MRP numeric(12,2), Pieces numeric(12,3),
  RecIss char(1), de char(1))
CREATE TABLE Taged (Rno int IDENTITY(1,1) PRIMARY KEY, SubCode int, IDate datetime, HMPer numeric(12,2), HMFix numeric(12,2), HMPcs numeric(12,2),
  HMGm numeric(12,2), Edi char(1), EdiStaff varchar(20), EdiDated datetime, EdiTime varchar(10))
CREATE TABLE NonTaged (Rno int IDENTITY(1,1) PRIMARY KEY, SubCode int, RecIss char(1), HMPer numeric(12,2), HMFix numeric(12,2), HMPcs numeric(12,2),
  HMGm numeric(12,2), Edi char(1), EdiStaff varchar(20), EdiDated datetime, EdiTime varchar(10))
GO
