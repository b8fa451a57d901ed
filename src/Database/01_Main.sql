-- The company's main database (company code CALRT followed by MAIN): operators, parameters, branches.
CREATE DATABASE CALRTMAIN
GO
USE CALRTMAIN
GO
CREATE TABLE Operator (Oper_Code int NOT NULL PRIMARY KEY, OperName varchar(50), Oper_ShName varchar(20), OperPass varchar(50),
  Active char(1), de char(1), AUser char(1), OperLevel char(1), CusCode numeric(18,0), SK6 char(1), SK20 char(1))
CREATE TABLE ParamControl (ParamCode varchar(50) NOT NULL PRIMARY KEY, ParamLong numeric(18,0), ParamText varchar(250), ParamDouble float)
CREATE TABLE Params (Rno int IDENTITY(1,1) PRIMARY KEY, Code int, Area varchar(50), Pincode varchar(10), City varchar(50), District varchar(50),
  State varchar(50), Category varchar(50), Occupation varchar(50), Religion varchar(50), BloodGroup varchar(10), Member varchar(50),
  IssBranch varchar(50), Active char(1))
CREATE TABLE Branch (BranchCode int NOT NULL PRIMARY KEY, Branch varchar(50), Active char(1), de char(1), CompCode varchar(10), ServerName varchar(100))
GO
-- ADMIN's password (README) in the stored form that FrmConversion and the sign-in build from the keys typed.
INSERT INTO Operator (Oper_Code, OperName, Oper_ShName, OperPass, Active, AUser, OperLevel, SK6, SK20)
  VALUES (1, 'ADMIN', 'ADM', NCHAR(203) + NCHAR(206) + NCHAR(215) + NCHAR(211) + NCHAR(216), 'Y', 'Y', 'Y', 'Y', 'Y')
INSERT INTO Branch (BranchCode, Branch, Active) VALUES (1, 'MAIN BRANCH', 'Y')
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('DEFAULTBRANCHCODE', 1, NULL)
INSERT INTO ParamControl (ParamCode, ParamLong, ParamText) VALUES ('MULTYBRANCHCODE', NULL, '1')
GO
