-- Stand-in tables and columns of the accounting area (same form as schema-company.sql).

-- An accounting line's owner: the user who made it (ctrlCustomList lets only the owner edit or delete it without full rights).
ALTER TABLE Accounting ADD COLUMN OwnerName NVARCHAR(200) DEFAULT '';
