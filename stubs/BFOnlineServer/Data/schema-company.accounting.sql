-- Stand-in tables and columns of the accounting area (same form as schema-company.sql).

-- An accounting line's owner: the user who made it (ctrlCustomList lets only the owner edit or delete it without full rights).
ALTER TABLE Accounting ADD COLUMN OwnerName NVARCHAR(200) DEFAULT '';

-- The accounting columns (dimensions) a user must fill in on every line.
CREATE TABLE MustAccount (UserLogin NVARCHAR(200) COLLATE NOCASE, Dimension NVARCHAR(100) COLLATE NOCASE);
-- Selective accounting: the values of a dimension the members of a user group may use.
CREATE TABLE SelectiveItems (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, GroupId UNIQUEIDENTIFIER COLLATE NOCASE,
  Dimension NVARCHAR(100) COLLATE NOCASE, Item NVARCHAR(200) COLLATE NOCASE
);

-- Accounting lines keep their order (a template's lines are read by sortid); a list profile may use templates.
ALTER TABLE Accounting ADD COLUMN sortid INT;
ALTER TABLE ListProfiles ADD COLUMN UseTemplate BIT NOT NULL DEFAULT 0;
-- Custom-list templates (001 CustomListTemplate): a header per template; its lines are accounting lines whose ItemId
-- is the template's id.
CREATE TABLE ListTemplates (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Name NVARCHAR(200), IsPublic BIT NOT NULL DEFAULT 0,
  Profile UNIQUEIDENTIFIER COLLATE NOCASE, UserId UNIQUEIDENTIFIER COLLATE NOCASE, VendorNo NVARCHAR(50), UseAmount BIT NOT NULL DEFAULT 0,
  Created DATETIME
);

-- Accounting templates (008 AccountingTemplatesClass): a creditor's standard accounting, flow and limits; the lines come
-- from the custom-list template it names (AccountingTemplate). An invoice names the template chosen for it.
CREATE TABLE Templates (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Created DATETIME, Name NVARCHAR(200), CreditorNumber NVARCHAR(50), CreditorName NVARCHAR(200),
  Amount DECIMAL(18,2) DEFAULT 0, FlowProfileId UNIQUEIDENTIFIER COLLATE NOCASE, AutoApprove BIT NOT NULL DEFAULT 0,
  StartDate DATETIME, EndDate DATETIME, Private BIT NOT NULL DEFAULT 0, AccountingTemplate UNIQUEIDENTIFIER COLLATE NOCASE,
  Active BIT NOT NULL DEFAULT 1, CreatedBy NVARCHAR(200), OnlyLineCopy BIT NOT NULL DEFAULT 0
);
ALTER TABLE Items ADD COLUMN TemplateId UNIQUEIDENTIFIER COLLATE NOCASE;
