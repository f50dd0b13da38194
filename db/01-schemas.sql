-- FenbeNix Pro database objects for PostgreSQL, loaded in file-name order into the database
-- that the SQL Server stand-in (stubs/SqlServer) serves. Names are unquoted, so they fold to
-- lower case and the project's upper-case T-SQL names find them.
CREATE SCHEMA dsdba;
CREATE SCHEMA sqsdba;
CREATE SCHEMA pcsdba;
CREATE SCHEMA dbo;

-- Dates typed as text are British (day first), as the program writes them.
DO $$ BEGIN EXECUTE format('ALTER DATABASE %I SET datestyle = %L', current_database(), 'ISO, DMY'); END $$;
