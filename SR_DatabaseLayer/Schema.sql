-- The database of the program: tables, keys and seed rows (T-SQL).
-- The SQL Server stand-in makes the database files from this script.

-- Part 1: base information, users, access and settings
-- Every table keys on RowID BIGINT IDENTITY and ends with the common columns that the data
-- layer's DBObject (DatabaseHelper.vb) writes:
--   IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
--   FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8),
--   InsertServerDateTime DATETIME, UpdateServerDateTime DATETIME, RowUpdateVersion INT,
--   UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT

CREATE TABLE UserInfo (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), UserLoginName NVARCHAR(50) NOT NULL, UserLoginPassword NVARCHAR(64), IsAdmin BIT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE Roles (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE UserInfoRoles (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, UserInfo_ID BIGINT NOT NULL REFERENCES UserInfo(RowID), Roles_ID BIGINT NOT NULL REFERENCES Roles(RowID),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE RolesFix_AppObject (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Roles_ID BIGINT NOT NULL REFERENCES Roles(RowID), Fix_AppObject_ID INT NOT NULL,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE AppSettings (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, InvoiceHeader NVARCHAR(500), InvoiceFooter NVARCHAR(500), DefaultDiscountPercent FLOAT NOT NULL DEFAULT 0, DefaultTaxPercent FLOAT NOT NULL DEFAULT 0,
  CanSalePriceLessThanPurchasePrice BIT NOT NULL DEFAULT 0, CanSaleMoreThanStock BIT NOT NULL DEFAULT 0, PreferDocNoBySystem BIT NOT NULL DEFAULT 1, CodingSystems_ID BIGINT REFERENCES CodingSystems(RowID),
  ChequePayAlarm BIT NOT NULL DEFAULT 1, ChequeRecAlarm BIT NOT NULL DEFAULT 1, ChequePayAlarmDays INT NOT NULL DEFAULT 3, ChequeRecAlarmDays INT NOT NULL DEFAULT 3,
  PreventNegateCoffer BIT NOT NULL DEFAULT 0, PreventNegateBankAccount BIT NOT NULL DEFAULT 0, IsChangePurchasePriceWithInvoice BIT NOT NULL DEFAULT 1,
  IsChangeSalePriceWithInvoice BIT NOT NULL DEFAULT 0, IsAutoCompleteActive BIT NOT NULL DEFAULT 1, OrderPointAlarm BIT NOT NULL DEFAULT 0, IsDibaTarazoUsed BIT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE AppUserSettings (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, UserInfo_ID BIGINT NOT NULL REFERENCES UserInfo(RowID), PrintCount INT NOT NULL DEFAULT 1, InvoicePrintPreview BIT NOT NULL DEFAULT 1, ShowSettleFormAfterPurchase BIT NOT NULL DEFAULT 0,
  ShowSettleFormAfterSale BIT NOT NULL DEFAULT 0, ShowSettleFormAfterPurchaseReturn BIT NOT NULL DEFAULT 0, ShowSettleFormAfterSaleReturn BIT NOT NULL DEFAULT 0,
  ShowChequeFormAfterPurchase BIT NOT NULL DEFAULT 0, ShowChequeFormAfterSale BIT NOT NULL DEFAULT 0, ShowChequeFormAfterPurchaseReturn BIT NOT NULL DEFAULT 0,
  ShowChequeFormAfterSaleReturn BIT NOT NULL DEFAULT 0, AutomaticSettelAfterSale BIT NOT NULL DEFAULT 0, AutomaticSettelAfterSaleReturn BIT NOT NULL DEFAULT 0,
  VocalAlarmIfNotFoundGood BIT NOT NULL DEFAULT 0, MsgboxAlarmIfNotFoundGood BIT NOT NULL DEFAULT 1, AutomaticSummurizeWhDocD BIT NOT NULL DEFAULT 1,
  QuestionBeforeDeleteWhDocD BIT NOT NULL DEFAULT 1, DefaultFix_Reports_ID BIGINT NOT NULL DEFAULT 1, Coffer_ID BIGINT NOT NULL DEFAULT 1 REFERENCES Coffer(RowID),
  ShowSettleWithCardReaderFormAfterSale BIT NOT NULL DEFAULT 0, ShowSettleWithCardReaderFormAfterPurchaseReturn BIT NOT NULL DEFAULT 0, IsSaveSearchFDate BIT NOT NULL DEFAULT 0,
  ShowSettleWithCardReaderFormAfterPurchase BIT NOT NULL DEFAULT 0, ShowSettleWithCardReaderFormAfterSaleReturn BIT NOT NULL DEFAULT 0,
  DefaultPerson_ID_FactorForosh BIGINT NOT NULL DEFAULT -1, IsDefaultPerson_ID_FactorForosh BIT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE PersonCategory (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DiscountGroupPerson (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), DiscountPercent FLOAT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE Person (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Fix_PersonType_ID INT, PersonCategory_ID BIGINT, Fix_PersonRemainderType_ID INT, RowCode NVARCHAR(50), RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  PhoneNumber NVARCHAR(50), MobileNumber NVARCHAR(50), FaxNumber NVARCHAR(50), EconomicCode NVARCHAR(50), NationalCode NVARCHAR(50), Postalcode NVARCHAR(50),
  RegistrationCode NVARCHAR(50), Email NVARCHAR(100), Adress NVARCHAR(500), FDate NVARCHAR(10), MDate DATETIME, RemainderTot MONEY NOT NULL DEFAULT 0,
  IndebtednessRemanence MONEY NOT NULL DEFAULT 0, DiscountGroupPerson_ID BIGINT, IMG_1 VARBINARY(MAX), ConvertRowID NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE MeasureUnit (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE Warehouse (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE CodingSystems (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DiscountGroupGood (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), DiscountPercent FLOAT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE TaxGroupGood (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), TaxPercent FLOAT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodCategory (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, GoodCategory_ID BIGINT NOT NULL DEFAULT -1, RowCode NVARCHAR(50), RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), ConvertRowID NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE Good (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, GoodCategory_ID BIGINT, Main_MeasureUnit_ID BIGINT, Default_MeasureUnit_ID BIGINT, Fix_GoodType_ID INT NOT NULL DEFAULT 1, RowCode NVARCHAR(50), RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  RowNameEN NVARCHAR(200), RowNameAlias NVARCHAR(200), PurchasePrice MONEY NOT NULL DEFAULT 0, SalePrice MONEY NOT NULL DEFAULT 0, DiscountGroupGood_ID BIGINT, TaxGroupGood_ID BIGINT,
  OrderPoint FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, FirstStock FLOAT NOT NULL DEFAULT 0, IMG_1 VARBINARY(MAX), ConvertRowID NVARCHAR(50), ConvertRowCode NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodMeasureUnit (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Good_ID BIGINT NOT NULL REFERENCES Good(RowID), MeasureUnit_ID BIGINT NOT NULL REFERENCES MeasureUnit(RowID), TransformRatio FLOAT NOT NULL DEFAULT 1, PurchasePrice MONEY NOT NULL DEFAULT 0, SalePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodCodingSystems (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Good_ID BIGINT NOT NULL REFERENCES Good(RowID), CodingSystems_ID BIGINT NOT NULL REFERENCES CodingSystems(RowID), RowCode NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodMeasureUnitCodingSystems (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, GoodMeasureUnit_ID BIGINT NOT NULL REFERENCES GoodMeasureUnit(RowID), CodingSystems_ID BIGINT NOT NULL REFERENCES CodingSystems(RowID), RowCode NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ProductionFormula (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Product_Good_ID BIGINT NOT NULL REFERENCES Good(RowID), Primary_Good_ID BIGINT NOT NULL REFERENCES Good(RowID), ConsumeValue FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodNumPadCategory (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodNumPad (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Good_ID BIGINT NOT NULL REFERENCES Good(RowID), GoodNumPadCategory_ID BIGINT NOT NULL REFERENCES GoodNumPadCategory(RowID), Fix_NumPad_ID INT NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE Coffer (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE BankAccount (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowCode NVARCHAR(50), RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), HasCardReader BIT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeBook (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, BankAccount_ID BIGINT NOT NULL REFERENCES BankAccount(RowID), RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), FrirsPageSerial BIGINT NOT NULL, PagesCount INT NOT NULL,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeBookPage (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, ChequeBook_ID BIGINT NOT NULL REFERENCES ChequeBook(RowID), PageSerial BIGINT NOT NULL, IsVoid BIT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ExpenseType (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500), ConvertRowID NVARCHAR(50),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE InvoiceIncrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE InvoiceDecrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, RowName NVARCHAR(200) NOT NULL, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);

CREATE TABLE Fix_AppObject (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
CREATE TABLE Fix_PersonType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_PersonType VALUES (1, N'مشتری و تامین کننده'), (2, N'مشتری'), (3, N'تامین کننده'), (4, N'مشتری متفرقه'), (5, N'شریک'), (6, N'کارمند');
CREATE TABLE Fix_PersonRemainderType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_PersonRemainderType VALUES (1, N'بدهکار'), (2, N'بستانکار'), (3, N'تسویه شده'), (4, N'بدون مانده');
CREATE TABLE Fix_GoodType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_GoodType VALUES (1, N'کالا'), (2, N'خدمات');
CREATE TABLE Fix_NumPad (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_NumPad VALUES (0, N'0'), (1, N'1'), (2, N'2'), (3, N'3'), (4, N'4'), (5, N'5'), (6, N'6'), (7, N'7'), (8, N'8'), (9, N'9');
CREATE TABLE Fix_RecordStatusType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_RecordStatusType VALUES (1, N'موقت'), (2, N'قطعی');
CREATE TABLE Fix_Reports (RowID INT PRIMARY KEY, RowName NVARCHAR(200), RowDesc NVARCHAR(500), ReportFile VARBINARY(MAX));
INSERT INTO Fix_Reports (RowID, RowName) VALUES (1, N'چاپ فاکتور سايز A4'), (2, N'چاپ فاکتور سايز A5'), (3, N'چاپ فاکتور فيش پرينت 8 سانتيمتري'),
  (4, N'چاپ فاکتور فيش پرينت 6 سانتيمتري'), (5, N'تگ کالا'), (6, N'بارکد کالا'), (7, N'بارکدهای رزرو شده'), (8, N'چاپ بارکد برای لیبل پرینت');

-- Grid layouts and report definitions the grid toolbar saves per screen (SchemaType tells which)
CREATE TABLE GridEXSchema (SchemaName NVARCHAR(250) NOT NULL, SchemaType NVARCHAR(20) NOT NULL, SchemaValue NVARCHAR(MAX) NULL, PRIMARY KEY (SchemaName, SchemaType));

-- The menu screen and desktop (GN_FrmMenu): a tree of items under the root 1; Function_RowID is the
-- command an item runs (General.GN_MenuClickEvent)
CREATE TABLE GN_Menue (RowID BIGINT PRIMARY KEY, Parent_ID BIGINT, RowName NVARCHAR(100), Function_RowID BIGINT NOT NULL DEFAULT 0, OrderNo INT NOT NULL DEFAULT 0);
INSERT INTO GN_Menue (RowID, Parent_ID, RowName, Function_RowID, OrderNo) VALUES
  (1, NULL, N'منوی اصلی', 0, 0), (2, 1, N'فاکتورها', 0, 1),
  (3, 2, N'فاکتور خرید', 20100100, 1), (4, 2, N'فاکتور فروش', 20100101, 2),
  (5, 2, N'برگشت از خرید', 20100102, 3), (6, 2, N'برگشت از فروش', 20100103, 4);

-- Seed rows: the administrator (login admin, password admin; the password is kept as its SHA-256
-- hash) with his settings, the program's settings, and the rows the program starts from.
INSERT INTO UserInfo (RowName, UserLoginName, UserLoginPassword, IsAdmin, DefinedBySystem, RowUpdateVersion, UniqueIdentifierValue)
  VALUES (N'مدیر سیستم', N'admin', N'8c6976e5b5410415bde908bd4dee15dfb167a9c873fc4bb8a81f6f2ab448a918', 1, 1, 1, N'00000000-0000-0000-0000-000000000001');
INSERT INTO CodingSystems (RowName, DefinedBySystem) VALUES (N'بارکد', 1);
INSERT INTO CodingSystems (RowName, DefinedBySystem) VALUES (N'ایران کد', 1);
INSERT INTO CodingSystems (RowName, DefinedBySystem) VALUES (N'GS1', 1);
INSERT INTO MeasureUnit (RowName, DefinedBySystem) VALUES (N'عدد', 1);
INSERT INTO Warehouse (RowName, DefinedBySystem) VALUES (N'انبار اصلی', 1);
INSERT INTO Coffer (RowName, DefinedBySystem) VALUES (N'صندوق اصلی', 1);
INSERT INTO AppUserSettings (UserInfo_ID, RowUpdateVersion) VALUES (1, 1);
INSERT INTO AppSettings (InvoiceHeader, InvoiceFooter, CodingSystems_ID, RowUpdateVersion) VALUES (N'', N'', 1, 1);

INSERT INTO Fix_AppObject (RowID, RowName) VALUES
  (1001, N'mnuPerson_BaseInfo'), (1002, N'mnuGoods_BaseInfo'), (1003, N'mnuInvoices_BaseInfo'), (1004, N'mnuBank_BaseInfo'), (1005, N'mnuMali_BaseInfo'), (1006, N'mnuAnbar_BaseInfo'),
  (1007, N'mnuSecurity'), (1008, N'mnuSettings'), (1009, N'mnuPerson'), (1010, N'mnuPersonCategory'), (1011, N'mnuSelectDiscountGroupPerson'), (1012, N'mnuGood'),
  (1013, N'mnuGoodCategory'), (1014, N'mnuGoodCategoryTree'), (1015, N'mnuServices'), (1016, N'mnuMeasureUnit'), (1017, N'mnuSelectCodingSystems'), (1018, N'mnuSelectDiscountGroupGood'),
  (1019, N'mnuSelectTaxGroupGood'), (1020, N'mnuSelectInvoiceIncrease'), (1021, N'mnuSelectInvoiceDecrease'), (1022, N'mnuSelectGoodNumPadCategory'), (1023, N'mnuSelectBankAccount'), (1024, N'mnuSelectChequeBook'),
  (1025, N'mnuSelectCoffer'), (1026, N'mnuSelectExpenseType'), (1027, N'mnuWarehouse'), (1028, N'mnuProductionFormula'), (1029, N'mnuSelectUserInfo'), (1030, N'mnuSelectRoles'),
  (1031, N'mnuAppSettings'), (1032, N'mnuAppUserSettings'), (1033, N'mnuFix_Reports'), (2001, N'mnuKharidForosh'), (2002, N'mnuCheckAndBank'), (2003, N'mnuMaliOperation'),
  (2004, N'mnuAnbar'), (2005, N'mnuUpdateRecordStatusType'), (2006, N'mnuNewKharid'), (2007, N'mnuNewForosh'), (2008, N'mnuNewBarghashtAzKharid'), (2009, N'mnuNewBarghashtAzForosh'),
  (2010, N'mnuSelectInvoices'), (2011, N'mnuSelectChequePayH'), (2012, N'mnuSelectChequePayH_Archive'), (2013, N'mnuSelectChequeRecH'), (2014, N'mnuSelectChequeRecH_4'), (2015, N'mnuSelectChequeRecH_5'),
  (2016, N'mnuSelectChequeRecH_3'), (2017, N'mnuSelectChequeRecH_2'), (2018, N'mnuSelectSimpleDoc'), (2019, N'mnuNewShiftDocH'), (2020, N'mnuSelectShiftDocH'), (2021, N'mnuWastage'),
  (2022, N'mnuSelectWhDocWastage'), (2023, N'mnuWarehouseComputationDoc'), (2024, N'mnuSelectWarehouseComputationDoc'), (2025, N'mnuNewManufactureDoc'), (2026, N'mnuSelectManufactureDocH'), (2027, N'mnuSelectWhDocHTemp'),
  (3001, N'mnuReportAccounting'), (3002, N'mnuReportPurchaseAndSale'), (3003, N'mnuPersonReports'), (3004, N'mnuGoodReports'), (3005, N'mnuServicesReport'), (3006, N'mnuWarhouseReports'),
  (3007, N'mnuChecqueReports'), (3008, N'mnuSimpleDocReport'), (3009, N'mnuReportAccountBook'), (3010, N'mnuSelectDoc'), (3011, N'mnuReportProfit'), (3012, N'mnuReportWhDocH'),
  (3013, N'mnuReportWhDocHSummurize'), (3014, N'mnuReportWhDocDItems'), (3015, N'mnuReportWhDocDItemsCountCompare'), (3016, N'mnuReportSaleInvoiceProfit'), (3017, N'mnuReportInvoicesSummurize'), (3018, N'mnuReportPersonInvoices'),
  (3019, N'mnuReportPersonInvoicesDetails'), (3020, N'mnuReportPersonCheckRecs'), (3021, N'mnuReportPersonCheckPays'), (3022, N'mnuReportDebtors'), (3023, N'mnuReportCreditors'), (3024, N'mnuReportGoodInvoicesDetails'),
  (3025, N'mnuReportGoodInvoicesDetailsGroupPerson'), (3026, N'mnuReportServiceInvoicesDetails'), (3027, N'mnuReportServiceInvoicesDetailsGroupPerson'), (3028, N'mnuReportGoodCardex'), (3029, N'mnuReportStock'), (3030, N'mnuReportStockPrice'),
  (3031, N'mnuReportCheckRec'), (3032, N'mnuReportCheckPay'), (3033, N'mnuReportSimpleDocSummurize'), (3034, N'mnuReportBalanceSheet_1'), (3035, N'mnuReportBalanceSheet_2'), (3036, N'mnuReportBalanceSheet_1_Acc2'),
  (3037, N'mnuReportBalanceSheet_2_Acc2'), (3038, N'mnuReportAnalyze'), (3039, N'mnuReportCashBalance'), (3040, N'mnuReportOrderPoint'), (4001, N'mnuWebCam'), (4002, N'mnuPrintReservedBarcode'),
  (4003, N'mnuRestart'), (4004, N'mnuChangePassword'), (4006, N'mnuBackUp'), (4007, N'mnuRestoreDB'), (5001, N'FrmNewWhDoc btnNewPerson_Click'), (5002, N'FrmSelectPersonCategory ShowNewForm'),
  (5003, N'FrmNewWhDoc btnNewGood_Click'), (5004, N'FrmSelectGoodCategory ShowNewForm'), (5006, N'FrmSelectMeasureUnit ShowNewForm'), (5007, N'FrmSelectCodingSystems ShowNewForm'), (5008, N'FrmSelectBankAccount ShowNewForm'), (5009, N'FrmSelectChequeBook ShowNewForm'),
  (5010, N'FrmSelectCoffer ShowNewForm'), (5011, N'FrmSelectExpenseType ShowNewForm'), (5012, N'FrmSelectWarehouse ShowNewForm'), (5013, N'FrmSelectGood_Products ShowNewForm'), (5014, N'mnuNewKharid'), (5015, N'mnuNewForosh'),
  (5016, N'mnuNewBarghashtAzKharid'), (5017, N'mnuNewBarghashtAzForosh'), (5018, N'FrmSelectChequePayH ShowNewForm'), (5019, N'FrmSelectChequeRecH ShowNewForm'), (5020, N'mnuNewShiftDocH'), (5021, N'mnuWastage'),
  (5022, N'mnuWarehouseComputationDoc'), (5023, N'mnuNewManufactureDoc'), (5024, N'FrmSelectSimpleDoc ShowNewForm'), (5025, N'FrmSelectSimpleDoc ShowNewForm'), (5026, N'FrmSelectSimpleDoc ShowNewForm'), (5027, N'FrmSelectSimpleDoc ShowNewForm'),
  (5028, N'FrmSelectSimpleDoc ShowNewForm'), (5029, N'FrmSelectSimpleDoc ShowNewForm'), (5030, N'FrmSelectSimpleDoc ShowNewForm'), (5031, N'FrmSelectSimpleDoc ShowNewForm'), (5032, N'FrmSelectSimpleDoc ShowNewForm'), (5033, N'FrmSelectSimpleDoc ShowNewForm'),
  (5034, N'FrmSelectUserInfo ShowNewForm'), (5035, N'FrmSelectRoles ShowNewForm'), (5036, N'FrmSelectDiscountGroupPerson ShowNewForm'), (5037, N'FrmSelectDiscountGroupGood ShowNewForm'), (5038, N'FrmSelectTaxGroupGood ShowNewForm'), (5039, N'FrmSelectGoodNumPad ShowNewForm'),
  (5040, N'FrmSelectInvoiceIncrease ShowNewForm'), (5041, N'FrmSelectInvoiceDecrease ShowNewForm'), (6001, N'FrmNewWhDoc btnEditPerson_Click'), (6002, N'FrmSelectPersonCategory ShowEditForm'), (6003, N'FrmNewWhDoc btnEditGood_Click'), (6004, N'FrmSelectGoodCategory ShowEditForm'),
  (6006, N'FrmSelectMeasureUnit ShowEditForm'), (6007, N'FrmSelectCodingSystems ShowEditForm'), (6008, N'FrmSelectBankAccount ShowEditForm'), (6009, N'FrmSelectChequeBook ShowEditForm'), (6010, N'FrmSelectCoffer ShowEditForm'), (6011, N'FrmSelectExpenseType ShowEditForm'),
  (6012, N'FrmSelectWarehouse ShowEditForm'), (6013, N'FrmSelectGood_Products ShowEditForm'), (6014, N'FrmSelectWhDoc ShowEditForm'), (6015, N'FrmSelectWhDoc ShowEditForm'), (6016, N'FrmSelectWhDoc ShowEditForm'), (6017, N'FrmSelectWhDoc ShowEditForm'),
  (6018, N'btnPassCheque'), (6019, N'btnCashCheque'), (6020, N'FrmSelectShiftDocH ShowEditForm'), (6023, N'FrmSelectManufactureDocH ShowEditForm'), (6024, N'FrmSelectSimpleDoc ShowEditForm'), (6025, N'FrmSelectSimpleDoc ShowEditForm'),
  (6026, N'FrmSelectSimpleDoc ShowEditForm'), (6027, N'FrmSelectSimpleDoc ShowEditForm'), (6028, N'FrmSelectSimpleDoc ShowEditForm'), (6029, N'FrmSelectSimpleDoc ShowEditForm'), (6030, N'FrmSelectSimpleDoc ShowEditForm'), (6031, N'FrmSelectSimpleDoc ShowEditForm'),
  (6032, N'FrmSelectSimpleDoc ShowEditForm'), (6033, N'FrmSelectSimpleDoc ShowEditForm'), (6034, N'btnUserInfoRoles'), (6035, N'btnRolesFix_AppObject'), (6036, N'FrmSelectDiscountGroupPerson ShowEditForm'), (6037, N'FrmSelectDiscountGroupGood ShowEditForm'),
  (6038, N'FrmSelectTaxGroupGood ShowEditForm'), (6039, N'FrmSelectGoodNumPad ShowEditForm'), (6040, N'FrmSelectInvoiceIncrease ShowEditForm'), (6041, N'FrmSelectInvoiceDecrease ShowEditForm'), (7001, N'FrmSelectPerson DeleteRecord'), (7002, N'FrmSelectPersonCategory DeleteRecord'),
  (7004, N'FrmSelectGoodCategory DeleteRecord'), (7006, N'FrmSelectMeasureUnit DeleteRecord'), (7007, N'FrmSelectCodingSystems DeleteRecord'), (7008, N'FrmSelectBankAccount DeleteRecord'), (7009, N'FrmSelectChequeBook DeleteRecord'), (7010, N'FrmSelectCoffer DeleteRecord'),
  (7011, N'FrmSelectExpenseType DeleteRecord'), (7012, N'FrmSelectWarehouse DeleteRecord'), (7013, N'FrmSelectGood_Products DeleteRecord'), (7014, N'FrmSelectWhDoc DeleteRecord'), (7015, N'FrmSelectWhDoc DeleteRecord'), (7016, N'FrmSelectWhDoc DeleteRecord'),
  (7017, N'FrmSelectWhDoc DeleteRecord'), (7018, N'FrmSelectChequePayH DeleteRecord'), (7019, N'FrmSelectChequeRecH DeleteRecord'), (7020, N'FrmSelectShiftDocH DeleteRecord'), (7023, N'FrmSelectManufactureDocH DeleteRecord'), (7024, N'FrmSelectSimpleDoc DeleteRecord'),
  (7025, N'FrmSelectSimpleDoc DeleteRecord'), (7026, N'FrmSelectSimpleDoc DeleteRecord'), (7027, N'FrmSelectSimpleDoc DeleteRecord'), (7028, N'FrmSelectSimpleDoc DeleteRecord'), (7029, N'FrmSelectSimpleDoc DeleteRecord'), (7030, N'FrmSelectSimpleDoc DeleteRecord'),
  (7031, N'FrmSelectSimpleDoc DeleteRecord'), (7032, N'FrmSelectSimpleDoc DeleteRecord'), (7033, N'FrmSelectSimpleDoc DeleteRecord'), (7034, N'FrmSelectUserInfo DeleteRecord'), (7035, N'FrmSelectRoles DeleteRecord'), (7036, N'FrmSelectDiscountGroupPerson DeleteRecord'),
  (7037, N'FrmSelectDiscountGroupGood DeleteRecord'), (7038, N'FrmSelectTaxGroupGood DeleteRecord'), (7039, N'FrmSelectGoodNumPad DeleteRecord'), (7040, N'FrmSelectInvoiceIncrease DeleteRecord'), (7041, N'FrmSelectInvoiceDecrease DeleteRecord'), (8005, N'cboCoffer'),
  (8009, N'FrmNewManufactureDoc SetUserAccess'), (9001, N'EditOtherUsersRecords'), (9002, N'EditFixedRecords'), (9003, N'ProductsCards_ShowStock');


-- Part 2: documents, cheques, accounting and reports

-- Every document table has the common columns of part 1. Stock per good and warehouse is kept in
-- GoodWarehouse; the accounting entries (DocH / DocD) post amounts to a first-level account
-- (Fix_Acc1) and, where one is named, to a person, coffer, bank account or expense type (Acc2).

CREATE TABLE WhDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_WhDocType1_ID INT, Fix_WhDocType2_ID INT, Warehouse_ID BIGINT REFERENCES Warehouse(RowID), Fix_DiscountType_ID INT, Coffer_ID BIGINT REFERENCES Coffer(RowID), Person_ID BIGINT,
  DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, SettlePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0, TotalDiscountPrice MONEY NOT NULL DEFAULT 0, TotalTaxPrice MONEY NOT NULL DEFAULT 0, PayablePrice MONEY NOT NULL DEFAULT 0, ReferenceValue NVARCHAR(50),
  TotalIncreasePrice MONEY NOT NULL DEFAULT 0, TotalDecreasePrice MONEY NOT NULL DEFAULT 0, TotalQuantityInUnitPrice MONEY NOT NULL DEFAULT 0, ManufactureDocH_ID BIGINT REFERENCES ManufactureDocH(RowID), ShiftDocH_ID BIGINT REFERENCES ShiftDocH(RowID),
  WarehouseComputationDocH_ID BIGINT REFERENCES WarehouseComputationDocH(RowID), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), Good_ID BIGINT REFERENCES Good(RowID), MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT, Fix_DiscountType_ID INT,
  InputValue FLOAT NOT NULL DEFAULT 0, CalculatedInputValue FLOAT NOT NULL DEFAULT 0, OutputValue FLOAT NOT NULL DEFAULT 0, CalculatedOutputValue FLOAT NOT NULL DEFAULT 0, UnitPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0,
  QuantityInUnitPrice MONEY NOT NULL DEFAULT 0, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, PurchaseUnitPrice MONEY NOT NULL DEFAULT 0, PurchaseTotalPrice MONEY NOT NULL DEFAULT 0, TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0,
  RowDesc NVARCHAR(500), SaleUnitPrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHInvoiceIncrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), InvoiceIncrease_ID BIGINT REFERENCES InvoiceIncrease(RowID), Fix_PercentOrPrice_ID INT, IncreasePercent FLOAT NOT NULL DEFAULT 0, IncreasePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHInvoiceDecrease (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), InvoiceDecrease_ID BIGINT REFERENCES InvoiceDecrease(RowID), Fix_PercentOrPrice_ID INT, DecreasePercent FLOAT NOT NULL DEFAULT 0, DecreasePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE GoodWarehouse (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Good_ID BIGINT NOT NULL, Warehouse_ID BIGINT NOT NULL, Stock FLOAT NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHTemp (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Fix_WhDocHTempType_ID INT NOT NULL DEFAULT 1, Fix_WhDocType1_ID INT, Fix_WhDocType2_ID INT, Warehouse_ID BIGINT REFERENCES Warehouse(RowID), Fix_DiscountType_ID INT, Person_ID BIGINT,
  DocNo BIGINT, FDate NVARCHAR(10), DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, SettlePrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500), TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0,
  TotalPrice MONEY NOT NULL DEFAULT 0, TotalDiscountPrice MONEY NOT NULL DEFAULT 0, TotalTaxPrice MONEY NOT NULL DEFAULT 0, PayablePrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocDTemp (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocHTemp_ID BIGINT NOT NULL REFERENCES WhDocHTemp(RowID), Temp_RowID BIGINT, Good_ID BIGINT REFERENCES Good(RowID), MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT, Fix_DiscountType_ID INT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, UnitPrice MONEY NOT NULL DEFAULT 0, TotalPrice MONEY NOT NULL DEFAULT 0, DiscountPercent FLOAT NOT NULL DEFAULT 0, DiscountPrice MONEY NOT NULL DEFAULT 0, PurchaseUnitPrice MONEY NOT NULL DEFAULT 0,
  PurchaseTotalPrice MONEY NOT NULL DEFAULT 0, TaxPercent FLOAT NOT NULL DEFAULT 0, TaxPrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500), SaleUnitPrice MONEY NOT NULL DEFAULT 0, QuantityInUnitPrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ManufactureDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID BIGINT REFERENCES Warehouse(RowID), DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ManufactureDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ManufactureDocH_ID BIGINT NOT NULL REFERENCES ManufactureDocH(RowID), Good_ID BIGINT REFERENCES Good(RowID), MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ShiftDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID_From BIGINT REFERENCES Warehouse(RowID), Warehouse_ID_To BIGINT REFERENCES Warehouse(RowID), DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ShiftDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ShiftDocH_ID BIGINT NOT NULL REFERENCES ShiftDocH(RowID), Good_ID BIGINT REFERENCES Good(RowID), MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WarehouseComputationDocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Warehouse_ID BIGINT REFERENCES Warehouse(RowID), DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WarehouseComputationDocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, WarehouseComputationDocH_ID BIGINT NOT NULL REFERENCES WarehouseComputationDocH(RowID), Good_ID BIGINT REFERENCES Good(RowID), MeasureUnit_ID BIGINT, Main_MeasureUnit_ID BIGINT,
  Quantity FLOAT NOT NULL DEFAULT 0, CalculatedQuantity FLOAT NOT NULL DEFAULT 0, Stock FLOAT NOT NULL DEFAULT 0, CalculatedInputValue FLOAT NOT NULL DEFAULT 0, CalculatedOutputValue FLOAT NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE SimpleDoc (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_SimpleDocType_ID INT, DocNo BIGINT, FDate NVARCHAR(10), MDate DATETIME, DocPrice MONEY NOT NULL DEFAULT 0,
  AccID_Debtor BIGINT, AccID_Creditor BIGINT, Regard NVARCHAR(500), RowDesc NVARCHAR(500), Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeRecH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, BankName NVARCHAR(100), BranchName NVARCHAR(100), AccountNumber NVARCHAR(50), PageSerial BIGINT, Person_ID BIGINT REFERENCES Person(RowID),
  FDate1 NVARCHAR(10), FDate2 NVARCHAR(10), MDate1 DATETIME, MDate2 DATETIME, ChequePrice MONEY NOT NULL DEFAULT 0, Regard NVARCHAR(500), RowDesc NVARCHAR(500),
  Fix_ChequeRecStatus_ID INT, Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequeRecD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, ChequeRecH_ID BIGINT NOT NULL REFERENCES ChequeRecH(RowID), Fix_ChequeRecStatus_ID INT, Person_ID BIGINT, BankAccount_ID BIGINT, Coffer_ID BIGINT, FDate NVARCHAR(10),
  RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE ChequePayH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, ChequeBookPage_ID BIGINT REFERENCES ChequeBookPage(RowID), Person_ID BIGINT REFERENCES Person(RowID), FDate1 NVARCHAR(10), FDate2 NVARCHAR(10), MDate1 DATETIME, MDate2 DATETIME,
  ChequePrice MONEY NOT NULL DEFAULT 0, Regard NVARCHAR(500), RowDesc NVARCHAR(500), Fix_ChequePayStatus_ID INT, Fix_RecordStatusType_ID INT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
-- A cheque's issue and its passes file accounting documents of one type by ChequePayH / ChequePayD RowID: the two id series never meet.
CREATE TABLE ChequePayD (RowID BIGINT IDENTITY(1000000001,1) PRIMARY KEY, ChequePayH_ID BIGINT NOT NULL REFERENCES ChequePayH(RowID), Fix_ChequePayStatus_ID INT, FDate NVARCHAR(10), RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHChequeRecH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), ChequeRecH_ID BIGINT REFERENCES ChequeRecH(RowID), ChequeRecD_ID BIGINT,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHChequePayH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), ChequePayH_ID BIGINT REFERENCES ChequePayH(RowID),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE WhDocHBankAccount (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, WhDocH_ID BIGINT NOT NULL REFERENCES WhDocH(RowID), BankAccount_ID BIGINT REFERENCES BankAccount(RowID), SettlePrice MONEY NOT NULL DEFAULT 0,
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DocH (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, FinancialYear_ID BIGINT, Fix_DocHType_ID INT, RelateRowID BIGINT, FDate NVARCHAR(10), MDate DATETIME, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DocD (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, DocH_ID BIGINT NOT NULL REFERENCES DocH(RowID), Fix_Acc1_ID INT, Fix_Acc2Type_ID INT, Acc2RowID BIGINT, BedPrice MONEY NOT NULL DEFAULT 0, BesPrice MONEY NOT NULL DEFAULT 0, RowDesc NVARCHAR(500),
  IsActive BIT NOT NULL DEFAULT 1, DefinedBySystem BIT NOT NULL DEFAULT 0, InsertedBy BIGINT, UpdatedBy BIGINT,
  FDateInsert NVARCHAR(10), FTimeInsert NVARCHAR(8), FDateUpdate NVARCHAR(10), FTimeUpdate NVARCHAR(8), InsertServerDateTime DATETIME,
  UpdateServerDateTime DATETIME, RowUpdateVersion INT, UniqueIdentifierValue NVARCHAR(36), Branch_ID BIGINT, IsSend BIT);
CREATE TABLE DeletedRecords (RowID BIGINT IDENTITY(1,1) PRIMARY KEY, Fix_PublishTables_ID INT, DeletedRowID BIGINT);
-- Lookup rows: their RowID values are the SR_Common enum values of the same name.
CREATE TABLE Fix_WhDocType1 (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_WhDocType1 VALUES (1, N'ورود به انبار'), (2, N'خروج از انبار');
-- IsInvoice: the types that are invoices with a person (purchase, sale and their returns).
CREATE TABLE Fix_WhDocType2 (RowID INT PRIMARY KEY, RowName NVARCHAR(100), Fix_WhDocType1_ID INT, IsInvoice BIT);
INSERT INTO Fix_WhDocType2 VALUES (1, N'فاکتور خرید', 1, 1), (2, N'برگشت از فروش', 1, 1), (3, N'رسید تولید', 1, 0),
  (4, N'رسید انتقال بین انبارها', 1, 0), (5, N'رسید انبارگردانی', 1, 0), (21, N'فاکتور فروش', 2, 1), (22, N'برگشت از خرید', 2, 1),
  (23, N'ضایعات', 1, 0), (24, N'حواله مصرف تولید', 2, 0), (25, N'حواله انتقال بین انبارها', 2, 0), (26, N'حواله انبارگردانی', 2, 0);
CREATE TABLE Fix_DiscountType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_DiscountType VALUES (0, N'بدون تخفیف'), (1, N'درصد'), (2, N'مبلغ');
CREATE TABLE Fix_PercentOrPrice (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_PercentOrPrice VALUES (1, N'درصد'), (2, N'مبلغ');
CREATE TABLE Fix_WhDocHTempType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_WhDocHTempType VALUES (1, N'موقت'), (2, N'لغو شده'), (3, N'بازیابی شده');
CREATE TABLE Fix_ChequeRecStatus (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_ChequeRecStatus VALUES (1, N'در جریان'), (2, N'وصول شده'), (3, N'واگذار شده به بانک'), (4, N'خرج شده'),
  (5, N'برگشتی'), (6, N'برگشتی خرج شده'), (7, N'تبدیل شده');
CREATE TABLE Fix_ChequePayStatus (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_ChequePayStatus VALUES (1, N'پاس نشده'), (2, N'پاس شده');
CREATE TABLE Fix_DocHType (RowID INT PRIMARY KEY, RowName NVARCHAR(100));
INSERT INTO Fix_DocHType VALUES (1, N'فاکتور خرید'), (2, N'فاکتور فروش'), (3, N'برگشت از خرید'), (4, N'برگشت از فروش'),
  (5, N'تغییر وضعیت چک دریافتی'), (6, N'چک پرداختی'), (7, N'سند ساده'), (8, N'وصول چک دریافتی'),
  (9, N'مانده اول دوره شخص'), (10, N'دریافت چک'), (11, N'تبدیل چک دریافتی');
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
