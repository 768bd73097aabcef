-- Stand-in for the BFOnline server database, own profile: two-factor and the verified phone, the
-- forgotten password, out of office with its deputies, the mileage settings.
ALTER TABLE Users ADD COLUMN TwoFactor BIT NOT NULL DEFAULT 0;   -- logs in with a code sent by SMS to ValidatedPhone
ALTER TABLE Customers ADD COLUMN UsesMilage BIT NOT NULL DEFAULT 0;   -- the company uses the mileage (travel) module

CREATE TABLE VerificationCodes (
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  Phone NVARCHAR(50),
  Code NVARCHAR(10),
  Created DATETIME
);

CREATE TABLE PasswordResets (
  Token NVARCHAR(64) PRIMARY KEY,
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  Created DATETIME,
  Used BIT NOT NULL DEFAULT 0
);

CREATE TABLE OutOfOffice (
  UserId UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  Active BIT NOT NULL DEFAULT 0,
  Unlimited BIT NOT NULL DEFAULT 0,
  StartDate DATETIME,
  EndDate DATETIME
);

-- 016 DTO.CompanyDeputyInfo: per company either a company user (Users.Id of that company) or a flow profile.
CREATE TABLE OutOfOfficeDeputies (
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  CompanyId UNIQUEIDENTIFIER COLLATE NOCASE,
  DeputyUser UNIQUEIDENTIFIER COLLATE NOCASE,
  DeputyFlow UNIQUEIDENTIFIER COLLATE NOCASE,
  PRIMARY KEY (UserId, CompanyId)
);

CREATE TABLE MileageSettings (UserId UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, DefaultRegNo NVARCHAR(20));
