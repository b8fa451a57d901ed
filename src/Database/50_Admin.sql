-- Admin forms: conversions (and the older jewellery database JewelCare1 they read), pruning bills,
-- spreadsheet imports, collection lines, and the weighbridge's yearly database SRR82<year>.
USE CALRTMAIN
GO
-- BRn: a transfer flag for each branch n (a delete blanks one per row of Branch).
CREATE TABLE AreaLineMaster (AreaLineCode int, AreaLineName varchar(50), Area varchar(100), AreaCode varchar(20), Days int, WeekDayDate char(1),
  updated datetime, uptime varchar(10), upstaff varchar(50), de char(1), destaff varchar(50), detime varchar(10), Transfered char(1), BR1 char(1),
  BR2 char(1))
CREATE TABLE TaxMaster (TaxCode varchar(10), Percentage decimal(6,2))
-- The older systems' rows, copied here before a conversion runs.
CREATE TABLE RateTest (mid_item_code int, mid_eancode varchar(50), mid_max_rate decimal(12,2), mid_mrp decimal(12,2))
CREATE TABLE Inventory (InventoryCode int, description varchar(200), Shortdescription varchar(50), ProCode int, Category varchar(10),
  CategoryCode varchar(20), Tax varchar(10), Weight decimal(12,3), UOM varchar(10), BrandCode varchar(100), TagTypeCode int,
  SubCategoryCode varchar(100), departmentcode varchar(100), PDepartmentCode int, Subcode int)
CREATE TABLE Member (nricno varchar(30), MemberName varchar(100), Address1 varchar(200), Address2 varchar(200), Zipcode varchar(20),
  ResPhone varchar(30), Mobile varchar(30), Cuscode decimal(20,5))
CREATE TABLE Vendor (Vendorcode varchar(20), VendorName varchar(100), Address1 varchar(200), Address2 varchar(200), Phone varchar(30),
  MobileNo varchar(30), chequeprintname varchar(100), GST varchar(10), GstNo varchar(30), bankcode varchar(20), bankaccountno varchar(30),
  paymentmode varchar(10), Cuscode decimal(20,5))
CREATE TABLE NewCustomer (Mcm_Cust_Code varchar(20), Mcm_Cust_Name varchar(100), Mcm_Cust_Title varchar(20), Mcm_Cust_Addr1 varchar(200),
  Mcm_Cust_Addr2 varchar(200), Mcm_Addr3 varchar(200), Mcm_Place varchar(100), Mcm_Cust_Pin varchar(20), Mcm_Cust_Tel varchar(30),
  Cuscode decimal(20,5))
CREATE TABLE Privilege (Mlh_Cust_Code varchar(20), mlh_Amount decimal(12,2), TS datetime)
CREATE TABLE DBAreaCode (Ar_No varchar(20), Ar_name varchar(100))
GO
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('WEIGHTTRANSFERPORT', NULL, 'WEIGHBRIDGE')
GO
USE CALRT2026
GO
CREATE TABLE OpeningBal (CusCode decimal(20,5), Amount decimal(20,3), De char(1), RecIss char(1), Branch int, RDate datetime, Projectcode int)
CREATE TABLE SavMaster (CusCode decimal(20,5), SavNo int, SchemeCode int, Amount decimal(12,2), Jdate datetime, Closed char(1), de char(1))
CREATE TABLE SavTranL (SavNo int, SchemeCode int, CusCode decimal(20,5), RecIss char(1), Amount decimal(12,2), RecDate datetime, de char(1))
GO
-- The older jewellery billing database the jewellery-bill conversion reads (server dbserver.example,
-- which the README and .ci/run point at this machine).
CREATE DATABASE JewelCare1
GO
USE JewelCare1
GO
CREATE TABLE Sales (Sales_Code int, Purc_Code int, Bill_No int, Bill_Date datetime, Bill_Type char(1), fin_year varchar(5), Staff_Code int,
  cust_Code int, card_amount decimal(14,2), chit_amount decimal(14,2), cash_amount decimal(14,2), Discount decimal(14,2), cc_no varchar(30),
  cc_code varchar(30), Close_no int)
CREATE TABLE Sales_Det (Sales_Code int, Sno int, BarCode_Code varchar(30), Product_code int, Qty decimal(10,1), Gross_Weight decimal(12,3),
  Net_Weight decimal(12,3), hm_nos int, hm_charges decimal(14,2), pgm_mc decimal(14,2), Piece_mc decimal(14,2), fixed_wastage decimal(14,2),
  wastage_per decimal(14,2), Discount decimal(14,2), Amount decimal(14,2), Tax_amount decimal(14,2), Rate decimal(14,2), sales_Amount decimal(14,2),
  tax_per decimal(14,2), total_amount decimal(14,2))
CREATE TABLE Sales_Det3 (Sales_Code int, Sno int, Product_code int, Qty decimal(10,1), Gross_Weight decimal(12,3), Net_Weight decimal(12,3),
  pgm_mc decimal(14,2), Piece_mc decimal(14,2), fixed_wastage decimal(14,2), wastage_per decimal(14,2), Discount decimal(14,2),
  Amount decimal(14,2), Tax_amount decimal(14,2), Rate decimal(14,2), Sr_Amount decimal(14,2), tax_per decimal(14,2), total_amount decimal(14,2))
CREATE TABLE Purc_det (Purc_Code int, Sno int, stock_type_code int, Qty decimal(10,1), Weight decimal(12,3), Wastage decimal(12,3),
  Net_Weight decimal(12,3), Purity decimal(6,2), Rate decimal(14,2), Amount decimal(14,2), total_amount decimal(14,2))
GO
-- The weighbridge's weighings: company SRR82's database for the year, named in FrmWeightTransfer's code.
CREATE DATABASE SRR822026
GO
USE SRR822026
GO
CREATE TABLE VehicleWeightTrans (Rno int IDENTITY(1,1), RDate datetime, BillDate datetime, BillNo varchar(30), SubCode int, VehicleNo varchar(20),
  EmptyWeight decimal(18,3), EmptyDate datetime, LoadWeight decimal(18,3), LoadDate datetime, UpDated datetime, UpTime varchar(12),
  UpStaff int, RefNo numeric(18,0), RecIssNo numeric(18,0), YearControl varchar(10), Branch int, Node_Id varchar(20),
  CashCounterCode varchar(20), De char(1), Adjt char(1))
GO
