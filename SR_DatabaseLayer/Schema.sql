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

-- Every document table has the common columns of part 1. Stock per good and warehouse is kept in
-- GoodWarehouse; the accounting entries (DocH / DocD) post amounts to a first-level account
-- (Fix_Acc1) and, where one is named, to a person, coffer, bank account or expense type (Acc2).

CREATE TABLE WhDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_WhDocType1_ID INT, Fix_WhDocType2_ID INT, Warehouse_ID BIGINT, Fix_DiscountType_ID INT, Coffer_ID BIGINT, Person_ID BIGINT,
  DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, SettlePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0, TotalDiscountPrice MONEY NOT NULL DEFAULT 0, TotalTaxPrice MONEY NOT NULL DEFAULT 0, PayablePrice MONEY NOT NULL DEFAULT 0, ReferenceValue NVARCHAR(50),
  TotalIncreasePrice MONEY NOT NULL DEFAULT 0, TotalDecreasePrice MONEY NOT NULL DEFAULT 0, TotalQuantityInUnitPrice MONEY NOT NULL DEFAULT 0, ManufactureDocH_ID BIGINT, ShiftDocH_ID BIGINT,
  WarehouseComputationDocH_ID BIGINT, Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, WhDocH_ID BIGINT NOT NULL, Good_ID BIGINT, MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT, Fix_DiscountType_ID INT,
  InputValue FLOAT NOT NULL DEFAULT 0, CalculatedInputValue FLOAT NOT NULL DEFAULT 0, OutputValue FLOAT NOT NULL DEFAULT 0, CalculatedOutputValue FLOAT NOT NULL DEFAULT 0, UnitPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0,
  QuantityInUnitPrice MONEY NOT NULL DEFAULT 0, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, PurchaseUnitPrice MONEY NOT NULL DEFAULT 0, PurchaseTotalPrice MONEY NOT NULL DEFAULT 0, TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0,
  RowDesc NVARCHAR(500), SaleUnitPrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHInvoiceIncrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL, InvoiceIncrease_ID BIGINT, Fix_PercentOrPrice_ID INT, IncreasePercent FLOAT NOT NULL DEFAULT 0, IncreasePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHInvoiceDecrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL, InvoiceDecrease_ID BIGINT, Fix_PercentOrPrice_ID INT, DecreasePercent FLOAT NOT NULL DEFAULT 0, DecreasePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodWarehouse (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Good_ID BIGINT NOT NULL, Warehouse_ID BIGINT NOT NULL, Stock FLOAT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHTemp (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Fix_WhDocHTempType_ID INT NOT NULL DEFAULT 1, Fix_WhDocType1_ID INT, Fix_WhDocType2_ID INT, Warehouse_ID BIGINT, Fix_DiscountType_ID INT, Person_ID BIGINT,
  DocNo BIGINT, FDate NVARCHAR(10), DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, SettlePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500), TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0,
  TotalPrice MONEY NOT NULL DEFAULT 0, TotalDiscountPrice MONEY NOT NULL DEFAULT 0, TotalTaxPrice MONEY NOT NULL DEFAULT 0, PayablePrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocDTemp (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocHTemp_ID BIGINT NOT NULL, Temp_RowID BIGINT, Good_ID BIGINT, MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT, Fix_DiscountType_ID INT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, UnitPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, PurchaseUnitPrice MONEY NOT NULL DEFAULT 0,
  PurchaseTotalPrice MONEY NOT NULL DEFAULT 0, TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500), SaleUnitPrice MONEY NOT NULL DEFAULT 0, QuantityInUnitPrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ManufactureDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID BIGINT, DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ManufactureDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ManufactureDocH_ID BIGINT NOT NULL, Good_ID BIGINT, MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ShiftDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID_From BIGINT, Warehouse_ID_To BIGINT, DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ShiftDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ShiftDocH_ID BIGINT NOT NULL, Good_ID BIGINT, MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WarehouseComputationDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID BIGINT, DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WarehouseComputationDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, WarehouseComputationDocH_ID BIGINT NOT NULL, Good_ID BIGINT, MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, Stock FLOAT NOT NULL DEFAULT 0, CalculatedInputValue FLOAT NOT NULL DEFAULT 0, CalculatedOutputValue FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE SimpleDoc (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_SimpleDocType_ID INT, DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, DocPrice MONEY NOT NULL DEFAULT 0,
  AccID_Debtor BIGINT, AccID_Creditor BIGINT, Regard NVARCHAR(500), RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeRecH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, BankName NVARCHAR(100), BranchName NVARCHAR(100), AccountNumber NVARCHAR(50), PageSerial BIGINT, Person_ID BIGINT,
  FDate1 NVARCHAR(10), FDate2 NVARCHAR(10), MDate1 DATETIME, MDate2 DATETIME, ChequePrice MONEY NOT NULL DEFAULT 0, Regard NVARCHAR(500), RowDesc NVARCHAR(500),
  Fix_ChequeRecStatus_ID INT, Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeRecD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, ChequeRecH_ID BIGINT NOT NULL, Fix_ChequeRecStatus_ID INT, Person_ID BIGINT, BankAccount_ID BIGINT, Coffer_ID BIGINT, FDate NVARCHAR(10),
  RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequePayH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ChequeBookPage_ID BIGINT, Person_ID BIGINT, FDate1 NVARCHAR(10), FDate2 NVARCHAR(10), MDate1 DATETIME, MDate2 DATETIME,
  ChequePrice MONEY NOT NULL DEFAULT 0, Regard NVARCHAR(500), RowDesc NVARCHAR(500), Fix_ChequePayStatus_ID INT, Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequePayD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, ChequePayH_ID BIGINT NOT NULL, Fix_ChequePayStatus_ID INT, FDate NVARCHAR(10), RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHChequeRecH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL, ChequeRecH_ID BIGINT, ChequeRecD_ID BIGINT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHChequePayH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL, ChequePayH_ID BIGINT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHBankAccount (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL, BankAccount_ID BIGINT, SettlePrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_DocHType_ID INT, RelateRowID BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, DocH_ID BIGINT NOT NULL, Fix_Acc1_ID INT, Fix_Acc2Type_ID INT, Acc2RowID BIGINT, BedPrice MONEY NOT NULL DEFAULT 0, BesPrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DeletedRecords (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Fix_PublishTables_ID INT, DeletedRowID BIGINT);
-- Lookup rows: their RowID values are the SR_Common enum values of the same name.
CREATE TABLE Fix_WhDocType1 (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_WhDocType1 VALUES (1, N'ورود به انبار'), (2, N'خروج از انبار');
-- IsInvoice: the types that are invoices with a person (purchase, sale and their returns).
CREATE TABLE Fix_WhDocType2 (RowID INT PRIMARY KEY, RowName NVARCHAR(100), Fix_WhDocType1_ID INT, IsInvoice BIT);
INSERT INTO Fix_WhDocType2 VALUES (1, N'فاکتور خرید', 1, 1), (2, N'فاکتور فروش', 2, 1), (3, N'برگشت از خرید', 2, 1),
  (4, N'برگشت از فروش', 1, 1), (5, N'ضایعات', 1, 0), (6, N'رسید تولید', 1, 0), (7, N'حواله مصرف تولید', 2, 0),
  (8, N'رسید انتقال بین انبارها', 1, 0), (9, N'حواله انتقال بین انبارها', 2, 0), (10, N'رسید انبارگردانی', 1, 0),
  (11, N'حواله انبارگردانی', 2, 0);
CREATE TABLE Fix_PercentOrPrice (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_PercentOrPrice VALUES (1, N'درصد'), (2, N'مبلغ');
CREATE TABLE Fix_WhDocHTempType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_WhDocHTempType VALUES (1, N'موقت'), (2, N'لغو شده'), (3, N'بازیابی شده');
CREATE TABLE Fix_ChequeRecStatus (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_ChequeRecStatus VALUES (1, N'در جریان'), (2, N'وصول نقدی به صندوق'), (3, N'واگذار شده به بانک'), (4, N'وصول شده در بانک'),
  (5, N'برگشتی'), (6, N'خرج شده به شخص'), (7, N'خرج شده به هزینه');
CREATE TABLE Fix_ChequePayStatus (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_ChequePayStatus VALUES (1, N'پاس نشده'), (2, N'پاس شده'), (3, N'برگشتی');
CREATE TABLE Fix_DocHType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_DocHType VALUES (1, N'فاکتور خرید'), (2, N'فاکتور فروش'), (3, N'برگشت از خرید'), (4, N'برگشت از فروش'),
  (5, N'تغییر وضعیت چک دریافتی'), (6, N'چک پرداختی'), (7, N'سند ساده'), (8, N'مانده اول دوره شخص'), (9, N'دریافت چک');
CREATE TABLE Fix_Acc1 (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_Acc1 VALUES (1, N'صندوق'), (2, N'بانک'), (3, N'اسناد دریافتنی'), (4, N'اسناد پرداختنی'), (5, N'اشخاص'),
  (6, N'خرید'), (7, N'فروش'), (8, N'برگشت از خرید'), (9, N'برگشت از فروش'), (10, N'هزینه ها'), (11, N'افتتاحیه');
CREATE TABLE Fix_Acc2Type (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_Acc2Type VALUES (1, N'اشخاص'), (2, N'صندوق'), (3, N'حساب بانکی'), (4, N'انواع هزینه');
-- Debtor_ / Creditor_Fix_Acc2Type_ID: what AccID_Debtor and AccID_Creditor of a simple document name.
CREATE TABLE Fix_SimpleDocType (RowID INT PRIMARY KEY, RowName NVARCHAR(100), Debtor_Fix_Acc2Type_ID INT, Creditor_Fix_Acc2Type_ID INT);
INSERT INTO Fix_SimpleDocType VALUES (1, N'دریافت نقدی', 2, 1), (2, N'پرداخت نقدی', 1, 2), (3, N'برداشت از صندوق', 1, 2),
  (4, N'واریز به صندوق', 2, 1), (5, N'پرداخت از حساب بانکی', 3, 2), (6, N'دریافت از حساب بانکی', 2, 3),
  (7, N'چک نقدی از حساب بانکی', 1, 3), (8, N'حواله به حساب بانکی', 3, 1), (9, N'انتقال بین حساب های بانکی', 3, 3),
  (10, N'هزینه نقدی', 4, 2);
