-- The item forms' own tables: units, metals, project links, vendors' items and the weight-slab charges.
-- Items, products, price lines and their lookups are in 05_Common.sql.
USE CALRTMAIN
GO
CREATE TABLE UOMMaster (UOMCode int, UOM varchar(20), ProCode int, Active char(1), Updated datetime, UpTime varchar(10), UpStaff varchar(50))
CREATE TABLE Metal (MetalCode varchar(10), MetalName varchar(50))
CREATE TABLE LinkProduct (ProCode int, ProjectCode int, Active char(1))
CREATE TABLE VendorProduct (CusCode int, SubCode int, Active char(1))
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
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('SUBPRODUCTWISEWASTAGE', NULL, 'N')
GO
