-- Barcode print, discount master and the customer greetings (reportform): their tables and columns.
USE CALRTMAIN
GO
CREATE TABLE StockGroup (StockGroupCode int NOT NULL PRIMARY KEY, StockGroup varchar(50), Active char(1))
CREATE TABLE ProductGroup (ProductGroupCode int NOT NULL PRIMARY KEY, ProductGroup varchar(50), StockGroupCode int, Active char(1))
CREATE TABLE DesignMaster (DesignCode int NOT NULL PRIMARY KEY, DesignName varchar(50), Active char(1))
CREATE TABLE StyleMaster (StyleCode int NOT NULL PRIMARY KEY, StyleName varchar(50), Active char(1))
CREATE TABLE ColourMaster (ColourCode int NOT NULL PRIMARY KEY, ColourName varchar(50), Active char(1))
CREATE TABLE RangeMaster (RangeValue decimal(10,2), FromWeight decimal(12,3), ToWeight decimal(12,3), Active char(1))
CREATE TABLE DiscMaster (Rno int IDENTITY(1,1) PRIMARY KEY, RefNo int, YearControl varchar(20), FromWeight decimal(12,3), ToWeight decimal(12,3),
  DiscFlag varchar(5), Discount decimal(12,2), ProCode int, SubCode int, MinPcs int, MinWt decimal(12,3), MaxPcs int, MaxWt decimal(12,3),
  MinDPcs int, MinDwt decimal(12,3), MaxDPcs int, MaxDwt decimal(12,3), MinAmt decimal(12,2), MaxAmt decimal(12,2), Smith decimal(12,2),
  Ranges decimal(10,2), Branch int, CRDRCode int, SizeCode int, TagType int, DesignCode int, StyleCode int, ColourCode int, updated datetime,
  uptime varchar(10), edi char(1), de char(1), destaff varchar(50), dedated datetime, detime varchar(10))
GO
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('BIRTHDAYMESSAGE', 'Wishing you a very happy birthday from all of us.')
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('WEDDINGDAYMESSAGE', 'Warm wishes on your wedding anniversary from all of us.')
-- The greetings' sender: an account of the SMTP stand-in (stubs/SmtpServer), not a real mailbox.
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('EMAIL_ID', 'greetings@calritec.test')
INSERT INTO ParamControl (ParamCode, ParamText) VALUES ('EMAIL_PASSWORD', 'StandIn-Mail-26')
GO
USE CALRT2026
GO
CREATE TABLE TagStone (TagId varchar(20), TagNo varchar(20), BType varchar(10), Remarks varchar(200), RDate datetime, De char(1), DiaStone char(1),
  DiaStnWtCt decimal(12,3), DiaStnWtGm decimal(12,3), DiaStnWt decimal(12,3), Pieces int, Amount decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255))
CREATE TABLE NonTagStone (TagId varchar(20), TagNo varchar(20), BType varchar(10), RDate datetime, De char(1), DiaStone char(1),
  DiaStnWtCt decimal(12,3), DiaStnWtGm decimal(12,3), DiaStnWt decimal(12,3), Pieces int, Amount decimal(12,2), OpenCloseSet varchar(10),
  OrderRepairNo varchar(20), IDate datetime, LotNo varchar(20), ProCode int, SubCode int, TagType int, SizeCode int, Branch int, PictPath varchar(255),
  RecIss char(1), BckUp char(1))
GO
