-- The database of the program: tables, keys and seed rows (T-SQL).
-- The SQL Server stand-in makes the database files from this script.

-- Part 1: base information, users, access and settings
-- Every table keys on RowID BIGINT IDENTITY and ends with the common columns that the data
-- layer's DBObject (DatabaseHelper.vb) writes:
--   IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
--   FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8),
--   InsertServerDateTime DATETIME, UpdateServerDateTime DATETIME, RowUpdateVersion INT,
--   UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT



-- Part 2: documents, cheques, accounting and reports

