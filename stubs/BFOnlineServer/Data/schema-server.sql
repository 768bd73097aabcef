-- Stand-in for the BFOnline server database: customers (companies), global users, translations.
-- Declared types are SQL Server's; the stand-in gives result columns the matching .NET types.
CREATE TABLE Customers (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  Number BIGINT,
  Name NVARCHAR(200),
  DisplayName NVARCHAR(200),
  Serial NVARCHAR(50) UNIQUE,
  CvrNumber NVARCHAR(20),
  EAN NVARCHAR(20),
  Active BIT NOT NULL DEFAULT 1,
  DbType INT NOT NULL DEFAULT 0,             -- 016 DTO.DatabaseType: 0 INVOICE, 1 CONTRACTARCHIVE
  Paid BIT NOT NULL DEFAULT 0,               -- the seed sets none paid
  MissingPaymentDate DATETIME,
  DeactivationDate DATETIME,
  MissingInvoices NVARCHAR(200)              -- JSON list of the unpaid billing invoice numbers
);

CREATE TABLE Users (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  Login NVARCHAR(200) COLLATE NOCASE UNIQUE,
  PasswordHash NVARCHAR(200),
  Name NVARCHAR(200),
  Enabled BIT NOT NULL DEFAULT 1,
  LanguageKey NVARCHAR(10) DEFAULT 'UK',
  eMail NVARCHAR(200),
  Phone NVARCHAR(50),
  ValidatedPhone NVARCHAR(50),
  ServiceUser BIT NOT NULL DEFAULT 0,
  Description NVARCHAR(400),
  ChangePassword BIT NOT NULL DEFAULT 0,
  Ad NVARCHAR(200),
  MailNotifications BIT NOT NULL DEFAULT 0,
  CanImpersonate BIT NOT NULL DEFAULT 0
);

CREATE TABLE UserCompanies (
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  CustomerId UNIQUEIDENTIFIER COLLATE NOCASE,
  IsAdmin BIT NOT NULL DEFAULT 0,
  IsFavorite BIT NOT NULL DEFAULT 0,
  QuickAccess BIT NOT NULL DEFAULT 0,
  PRIMARY KEY (UserId, CustomerId)
);

CREATE TABLE FolderCountActions (
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  CompanyId UNIQUEIDENTIFIER COLLATE NOCASE,
  SortOrder INT,
  Color NVARCHAR(20),
  Action NVARCHAR(100)
);

CREATE TABLE Languages (Id NVARCHAR(10) PRIMARY KEY, Description NVARCHAR(100), Culture NVARCHAR(20));

CREATE TABLE Translations (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY DEFAULT (newid()),
  KeyName NVARCHAR(200) COLLATE NOCASE,
  LanguageKey NVARCHAR(10) COLLATE NOCASE,
  Text NVARCHAR(2000),
  UNIQUE (KeyName, LanguageKey)
);

CREATE TABLE ServerConfiguration (KeyName NVARCHAR(200) COLLATE NOCASE PRIMARY KEY, KeyValue NVARCHAR(2000));

CREATE TABLE CountryCodes (Code NVARCHAR(5) PRIMARY KEY, Country NVARCHAR(100));

-- The currencies' exchange rates: the price of 100 units in Danish kroner (004 ExchangeRate).
CREATE TABLE CurrencyRates (Code NVARCHAR(5) COLLATE NOCASE PRIMARY KEY, ExchangeRate DECIMAL(18,4), Description NVARCHAR(100));

CREATE TABLE LoginLog (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  Created DATETIME,
  OperatingSystem NVARCHAR(200),
  ClientVersion NVARCHAR(50)
);

CREATE TABLE Audit (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  Serial NVARCHAR(50),
  Created DATETIME,
  Body NVARCHAR(4000)
);
