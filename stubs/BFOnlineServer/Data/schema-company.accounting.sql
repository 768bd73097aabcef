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
