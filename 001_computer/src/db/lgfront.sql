-- Database of server lgfront (transaction lgfront; posadmin in the code), PostgreSQL SQL for the SQL Server
-- stand-in (stubs/sqlserver): owner shop is the schema shop (see gyfront.sql).
CREATE SCHEMA IF NOT EXISTS shop;

-- Row '01' holds the database password: 3-digit groups and one last character (f_get_dbpass_new).
CREATE TABLE shop.SYSTEMINFO (SYSTEMNO varchar(2) PRIMARY KEY, LOGPASS varchar(400) NOT NULL);

INSERT INTO shop.SYSTEMINFO VALUES ('01', '000000000A');
