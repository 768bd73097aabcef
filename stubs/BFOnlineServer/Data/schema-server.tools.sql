-- Stand-in tables of the tools area (server database): the customer's address, the NovemberFirst
-- bank behind the web API (the payments it keeps, the currencies it takes per country).
ALTER TABLE Customers ADD COLUMN UsesNovemberFirst BIT NOT NULL DEFAULT 0;

CREATE TABLE CustomerAddresses (
  CustomerId UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  Street1 NVARCHAR(200), Street2 NVARCHAR(200), ZipCode NVARCHAR(20), Town NVARCHAR(100), Country NVARCHAR(100), CountryCode NVARCHAR(5)
);

CREATE TABLE NovemberFirstPayments (
  Reference NVARCHAR(50) PRIMARY KEY,
  Serial NVARCHAR(50),
  ItemId UNIQUEIDENTIFIER COLLATE NOCASE,
  Created DATETIME,
  Amount DECIMAL(18,2),
  CurrencyCode NVARCHAR(5),
  CreditorNo NVARCHAR(50),
  CreatedBy NVARCHAR(200)
);

-- Direction: FROM (the payer's account currency) or TO (the payee's).
CREATE TABLE NovemberFirstCurrencies (CountryCode NVARCHAR(5), Direction NVARCHAR(4), CurrencyCode NVARCHAR(5));

-- Global users (the support menu's GlobalUser Add); the password is kept as the MD5 hash the program sends.
CREATE TABLE GlobalUsers (Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Login NVARCHAR(200) COLLATE NOCASE UNIQUE, Password NVARCHAR(100), Displayname NVARCHAR(200), Email NVARCHAR(200) COLLATE NOCASE, Created DATETIME);
