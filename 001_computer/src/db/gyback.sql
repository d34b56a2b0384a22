-- Database of server gyback (transaction back; posadmin in the code), PostgreSQL SQL for the SQL Server
-- stand-in (stubs/sqlserver): owner shop is the schema shop (see gyfront.sql).
CREATE SCHEMA IF NOT EXISTS shop;

-- Members (w_tabtest, w_test): cards with sex (M/W) and phone, spending per counter (DEPTNO) and work date (yyyymmdd).
CREATE TABLE shop.VIPCARD (VIPCARDNO varchar(20) PRIMARY KEY, VIPNAME varchar(20), SEX char(1), HOMETEL varchar(20));
CREATE TABLE shop.VIPCONSHIST (VIPCARDNO varchar(20), WORKDATE int, DEPTNO varchar(4), CALMNY numeric(12,2));
-- Points earned per card and work date (w_test sums 2008's).
CREATE TABLE shop.VIPSCORE (VIPCARDNO varchar(20), WORKDATE int, NORSCORE numeric(12,2));
