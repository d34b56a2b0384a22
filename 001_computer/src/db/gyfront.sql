-- Database of server gyfront (transaction front; posadmin in the code), PostgreSQL SQL for the SQL Server
-- stand-in (stubs/sqlserver): owner shop is the schema shop, and a login shop reaches shop's tables and
-- procedures without the owner (search_path shop, public). A procedure is a function (Translator.cs).
CREATE SCHEMA IF NOT EXISTS shop;

-- Row '01' holds the database password: 3-digit groups and one last character (f_get_dbpass_new).
CREATE TABLE shop.SYSTEMINFO (SYSTEMNO varchar(2) PRIMARY KEY, LOGPASS varchar(400) NOT NULL);
-- The users: PSWKEY is ENCR_PASSWD of the password; DEPNO 168 is the computer department.
CREATE TABLE shop.EMP (EMPNO varchar(10) PRIMARY KEY, PSWKEY varchar(64), EMPNAME varchar(20), DEPNO varchar(10));

INSERT INTO shop.SYSTEMINFO VALUES ('01', '000000000A');

-- ENCR_PASSWD @psw, @encrpsw OUTPUT: the encrypted password as a result row (here an md5 hex).
CREATE FUNCTION shop.encr_passwd(psw varchar, encrpsw varchar) RETURNS varchar LANGUAGE sql AS $$ SELECT md5(psw) $$;

-- Goods, sub-classes and discounts (dw_goods_vipscore, dw_subdisc, w_pp_sub, w_subcls_date, w_vdgddetl_sub).
-- DELCD 'Y' marks a deleted row; VIPSCORE is the goods' member-points coefficient (NULL: none).
CREATE TABLE shop.GOODS (GDNO varchar(13) PRIMARY KEY, GDNAME varchar(40), SUBCLSNO varchar(8), DELCD char(1) NOT NULL DEFAULT 'N', VIPSCORE numeric(8,2));
-- PFLAG 'Y': the principal sub-class of its department and brand; CANCELDATE: the sub-class is valid until then.
CREATE TABLE shop.SUBCLS (SUBCLSNO varchar(8) PRIMARY KEY, SUBCLSNAME varchar(40), DEPTNO varchar(4), PFLAG char(1) NOT NULL DEFAULT 'N', INUSE char(1) NOT NULL DEFAULT 'Y', DELCD char(1) NOT NULL DEFAULT 'N', CANCELDATE timestamp(3));
-- A sub-class's vendor with its initial (contract) and current deduction rate.
CREATE TABLE shop.SUBCLSVENREF (SUBCLSNO varchar(8) PRIMARY KEY, VENNO varchar(8), INITDISCOUNT numeric(5,2), DISCOUNT numeric(5,2));
-- Lines of deduction-rate change orders: KIND '1' temporary (until CANCELDATE), '2' permanent.
CREATE TABLE shop.VDISCDETL (BILLNO varchar(12), SUBCLSNO varchar(8), KIND char(1), DISCOUNT numeric(5,2), STARTDATE timestamp(3), CANCELDATE timestamp(3), PRIMARY KEY (BILLNO, SUBCLSNO));
-- Brands and suppliers of the sub-classes (headquarters' archives).
CREATE TABLE shop.HQCFLPPDA (SUBCLSNO varchar(8), BRD_ID varchar(8), BRD_NAME varchar(40));
CREATE TABLE shop.HQCFLKHDJB (SUBCLSNO varchar(8), LCL_ID varchar(8), LCL_NAME varchar(40));

-- Members (w_single_vipcardno, w_vipspcadd): cards, spending per counter (DEPTNO) and work date (yyyymmdd), points.
CREATE TABLE shop.VIPCARD (VIPCARDNO varchar(20) PRIMARY KEY, VIPNAME varchar(20), SEX char(1), HOMETEL varchar(20));
CREATE TABLE shop.VIPCONSHIST (VIPCARDNO varchar(20), WORKDATE int, DEPTNO varchar(4), CALMNY numeric(12,2));
-- The business date (one row, yyyymmdd).
CREATE TABLE shop.WKDATEDEF (WORKDATE int);
CREATE TABLE shop.SPCVIPSCORE (VIPCARDNO varchar(20), VIPSETNO char(2), WORKDATE int, CONSMNY numeric(12,2), NORSCORE numeric(12,2), CURMNY numeric(12,2));
CREATE TABLE shop.VIPSPCLOG (VIPCARDNO varchar(20), WORKDATE int, ADDSCORE numeric(12,2), REASONNAME varchar(40), OPRTNAME varchar(20), OPRTDATE timestamp(3));
CREATE TABLE shop.NORMVIPSCORE (VIPCARDNO varchar(20) PRIMARY KEY, SCORE numeric(12,2));
