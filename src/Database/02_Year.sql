-- The year's transaction database (company code CALRT followed by the year): the counters.
CREATE DATABASE CALRT2026
GO
USE CALRT2026
GO
CREATE TABLE BControl (RefNo numeric(18,0), Lok char(1), YearControl varchar(10), CRecNo numeric(18,0), CPayNo numeric(18,0), DCEmptyNo numeric(18,0),
  ReOrderNo numeric(18,0))
GO
INSERT INTO BControl (RefNo, Lok, YearControl) VALUES (0, 'N', '2627')
GO
