-- Database of the ODBC data source "Powersoft Demo DB V6" (sqlca of w_main), PostgreSQL SQL for the
-- SQL Server stand-in (stubs/sqlserver); its login dba reaches the tables of schema public.

-- The employees that w_main's DataWindow d_printview_test lists and previews.
CREATE TABLE employee (emp_id int PRIMARY KEY, emp_name varchar(20) NOT NULL, dept_id int NOT NULL, salary numeric(10,2), start_date date);
