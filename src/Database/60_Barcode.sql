-- Barcode print, discount master and the customer greetings (reportform): their tables and columns.
USE CALRTMAIN
GO
CREATE TABLE Category (CategoryCode int NOT NULL PRIMARY KEY, PTax decimal(6,2))
CREATE TABLE StockGroup (StockGroupCode int NOT NULL PRIMARY KEY, StockGroup varchar(50), Active char(1))
CREATE TABLE PCounter (PCounterCode int NOT NULL PRIMARY KEY, PCounter varchar(50), Active char(1))
CREATE TABLE ProductGroup (ProductGroupCode int NOT NULL PRIMARY KEY, ProductGroup varchar(50), StockGroupCode int, Active char(1))
CREATE TABLE Product (ProCode int NOT NULL PRIMARY KEY, ProName varchar(100), Category int, ProductGroupCode int, StockGroupCode int,
  PCounterCode int, Active char(1))
CREATE TABLE SubProduct (SubCode int NOT NULL PRIMARY KEY, ProCode int, SubProName varchar(100), EanCode varchar(30), TagType int, CusCode int,
  Active char(1))
CREATE TABLE RateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, SubCode int, EanCode varchar(30), MRP decimal(12,2), SalRate decimal(12,2),
  Active char(1), PerAmt varchar(5), MrpAmt decimal(12,2), MrpPer decimal(6,2), SalRateAmt decimal(12,2), SalRatePer decimal(6,2),
  WholeSale1Amt decimal(12,2), WholeSale1Per decimal(6,2), WholeSale2Amt decimal(12,2), WholeSale2Per decimal(6,2), WholeSale3Amt decimal(12,2),
  WholeSale3Per decimal(6,2), WholeSale4Amt decimal(12,2), WholeSale4Per decimal(6,2), WholeSale5Amt decimal(12,2), WholeSale5Per decimal(6,2))
CREATE TABLE SubRateMaster (Rno int IDENTITY(1,1) PRIMARY KEY, ProCode int, PerAmt varchar(5), MrpAmt decimal(12,2), MrpPer decimal(6,2),
  SalRateAmt decimal(12,2), SalRatePer decimal(6,2), WholeSale1Amt decimal(12,2), WholeSale1Per decimal(6,2), WholeSale2Amt decimal(12,2),
  WholeSale2Per decimal(6,2), WholeSale3Amt decimal(12,2), WholeSale3Per decimal(6,2), WholeSale4Amt decimal(12,2), WholeSale4Per decimal(6,2),
  WholeSale5Amt decimal(12,2), WholeSale5Per decimal(6,2))
CREATE TABLE SizeMaster (SizeCode int NOT NULL PRIMARY KEY, SizeName varchar(50), SizeValue decimal(10,2), Active char(1))
CREATE TABLE TagType (TagTypeCode int NOT NULL PRIMARY KEY, Type varchar(50), Active char(1))
CREATE TABLE DesignMaster (DesignCode int NOT NULL PRIMARY KEY, DesignName varchar(50), Active char(1))
CREATE TABLE StyleMaster (StyleCode int NOT NULL PRIMARY KEY, StyleName varchar(50), Active char(1))
CREATE TABLE ColourMaster (ColourCode int NOT NULL PRIMARY KEY, ColourName varchar(50), Active char(1))
CREATE TABLE RangeMaster (RangeValue decimal(10,2), FromWeight decimal(12,3), ToWeight decimal(12,3), Active char(1))
CREATE TABLE DiscMaster (Rno int IDENTITY(1,1) PRIMARY KEY, RefNo int, YearControl varchar(20), FromWeight decimal(12,3), ToWeight decimal(12,3),
  DiscFlag varchar(5), Discount decimal(12,2), ProCode int, SubCode int, MinPcs int, MinWt decimal(12,3), MaxPcs int, MaxWt decimal(12,3),
  MinDPcs int, MinDwt decimal(12,3), MaxDPcs int, MaxDwt decimal(12,3), MinAmt decimal(12,2), MaxAmt decimal(12,2), Smith decimal(12,2),
  Ranges decimal(10,2), Branch int, CRDRCode int, SizeCode int, TagType int, DesignCode int, StyleCode int, ColourCode int, updated datetime,
  uptime varchar(10), edi char(1), de char(1), destaff varchar(50), dedated datetime, detime varchar(10))
CREATE TABLE Customer (CusCode int NOT NULL PRIMARY KEY, CusName varchar(100), Salutation varchar(10), Sof varchar(100), Cof varchar(100),
  DoorNo varchar(30), Add1 varchar(100), Add2 varchar(100), Add3 varchar(100), Area varchar(50), City varchar(50), Pincode varchar(10),
  Phone varchar(30), Cell varchar(30), Email varchar(200), Category varchar(50), de char(1))
CREATE TABLE CustomerDetails (Rno int NOT NULL PRIMARY KEY, CusCode int, PersonName varchar(100), Person varchar(50), DateOfBirth datetime,
  WeddingDate datetime, de char(1))
GO
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('BIRTHDAYMESSAGE', 'Wishing you a very happy birthday from all of us.')
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('WEDDINGDAYMESSAGE', 'Warm wishes on your wedding anniversary from all of us.')
-- The greetings' sender: an account of the SMTP stand-in (stubs/SmtpServer), not a real mailbox.
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('EMAIL_ID', 'greetings@calritec.test')
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('EMAIL_PASSWORD', 'StandIn-Mail-26')
GO
USE CALRT2026
GO
ALTER TABLE BControl ADD ReOrderNo numeric(18,0), YearControl varchar(20)
CREATE TABLE Taged (TagId varchar(20), TagNo varchar(20), BType varchar(10), Remarks varchar(200), RDate datetime, De char(1), Pieces int,
  GrsWeight decimal(12,3), NetWeight decimal(12,3), LessWeight decimal(12,3), RateID decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255))
CREATE TABLE NonTaged (TagId varchar(20), TagNo varchar(20), BType varchar(10), RDate datetime, De char(1), Pieces int, GrsWeight decimal(12,3),
  NetWeight decimal(12,3), LessWeight decimal(12,3), RateID decimal(12,2), OpenCloseSet varchar(10), OrderRepairNo varchar(20), IDate datetime,
  LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255), RecIss char(1), BckUp char(1))
CREATE TABLE TagStone (TagId varchar(20), TagNo varchar(20), BType varchar(10), Remarks varchar(200), RDate datetime, De char(1), DiaStone char(1),
  DiaStnWtCt decimal(12,3), DiaStnWtGm decimal(12,3), DiaStnWt decimal(12,3), Pieces int, Amount decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255))
CREATE TABLE NonTagStone (TagId varchar(20), TagNo varchar(20), BType varchar(10), RDate datetime, De char(1), DiaStone char(1),
  DiaStnWtCt decimal(12,3), DiaStnWtGm decimal(12,3), DiaStnWt decimal(12,3), Pieces int, Amount decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255),
  RecIss char(1), BckUp char(1))
GO
