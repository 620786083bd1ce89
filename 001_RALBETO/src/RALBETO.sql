-- RALBETO database schema, in the SQLite dialect that the data layer's SQL Server stand-in runs
-- (Mono.Data.Sqlite maps each column to a .NET type by its declared type name: SMALLINT Int16,
-- INT Int32, BIGINT Int64, BIT Boolean, DECIMAL Decimal, DATETIME DateTime, VARCHAR String).
-- One table for each table that the adapters' and readers' SQL names, with every column that SQL
-- uses. Keys written INTEGER PRIMARY KEY AUTOINCREMENT are the identity keys that an INSERT reads
-- back with SELECT SCOPE_IDENTITY(); the stand-in hands their values back as the Int16/Int32/Int64
-- the code asks for. Text columns ignore case, as the lookups expect of SQL Server's collation.
-- Foreign keys are those the adapters check: a parent that must exist on insert and update, and a
-- delete that child rows forbid (the stand-in's connections turn foreign_keys on).

CREATE TABLE [CompanyType] (
    [CompanyTypeID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CompanyTypeInactive] BIT NOT NULL,
    [CompanyTypeDesc] VARCHAR(50) COLLATE NOCASE NOT NULL
);

CREATE TABLE [CompanyStatus] (
    [CompanyStatusID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CompanyStatusDescription] VARCHAR(200) COLLATE NOCASE NOT NULL,
    [CompanyStatusActive] BIT NOT NULL
);

CREATE TABLE [Group] (
    [GroupID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [GroupName] VARCHAR(100) COLLATE NOCASE NOT NULL,
    [GroupActive] BIT NOT NULL
);

CREATE TABLE [State] (
    [StateID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [StateName] VARCHAR(50) COLLATE NOCASE NOT NULL
);

CREATE TABLE [Suburb] (
    [SuburbID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SuburbName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [SuburbPostcode] VARCHAR(10) COLLATE NOCASE NOT NULL,
    [SuburbState] VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE [Company] (
    [CompanyID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CompanyTruckRunNo] INT NOT NULL,
    [CompanyDeliveryPriority] INT NOT NULL,
    [CompanyTerminalNo] SMALLINT NOT NULL,
    [CompanyPricingLevel] SMALLINT NOT NULL,
    [CompanyInactive] BIT NOT NULL,
    [CompanyCreditDays] VARCHAR(50) COLLATE NOCASE,
    [CompanyEntity] VARCHAR(100) COLLATE NOCASE,
    [CompanyAddress] VARCHAR(200) COLLATE NOCASE NOT NULL,
    [CompanyPostalAddress] VARCHAR(200) COLLATE NOCASE,
    [CompanyWebsite] VARCHAR(80) COLLATE NOCASE NOT NULL,
    [CompanyTel] VARCHAR(50) COLLATE NOCASE,
    [CompanyFax] VARCHAR(50) COLLATE NOCASE,
    [CompanyEmailAddress] VARCHAR(250) COLLATE NOCASE,
    [CompanyCode] VARCHAR(20) COLLATE NOCASE NOT NULL,
    [CompanyReferenceCode] VARCHAR(20) COLLATE NOCASE,
    [CompanyNote] VARCHAR(200) COLLATE NOCASE,
    [CompanyOrderNote] VARCHAR(200) COLLATE NOCASE,
    [CompanySalesNote] VARCHAR(500) COLLATE NOCASE,
    [CompanyStandingOrderNo] VARCHAR(20) COLLATE NOCASE,
    [CompanyCustomText1] VARCHAR(200) COLLATE NOCASE,
    [CompanyCustomText2] VARCHAR(200) COLLATE NOCASE,
    [CompanyCustomText3] VARCHAR(200) COLLATE NOCASE,
    [CompanyCustomText4] VARCHAR(200) COLLATE NOCASE,
    [CompanyCustomText5] VARCHAR(200) COLLATE NOCASE,
    [CompanyRebate] DECIMAL(18,4),
    [CompanyDiscount] DECIMAL(18,4),
    [CompanyStatus] SMALLINT,
    [HooksOnLoan] INT,
    [CompanyRequiresOrderNo] BIT,
    [CompanyName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [CompanyPostcode] VARCHAR(10) COLLATE NOCASE,
    [CompanyContact] VARCHAR(50) COLLATE NOCASE,
    [CompanyEditDate] DATETIME,
    [CompanyStandingOrderNoDate] DATETIME,
    [SuburbID] INT NOT NULL,
    [CompanyTypeID] SMALLINT,
    [GroupID] INT,
    [StateID] INT NOT NULL,
    FOREIGN KEY ([StateID]) REFERENCES [State] ([StateID]),
    FOREIGN KEY ([SuburbID]) REFERENCES [Suburb] ([SuburbID])
);

-- A company's type and group may be left empty, which the Company adapter writes as 0 (it checks
-- only a non-zero key, and reads NULL back as 0): these two keys are checked by triggers that let
-- 0 and NULL through, with the foreign-key error the adapters look for.
CREATE TRIGGER [CompanyParentsOnInsert] BEFORE INSERT ON [Company]
WHEN (NEW.[CompanyTypeID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CompanyType] WHERE [CompanyTypeID] = NEW.[CompanyTypeID]))
  OR (NEW.[GroupID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Group] WHERE [GroupID] = NEW.[GroupID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [CompanyParentsOnUpdate] BEFORE UPDATE OF [CompanyTypeID], [GroupID] ON [Company]
WHEN (NEW.[CompanyTypeID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CompanyType] WHERE [CompanyTypeID] = NEW.[CompanyTypeID]))
  OR (NEW.[GroupID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Group] WHERE [GroupID] = NEW.[GroupID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [CompanyTypeInUse] BEFORE DELETE ON [CompanyType]
WHEN EXISTS (SELECT 1 FROM [Company] WHERE [CompanyTypeID] = OLD.[CompanyTypeID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [GroupInUse] BEFORE DELETE ON [Group]
WHEN EXISTS (SELECT 1 FROM [Company] WHERE [GroupID] = OLD.[GroupID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TABLE [EmployeePosition] (
    [EmployeePositionID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [EmployeePosition] VARCHAR(50) COLLATE NOCASE NOT NULL
);

CREATE TABLE [SecurityLevel] (
    [SecurityLevelID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SecurityLevelDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [SecurityLevelActive] BIT NOT NULL
);

CREATE TABLE [SecurityLevelDetails] (
    [SecurityLevelID] INT NOT NULL,
    [SecurityLevelForm] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [SecurityLevelFieldsEnabled] VARCHAR(500) COLLATE NOCASE NOT NULL,
    PRIMARY KEY ([SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]),
    FOREIGN KEY ([SecurityLevelID]) REFERENCES [SecurityLevel] ([SecurityLevelID])
);

CREATE TABLE [Employee] (
    [EmployeeID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [EmployeeMaster] BIT NOT NULL,
    [EmployeeCode] INT NOT NULL,
    [EmployeePassword] VARCHAR(10) COLLATE NOCASE NOT NULL,
    [EmployeeFirstName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [EmployeeLastName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [EmployeePhone] VARCHAR(15) COLLATE NOCASE NOT NULL,
    [EmployeeNote] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [EmployeeDomainUser] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [EmployeeInactive] BIT NOT NULL,
    [EmployeePositionID] INT NOT NULL,
    [SecurityLevelID] INT,
    FOREIGN KEY ([EmployeePositionID]) REFERENCES [EmployeePosition] ([EmployeePositionID])
);

-- An employee's security level may be left empty, which the Employee adapter writes back as 0 (it
-- checks only a non-zero level, and reads NULL back as 0): the level is checked by triggers that
-- let 0 and NULL through, with the foreign-key error the adapters look for.
CREATE TRIGGER [EmployeeSecurityLevelOnInsert] BEFORE INSERT ON [Employee]
WHEN NEW.[SecurityLevelID] <> 0 AND NOT EXISTS (SELECT 1 FROM [SecurityLevel] WHERE [SecurityLevelID] = NEW.[SecurityLevelID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [EmployeeSecurityLevelOnUpdate] BEFORE UPDATE OF [SecurityLevelID] ON [Employee]
WHEN NEW.[SecurityLevelID] <> 0 AND NOT EXISTS (SELECT 1 FROM [SecurityLevel] WHERE [SecurityLevelID] = NEW.[SecurityLevelID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [SecurityLevelInUse] BEFORE DELETE ON [SecurityLevel]
WHEN EXISTS (SELECT 1 FROM [Employee] WHERE [SecurityLevelID] = OLD.[SecurityLevelID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TABLE [CompanyContact] (
    [CompanyContactID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CompanyContactSunday] BIT NOT NULL,
    [CompanyContactMonday] BIT NOT NULL,
    [CompanyContactTuesday] BIT NOT NULL,
    [CompanyContactWednesday] BIT NOT NULL,
    [CompanyContactThursday] BIT NOT NULL,
    [CompanyContactFriday] BIT NOT NULL,
    [CompanyContactSaturday] BIT NOT NULL,
    [CompanyContactCompleted] BIT NOT NULL,
    [CompanyContactInactive] BIT NOT NULL,
    [CompanyContactFirstName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [CompanyContactLastName] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [CompanyContactNo] VARCHAR(15) COLLATE NOCASE NOT NULL,
    [CompanyFaxNo] VARCHAR(15) COLLATE NOCASE NOT NULL,
    [CompanyContactMobile] VARCHAR(15) COLLATE NOCASE,
    [CompanyEmail] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [CompanyContactCallTime] VARCHAR(10) COLLATE NOCASE NOT NULL,
    [CompanyContactAnotherCallDateTime] DATETIME,
    [CompanyID] INT NOT NULL,
    FOREIGN KEY ([CompanyID]) REFERENCES [Company] ([CompanyID])
);

CREATE TABLE [CallTransaction] (
    [CallTransactionID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CallDate] DATETIME NOT NULL,
    [CallNote] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [CallOrder] BIT NOT NULL,
    [CallCompleted] BIT NOT NULL,
    [EmployeeID] INT NOT NULL,
    [CompanyContactID] INT NOT NULL,
    FOREIGN KEY ([EmployeeID]) REFERENCES [Employee] ([EmployeeID]),
    FOREIGN KEY ([CompanyContactID]) REFERENCES [CompanyContact] ([CompanyContactID])
);

CREATE TABLE [FreightCompany] (
    [FreightCompanyID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [FreightCompanyDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [FreightCompanyActive] BIT NOT NULL
);

CREATE TABLE [OrdersLocation] (
    [OrdersLocationID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [OrdersLocationDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [OrdersLocationActive] BIT NOT NULL
);

CREATE TABLE [CreditReason] (
    [CreditReasonID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CreditReasonDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [CreditReasonActive] BIT NOT NULL
);

CREATE TABLE [Cypher] (
    [CyhperType] VARCHAR(20) COLLATE NOCASE NOT NULL,
    PRIMARY KEY ([CyhperType])
);

CREATE TABLE [ProductType] (
    [ProductTypeID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductType] VARCHAR(50) COLLATE NOCASE NOT NULL
);

CREATE TABLE [ProductPackaging] (
    [ProductPackagingID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductPackaging] VARCHAR(50) COLLATE NOCASE NOT NULL
);

CREATE TABLE [ProductArea] (
    [ProductAreaID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductAreaDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [ProductAreaSortOrder] INT,
    [ProductAreaActive] BIT NOT NULL
);

CREATE TABLE [ProductLocation] (
    [ProductLocationID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductLocationDescription] VARCHAR(100) COLLATE NOCASE NOT NULL,
    [ProductLocationActive] BIT NOT NULL
);

CREATE TABLE [ProductGroup] (
    [ProductGroupID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductGroupDescription] VARCHAR(200) COLLATE NOCASE NOT NULL,
    [ProductGroupActive] BIT NOT NULL
);

CREATE TABLE [Specie] (
    [SpecieCode] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SpecieDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [SpecieActive] BIT NOT NULL
);

CREATE TABLE [UnitOfMeasure] (
    [UnitOfMeasureID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [UnitOfMeasureDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [UnitOfMeasureActive] BIT NOT NULL
);

CREATE TABLE [Product] (
    [ProductID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ProductTax] BIT,
    [ProductInactive] BIT NOT NULL,
    [ProductWeightBased] BIT NOT NULL,
    [ProductWeight] DECIMAL(18,4),
    [PriceLvl1] DECIMAL(18,4) NOT NULL,
    [PriceLvl2] DECIMAL(18,4) NOT NULL,
    [PriceLvl3] DECIMAL(18,4) NOT NULL,
    [PriceLvl4] DECIMAL(18,4) NOT NULL,
    [PriceLvl5] DECIMAL(18,4) NOT NULL,
    [PriceLvl6] DECIMAL(18,4) NOT NULL,
    [PriceLvl7] DECIMAL(18,4) NOT NULL,
    [PriceLvl8] DECIMAL(18,4) NOT NULL,
    [PriceLvl9] DECIMAL(18,4) NOT NULL,
    [PriceLvl10] DECIMAL(18,4) NOT NULL,
    [PriceLvl11] DECIMAL(18,4) NOT NULL,
    [PriceLvl12] DECIMAL(18,4) NOT NULL,
    [PriceLvl13] DECIMAL(18,4) NOT NULL,
    [PriceLvl14] DECIMAL(18,4) NOT NULL,
    [PriceLvl15] DECIMAL(18,4) NOT NULL,
    [PriceLvl16] DECIMAL(18,4) NOT NULL,
    [PriceLvl17] DECIMAL(18,4) NOT NULL,
    [PriceLvl18] DECIMAL(18,4) NOT NULL,
    [PriceLvl19] DECIMAL(18,4) NOT NULL,
    [PriceLvl20] DECIMAL(18,4) NOT NULL,
    [PriceLvl21] DECIMAL(18,4),
    [PriceLvl22] DECIMAL(18,4),
    [PriceLvl23] DECIMAL(18,4),
    [PriceLvl24] DECIMAL(18,4),
    [PriceLvl25] DECIMAL(18,4),
    [PriceLvl26] DECIMAL(18,4),
    [PriceLvl27] DECIMAL(18,4),
    [PriceLvl28] DECIMAL(18,4),
    [PriceLvl29] DECIMAL(18,4),
    [PriceLvl30] DECIMAL(18,4),
    [ProductPLUCode] VARCHAR(16) COLLATE NOCASE NOT NULL,
    [ProductEANBarcode] BIGINT NOT NULL,
    [ProductAccountingCode] VARCHAR(20) COLLATE NOCASE NOT NULL,
    [ProductCustomerCode] VARCHAR(20) COLLATE NOCASE,
    [ProductDescription] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [ProductBrandName] VARCHAR(50) COLLATE NOCASE,
    [ProductTypeOrder] VARCHAR(50) COLLATE NOCASE,
    [ProductCost] DECIMAL(18,4),
    [ProductPrice] DECIMAL(18,4) NOT NULL,
    [ProductOrderWarn] BIT,
    [ProductCustomText1] VARCHAR(20) COLLATE NOCASE,
    [ProductCustomText2] VARCHAR(500) COLLATE NOCASE,
    [ProductCustomText3] VARCHAR(50) COLLATE NOCASE,
    [ProductCustomText4] VARCHAR(50) COLLATE NOCASE,
    [ProductCustomText5] VARCHAR(50) COLLATE NOCASE,
    [ProductReplacementCode1] VARCHAR(16) COLLATE NOCASE,
    [ProductReplacementCode2] VARCHAR(16) COLLATE NOCASE,
    [ProductCurrentQTY] DECIMAL(18,4),
    [ProductCurrentWeight] DECIMAL(18,4),
    [ProductTypeID] INT NOT NULL,
    [ProductPackagingID] INT NOT NULL,
    [CompanyTypeID] SMALLINT,
    [CyhperType] VARCHAR(20) COLLATE NOCASE NOT NULL,
    [ProductLocationID] INT,
    [ProductAreaID] INT,
    [SpecieCode] SMALLINT,
    [ProductGroupID] INT,
    [UnitOfMeasureID] INT,
    FOREIGN KEY ([ProductTypeID]) REFERENCES [ProductType] ([ProductTypeID]),
    FOREIGN KEY ([ProductPackagingID]) REFERENCES [ProductPackaging] ([ProductPackagingID]),
    FOREIGN KEY ([CyhperType]) REFERENCES [Cypher] ([CyhperType])
);

-- A product's company type, location, area, species, group and unit of measure may be left empty,
-- which the Product adapter writes as 0 (it accepts a zero key with no row, and reads NULL back as
-- 0): these keys are checked by triggers that let 0 and NULL through, with the foreign-key error the
-- adapters look for.
CREATE TRIGGER [ProductParentsOnInsert] BEFORE INSERT ON [Product]
WHEN (NEW.[CompanyTypeID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CompanyType] WHERE [CompanyTypeID] = NEW.[CompanyTypeID]))
  OR (NEW.[ProductLocationID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductLocation] WHERE [ProductLocationID] = NEW.[ProductLocationID]))
  OR (NEW.[ProductAreaID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductArea] WHERE [ProductAreaID] = NEW.[ProductAreaID]))
  OR (NEW.[SpecieCode] <> 0 AND NOT EXISTS (SELECT 1 FROM [Specie] WHERE [SpecieCode] = NEW.[SpecieCode]))
  OR (NEW.[ProductGroupID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductGroup] WHERE [ProductGroupID] = NEW.[ProductGroupID]))
  OR (NEW.[UnitOfMeasureID] <> 0 AND NOT EXISTS (SELECT 1 FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = NEW.[UnitOfMeasureID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [ProductParentsOnUpdate] BEFORE UPDATE OF [CompanyTypeID], [ProductLocationID], [ProductAreaID], [SpecieCode], [ProductGroupID], [UnitOfMeasureID] ON [Product]
WHEN (NEW.[CompanyTypeID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CompanyType] WHERE [CompanyTypeID] = NEW.[CompanyTypeID]))
  OR (NEW.[ProductLocationID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductLocation] WHERE [ProductLocationID] = NEW.[ProductLocationID]))
  OR (NEW.[ProductAreaID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductArea] WHERE [ProductAreaID] = NEW.[ProductAreaID]))
  OR (NEW.[SpecieCode] <> 0 AND NOT EXISTS (SELECT 1 FROM [Specie] WHERE [SpecieCode] = NEW.[SpecieCode]))
  OR (NEW.[ProductGroupID] <> 0 AND NOT EXISTS (SELECT 1 FROM [ProductGroup] WHERE [ProductGroupID] = NEW.[ProductGroupID]))
  OR (NEW.[UnitOfMeasureID] <> 0 AND NOT EXISTS (SELECT 1 FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = NEW.[UnitOfMeasureID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [CompanyTypeProductsInUse] BEFORE DELETE ON [CompanyType]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [CompanyTypeID] = OLD.[CompanyTypeID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [ProductLocationProductsInUse] BEFORE DELETE ON [ProductLocation]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [ProductLocationID] = OLD.[ProductLocationID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [ProductAreaProductsInUse] BEFORE DELETE ON [ProductArea]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [ProductAreaID] = OLD.[ProductAreaID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [SpecieProductsInUse] BEFORE DELETE ON [Specie]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [SpecieCode] = OLD.[SpecieCode])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [ProductGroupProductsInUse] BEFORE DELETE ON [ProductGroup]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [ProductGroupID] = OLD.[ProductGroupID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [UnitOfMeasureProductsInUse] BEFORE DELETE ON [UnitOfMeasure]
WHEN EXISTS (SELECT 1 FROM [Product] WHERE [UnitOfMeasureID] = OLD.[UnitOfMeasureID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TABLE [ProductException] (
    [ProductID] INT NOT NULL,
    [ExceptionPrice] DECIMAL(18,4) NOT NULL,
    [ExceptionStartDate] DATETIME NOT NULL,
    [ExceptionEndDate] DATETIME NOT NULL,
    [ExceptionDateRequired] BIT NOT NULL,
    [ExceptionActive] BIT NOT NULL,
    [CompanyID] INT NOT NULL,
    PRIMARY KEY ([ProductID], [CompanyID]),
    FOREIGN KEY ([ProductID]) REFERENCES [Product] ([ProductID]),
    FOREIGN KEY ([CompanyID]) REFERENCES [Company] ([CompanyID])
);

CREATE TABLE [Specials] (
    [SpecialID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SpecialDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [SpecialStartDate] DATETIME NOT NULL,
    [SpecialEndDate] DATETIME NOT NULL,
    [SpecialAllLevels] BIT NOT NULL,
    [SpecialActive] BIT NOT NULL
);

CREATE TABLE [SpecialsProducts] (
    [SpecialID] INT NOT NULL,
    [SpecialPrice] DECIMAL(18,4) NOT NULL,
    [ProductID] INT NOT NULL,
    PRIMARY KEY ([SpecialID], [ProductID]),
    FOREIGN KEY ([SpecialID]) REFERENCES [Specials] ([SpecialID]),
    FOREIGN KEY ([ProductID]) REFERENCES [Product] ([ProductID])
);

CREATE TABLE [SpecialsCompany] (
    [SpecialID] INT NOT NULL,
    [CompanyID] INT NOT NULL,
    PRIMARY KEY ([SpecialID], [CompanyID]),
    FOREIGN KEY ([SpecialID]) REFERENCES [Specials] ([SpecialID]),
    FOREIGN KEY ([CompanyID]) REFERENCES [Company] ([CompanyID])
);

CREATE TABLE [Orders] (
    [OrderID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [OrderDiscount] DECIMAL(18,4),
    [OrderNote] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [OrderDelivery] BIT NOT NULL,
    [OrderExported] BIT,
    [OrderReady] BIT,
    [OrderPrinted] BIT,
    [OrderSlip] BIT,
    [OrderLocked] BIT,
    [OrderHalfPackaged] BIT NOT NULL,
    [OrderPackaged] BIT NOT NULL,
    [OrderPickup] BIT NOT NULL,
    [CreditInvoiceNum] VARCHAR(20) COLLATE NOCASE,
    [CreditNote] VARCHAR(500) COLLATE NOCASE,
    [OrderNo] VARCHAR(24) COLLATE NOCASE NOT NULL,
    [OrderedDate] DATETIME NOT NULL,
    [OrderInstructions] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [OrderCartonCount] INT,
    [OrderHookCount] INT,
    [OrderCheckoutDate] DATETIME NOT NULL,
    [OrderAccountID] VARCHAR(50) COLLATE NOCASE,
    [OrderInactive] BIT NOT NULL,
    [OrderLockDateTime] DATETIME,
    [EmployeeID] INT NOT NULL,
    [SalesRepID] INT,
    [CompanyID] INT,
    [OrdersLocationID] INT,
    [CreditReasonID] INT,
    [FreightCompanyID] INT,
    FOREIGN KEY ([EmployeeID]) REFERENCES [Employee] ([EmployeeID])
);

-- An order's sales rep, company, location, credit reason and freight company may be left empty,
-- which the Orders adapter writes back as 0 (it checks only a non-zero key, and reads NULL back as
-- 0): these keys are checked by triggers that let 0 and NULL through, with the foreign-key error
-- the adapters look for, and a parent that orders use can't be deleted.
CREATE TRIGGER [OrdersParentsOnInsert] BEFORE INSERT ON [Orders]
WHEN (NEW.[SalesRepID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Employee] WHERE [EmployeeID] = NEW.[SalesRepID]))
  OR (NEW.[CompanyID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Company] WHERE [CompanyID] = NEW.[CompanyID]))
  OR (NEW.[OrdersLocationID] <> 0 AND NOT EXISTS (SELECT 1 FROM [OrdersLocation] WHERE [OrdersLocationID] = NEW.[OrdersLocationID]))
  OR (NEW.[CreditReasonID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CreditReason] WHERE [CreditReasonID] = NEW.[CreditReasonID]))
  OR (NEW.[FreightCompanyID] <> 0 AND NOT EXISTS (SELECT 1 FROM [FreightCompany] WHERE [FreightCompanyID] = NEW.[FreightCompanyID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [OrdersParentsOnUpdate] BEFORE UPDATE OF [SalesRepID], [CompanyID], [OrdersLocationID], [CreditReasonID], [FreightCompanyID] ON [Orders]
WHEN (NEW.[SalesRepID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Employee] WHERE [EmployeeID] = NEW.[SalesRepID]))
  OR (NEW.[CompanyID] <> 0 AND NOT EXISTS (SELECT 1 FROM [Company] WHERE [CompanyID] = NEW.[CompanyID]))
  OR (NEW.[OrdersLocationID] <> 0 AND NOT EXISTS (SELECT 1 FROM [OrdersLocation] WHERE [OrdersLocationID] = NEW.[OrdersLocationID]))
  OR (NEW.[CreditReasonID] <> 0 AND NOT EXISTS (SELECT 1 FROM [CreditReason] WHERE [CreditReasonID] = NEW.[CreditReasonID]))
  OR (NEW.[FreightCompanyID] <> 0 AND NOT EXISTS (SELECT 1 FROM [FreightCompany] WHERE [FreightCompanyID] = NEW.[FreightCompanyID]))
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [SalesRepInUse] BEFORE DELETE ON [Employee]
WHEN EXISTS (SELECT 1 FROM [Orders] WHERE [SalesRepID] = OLD.[EmployeeID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [CompanyOrdersInUse] BEFORE DELETE ON [Company]
WHEN EXISTS (SELECT 1 FROM [Orders] WHERE [CompanyID] = OLD.[CompanyID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [OrdersLocationInUse] BEFORE DELETE ON [OrdersLocation]
WHEN EXISTS (SELECT 1 FROM [Orders] WHERE [OrdersLocationID] = OLD.[OrdersLocationID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [CreditReasonInUse] BEFORE DELETE ON [CreditReason]
WHEN EXISTS (SELECT 1 FROM [Orders] WHERE [CreditReasonID] = OLD.[CreditReasonID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TRIGGER [FreightCompanyInUse] BEFORE DELETE ON [FreightCompany]
WHEN EXISTS (SELECT 1 FROM [Orders] WHERE [FreightCompanyID] = OLD.[FreightCompanyID])
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TABLE [OrdersDetails] (
    [OrderID] INT NOT NULL,
    [OrderItemWeight] DECIMAL(18,4),
    [InPickingList] BIT NOT NULL,
    [OrderItemWeightBased] BIT NOT NULL,
    [OrderItemType] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [ItemUnitPrice] DECIMAL(18,4) NOT NULL,
    [ItemQuantity] DECIMAL(18,4) NOT NULL,
    [OrderItemQuantity] DECIMAL(18,4),
    [ProductPick] BIT NOT NULL,
    [PriceChangeReason] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [OrderItemNote] VARCHAR(2000) COLLATE NOCASE NOT NULL,
    [OrderDetailsID] INT,
    [OrderItemPickInfo] VARCHAR(50) COLLATE NOCASE,
    [OrderItemStatusCode] VARCHAR(3) COLLATE NOCASE,
    [OrderItemReady] BIT,
    [ProductID] INT NOT NULL,
    PRIMARY KEY ([OrderID], [ProductID]),
    FOREIGN KEY ([OrderID]) REFERENCES [Orders] ([OrderID]),
    FOREIGN KEY ([ProductID]) REFERENCES [Product] ([ProductID])
);

CREATE TABLE [OrderTemplates] (
    [OrderTemplateID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [OrderTemplateDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [OrderTemplateActive] BIT NOT NULL,
    [CompanyID] INT NOT NULL,
    FOREIGN KEY ([CompanyID]) REFERENCES [Company] ([CompanyID])
);

CREATE TABLE [OrderTemplatesDetails] (
    [OrderTemplateID] INT NOT NULL,
    [OrderTemplateQty] DECIMAL(18,4) NOT NULL,
    [OrderTemplatePrice] DECIMAL(18,4) NOT NULL,
    [OrderTemplateItemType] VARCHAR(50) COLLATE NOCASE,
    [OrderTemplateNote] VARCHAR(2000) COLLATE NOCASE NOT NULL,
    [ProductID] INT NOT NULL,
    PRIMARY KEY ([OrderTemplateID], [ProductID]),
    FOREIGN KEY ([OrderTemplateID]) REFERENCES [OrderTemplates] ([OrderTemplateID]),
    FOREIGN KEY ([ProductID]) REFERENCES [Product] ([ProductID])
);

CREATE TABLE [Vehicle] (
    [VehicleID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CarPlate] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [VehicleModel] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [VehicleNote] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [VehicleCapacity] INT NOT NULL,
    [VehicleInactive] BIT NOT NULL
);

CREATE TABLE [Delivery] (
    [DeliveryID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [DeliveryInactive] BIT NOT NULL,
    [DeliveryDate] DATETIME NOT NULL,
    [VehicleID] INT NOT NULL,
    [EmployeeID] INT NOT NULL,
    FOREIGN KEY ([VehicleID]) REFERENCES [Vehicle] ([VehicleID]),
    FOREIGN KEY ([EmployeeID]) REFERENCES [Employee] ([EmployeeID])
);

CREATE TABLE [DeliveryDetails] (
    [DeliveryID] INT NOT NULL,
    [DeliveryPriority] SMALLINT NOT NULL,
    [DeliveryInstructions] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [OrderID] INT NOT NULL,
    PRIMARY KEY ([DeliveryID], [OrderID]),
    FOREIGN KEY ([DeliveryID]) REFERENCES [Delivery] ([DeliveryID]),
    FOREIGN KEY ([OrderID]) REFERENCES [Orders] ([OrderID])
);

CREATE TABLE [Credits] (
    [CreditID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [RequestedDate] DATETIME NOT NULL,
    [CustomerReference] VARCHAR(20) COLLATE NOCASE NOT NULL,
    [Imported] BIT NOT NULL,
    [Comment] VARCHAR(500) COLLATE NOCASE NOT NULL,
    [CreditApproved] BIT NOT NULL,
    [OrderID] INT NOT NULL,
    [ApprovedByID] INT NOT NULL,
    FOREIGN KEY ([OrderID]) REFERENCES [Orders] ([OrderID]),
    FOREIGN KEY ([ApprovedByID]) REFERENCES [Employee] ([EmployeeID])
);

CREATE TABLE [CreditsLines] (
    [CreditID] INT NOT NULL,
    [CreditLineID] INT NOT NULL,
    [RequestedQuantity] DECIMAL(18,4) NOT NULL,
    [RequestedItemPrice] DECIMAL(18,4),
    [AcceptedQuantity] DECIMAL(18,4) NOT NULL,
    [AcceptedItemPrice] DECIMAL(18,4) NOT NULL,
    [Notes] VARCHAR(200) COLLATE NOCASE NOT NULL,
    [CreditLineApproved] BIT NOT NULL,
    [ProductID] INT NOT NULL,
    PRIMARY KEY ([CreditID], [CreditLineID]),
    FOREIGN KEY ([CreditID]) REFERENCES [Credits] ([CreditID]),
    FOREIGN KEY ([ProductID]) REFERENCES [Product] ([ProductID])
);

CREATE TABLE [LogType] (
    [fldLogTypeID] INT NOT NULL,
    [fldLogTypeDescription] VARCHAR(50) COLLATE NOCASE NOT NULL,
    PRIMARY KEY ([fldLogTypeID])
);

CREATE TABLE [Log] (
    [fldLogID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [fldLogDateTime] DATETIME NOT NULL,
    [fldLogDescription] VARCHAR(1000) COLLATE NOCASE NOT NULL,
    [fldLogTypeID] INT NOT NULL,
    [EmployeeID] INT NOT NULL,
    FOREIGN KEY ([fldLogTypeID]) REFERENCES [LogType] ([fldLogTypeID]),
    FOREIGN KEY ([EmployeeID]) REFERENCES [Employee] ([EmployeeID])
);

CREATE TABLE [Config] (
    [fldConfigKey] VARCHAR(50) COLLATE NOCASE NOT NULL,
    [fldConfigValue] VARCHAR(500) COLLATE NOCASE NOT NULL,
    PRIMARY KEY ([fldConfigKey])
);
