-- database: server
-- Captions of the accounting area's windows.
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES ('MANUEL_FLOW', 'UK', 'Manual flow');

-- database: 10001
-- Seed rows of the accounting area (same form as seed.sql).

-- The accounting lines' owner: hidden, filled with the user who types the line.
INSERT INTO ListColumns (Id, ListProfileId, Columnname, caption, DataType, DisplayIndex, Visible, Readonly, mandatory, DefaultValue) VALUES
  ('cccccccc-0000-0000-0000-000000000017', 'cccccccc-0000-0000-0000-000000000001', 'OwnerName', 'Owner', 2, 6, 0, 1, 0, '$User$');
UPDATE Accounting SET OwnerName = 'anna@nordlys.example';

-- Flow profiles are picked from their tree (011 ctrlCBOSelectFlow).
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('FlowProfileTree', '1');

-- Selective accounting: each user group may be given the accounts its members use (Security ▸ Groups).
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('SelectiveAccounting', '1');
UPDATE ListColumns SET Selective = 1 WHERE Id = 'cccccccc-0000-0000-0000-000000000014';

-- The accounting lines can be saved as a template and one applied (custom-list templates).
UPDATE ListProfiles SET UseTemplate = 1 WHERE Name = 'Kontering';

-- Accounting templates: the Templates menu, a template field on the invoice in the folders beside the inbox (choosing
-- one fills the accounting lines), and the template's flow started at once.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('AllowTemplates', '1'), ('Flow_Autostart', '1');
-- Startflow on an invoice already in a flow asks for a note on the change (011 ctrlDataList.beginFlow).
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('ChangeFlow_AddNote', '1');
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, sortorder, showinlist, TextAlign)
  SELECT column1, 'TemplateId', 'Template', 'CBOTEMPL', 0, 12, 0, 'LEFT' FROM (VALUES ('ALL'), ('APPROVED'), ('PAID'), ('ARCHIVE'), ('DELETED'));
-- Custom-list templates may be made public (for the accounting templates to use).
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'CUSTOMLIST_TEMPLATE_PUBLIC', 'CUSTOMLIST_TEMPLATE_PUBLIC', 2);
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'CUSTOMLIST_TEMPLATE_PUBLIC';

-- A typed account fills the line's text with the account's name (a mapping of the Account column).
INSERT INTO ListColumnMappings (Id, ListColumnId, SourceColumn, DestinationColumn, GetValueColumn, GetValueSQL) VALUES
  ('cccccccc-0000-0000-0000-000000000021', 'cccccccc-0000-0000-0000-000000000014', 'cccccccc-0000-0000-0000-000000000014',
   'cccccccc-0000-0000-0000-000000000016', 'AccountName', 'SELECT AccountName FROM Accounts WHERE AccountNo = ''$Account$''');
