-- database: server
-- Creditors area. Nordlys splits invoices (split relations, split invoices).
UPDATE Customers SET UsesInvoiceSplit = 1 WHERE Serial = '10001';

-- database: 10001
-- The new creditor's currency when none is picked; the Excel reports; split relations listed with every
-- flow offered; the CSV export's decimal sign and separator.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('DefaultCurrency', 'DKK'), ('USE_EXCEL_REPORTS', '1'), ('SPLIT_ALL_FLOWS', '1'),
  ('CSV_DECIMAL', ','), ('CSV_SEPERATOR', ';');
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'SPLITINVOISEVIEW', 'SPLITINVOISEVIEW', 2);
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'SPLITINVOISEVIEW';
-- The search folder (the search window, and from it 011's creditor picker), seen by administrators.
INSERT INTO MenuItems (id, parent, menutype, label, action, Query, CountQuery, sortorder, Countable) VALUES
  ('55555555-0000-0000-0000-000000000007', '55555555-0000-0000-0000-000000000000', 'LIST', 'SEARCH', 'SEARCH', 'SELECT i.* FROM Items i WHERE 0 = 1', NULL, 7, 0);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, '55555555-0000-0000-0000-000000000007', 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'VIEW';

-- Kontorland splits its invoices: split id AAR goes to Anna (Standard), CPH to Bo (Director). Its invoice
-- 1000 (21,400.00, deleted once split) was split into 1001 (AAR) and 1004 (CPH).
UPDATE Creditors SET IsSplit = 1, IntercompanyAccount = '5820' WHERE CreditorNumber = '5001';
INSERT INTO SplitRelations (Id, VendorNo, UserId, SplitId, FlowId) VALUES
  ('dddddddd-0000-0000-0000-000000000001', '5001', '33333333-0000-0000-0000-000000000001', 'AAR', '66666666-0000-0000-0000-000000000001'),
  ('dddddddd-0000-0000-0000-000000000002', '5001', '33333333-0000-0000-0000-000000000002', 'CPH', '66666666-0000-0000-0000-000000000002');
INSERT INTO Items (Id, DocId, Created, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Belob, CurrencyCode, IsCreditNote, Owner, FlowStatus, PaperflowId) VALUES
  ('88888888-0000-0000-0000-000000001000', 1000, datetime('now', '-7 days'), 'Kontorland A/S', '5001', 'F-2024-117', datetime('now', '-9 days', 'start of day'), datetime('now', '+21 days', 'start of day'),
   21400.00, 'DKK', 0, NULL, 6, 'PF-2024-000117');
INSERT INTO SplitInvoices (ItemId, ParentId, SplitId) VALUES
  ('88888888-0000-0000-0000-000000001001', '88888888-0000-0000-0000-000000001000', 'AAR'),
  ('88888888-0000-0000-0000-000000001004', '88888888-0000-0000-0000-000000001000', 'CPH');

-- One custom creditor field.
INSERT INTO VendorCustomFields (Id, ColumnName, Label, ColumnType, IsReadonly, SortOrder) VALUES
  ('eeeeeeee-0000-0000-0000-000000000001', 'CustomerNo', 'Our customer no.', 0, 0, 1);
INSERT INTO VendorCustomData (VendorNo, Name, Value) VALUES ('5001', 'CustomerNo', 'K-88412');

-- Excel reports: each Query is run on the stored invoices when the report is ordered.
INSERT INTO ExcelReports (ID, Name, Description, Active, Query) VALUES
  ('ffffffff-0000-0000-0000-000000000001', 'Open invoices', 'Invoices not yet approved', 1,
   'SELECT DocId, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Belob, CurrencyCode FROM Items WHERE FlowStatus IN (0, 1, 3) ORDER BY DocId'),
  ('ffffffff-0000-0000-0000-000000000002', 'Invoices per creditor', 'Number and sum of invoices per creditor', 1,
   'SELECT KreditorNo, Kreditor, count(*) AS Invoices, sum(Belob) AS Amount FROM Items WHERE FlowStatus <> 6 GROUP BY KreditorNo, Kreditor ORDER BY KreditorNo');

-- The CSV export of the folders (their view profile is empty).
INSERT INTO CSVColumns (Profile, Columnname, columntype, SortOrder) VALUES
  ('', 'DocId', 'INT', 1), ('', 'KreditorNo', 'TEXT', 2), ('', 'Kreditor', 'TEXT', 3), ('', 'InvoiceNo', 'TEXT', 4), ('', 'Belob', 'MONEY', 5), ('', 'CurrencyCode', 'TEXT', 6);

-- Invoice 1005 carries its specification as an HTML page (exported through Document/GetPdfFromHtml).
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, OcrText, FileData) VALUES
  ('aaaaaaaa-0000-0000-0000-000000011005', '88888888-0000-0000-0000-000000001005', datetime('now', '-20 days'), 'specification-1005.html',
   'specification-1005.html', 'anna@nordlys.example', '', readfile('specification-1005.html'));

-- database: 20001
-- The archive's creditor editor: its Ok button, and the currency of a creditor saved without one.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('btn_editcred', '1'), ('DefaultCurrency', 'DKK');

-- database: 30001
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('DefaultCurrency', 'DKK');
