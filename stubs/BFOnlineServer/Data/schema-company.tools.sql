-- Stand-in tables of the tools area (company database): the configuration screen's columns, the files
-- sent to Pleo's service.
ALTER TABLE Configuration ADD COLUMN Description NVARCHAR(400) NOT NULL DEFAULT '';
ALTER TABLE Configuration ADD COLUMN Category NVARCHAR(100) NOT NULL DEFAULT '';

CREATE TABLE PleoUploads (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Created DATETIME,
  UserLogin NVARCHAR(200),
  FileName NVARCHAR(400),
  Entries INT,
  FileData VARBINARY
);
