-- The database of the program: tables, keys and seed rows (T-SQL).
-- The SQL Server stand-in makes the database files from this script.

-- Part 1: base information, users, access and settings


-- Part 2: documents, cheques, accounting and reports

