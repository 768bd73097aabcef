-- database: 10001
-- Documents go to and come from the stand-in's FTP folder (DocumentFolder.cs sets FTPAddress and BaseFolder);
-- the program stores them in the FTP root.
UPDATE Configuration SET KeyValue = '0' WHERE KeyName IN ('FTPCONNECTION_ENGINE', 'USE_API_FILETRANSFER');
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('FTPAddress', ''), ('BASESUBFOLDER', '/'), ('BaseFolderUid', 'nordlys'), ('BaseFolderPwd', 'Ftp-2024!');
-- Quick search above the invoice list: "#" is the term typed (011 ctrlDataList TextBox_QuickSearch).
INSERT INTO Configuration (KeyName, KeyValue) VALUES
  ('LISTFILTER_STRING_V2', 'Kreditor LIKE ''%#%'' OR KreditorNo LIKE ''%#%'' OR InvoiceNo LIKE ''%#%'' OR Note LIKE ''%#%'''),
  ('LISTFILTER_NUMBER', 'DocId = # OR Belob = # OR InvoiceNo = ''#'' OR KreditorNo = ''#''');
-- A creditor picked in the fields fills these invoice columns.
INSERT INTO ColumnMappings (Name, oioPropertyName, ItemColumnName) VALUES
  ('CRED', 'Name', 'Kreditor'), ('CRED', 'CreditorNumber', 'KreditorNo'), ('CRED', 'CurrencyCode', 'CurrencyCode');
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, sortorder, showinlist, TextAlign)
  SELECT column1, 'Forfalds_dato', 'Due date', 'DATE', 0, 11, 0, 'LEFT' FROM (VALUES ('INBOX'), ('ALL'), ('APPROVED'), ('PAID'), ('ARCHIVE'), ('DELETED'));
-- An invoice whose document is an image (PNG), in Bo's inbox.
INSERT INTO Items (Id, DocId, Created, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Belob, CurrencyCode, Owner, FlowStatus) VALUES
  ('88888888-0000-0000-0000-000000001006', 1006, datetime('now', '-2 days'), 'Hanse Papier GmbH', '5004', '4650', datetime('now', '-2 days', 'start of day'), datetime('now', '+43 days', 'start of day'), 412.00, 'EUR', 'bo@nordlys.example', 0);
INSERT INTO Owners (DocumentId, UserLogin) VALUES ('88888888-0000-0000-0000-000000001006', 'bo@nordlys.example');
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, OcrText, FileData) VALUES
  ('aaaaaaaa-0000-0000-0000-000000001006', '88888888-0000-0000-0000-000000001006', datetime('now', '-2 days'), 'invoice-1006.png', 'invoice-1006.png', 'scanner', '', readfile('invoice-1006.png'));
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) VALUES ('88888888-0000-0000-0000-000000001006', datetime('now', '-2 days'), 2, 'scanner', '');
UPDATE Items SET Forfalds_dato = PaymentDate;
INSERT INTO FlowStatuses (Id, FlowStatusName) VALUES (0, 'Not in flow'), (1, 'In flow'), (2, 'Flow cancelled'), (3, 'Declined'), (4, 'Accepted'),
  (5, 'Waiting'), (6, 'Deleted'), (7, 'Exported'), (8, 'Paid'), (9, 'Archived'), (10, 'Ready for export'), (11, 'Export failed');
INSERT INTO DubParams (ColumnName, SortOrder) VALUES ('DocumentType', 1), ('InvoiceDate', 2), ('Belob', 3);
-- A creditor invoicing in euro, for the creditor picked in the fields.
INSERT INTO Creditors (Id, CreditorNumber, CVR, Name, Address1, ZipCode, City, Country, CountryCode, PaymentDays, CurrencyCode, DefaultAccount) VALUES
  ('77777777-0000-0000-0000-000000005004', '5004', '', 'Hanse Papier GmbH', 'Speicherstadt 7', '20457', 'Hamburg', 'Germany', 'DE', 45, 'EUR', '2200');
-- Folder rights of the administrators: start a flow, hand an invoice on to a user.
INSERT INTO Features (Id, KeyValue, Name, FeatureType) SELECT newid(), column1, column1, 3 FROM (VALUES ('FORWARD_DOCUMENT'));
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m
   WHERE f.KeyValue IN ('STARTFLOW', 'FORWARD_DOCUMENT');
-- Data rules: an invoice is sent into a flow or exported only with its number and creditor, and exported only with an amount.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('DOCUMENT_VALIDATION', '6');
INSERT INTO ValidationRules (ColumnName, MessageKey, Contexts) VALUES
  ('InvoiceNo', 'VALIDATION_INVOICENO_MISSING', 6), ('KreditorNo', 'VALIDATION_CREDITOR_MISSING', 6), ('Belob', 'VALIDATION_AMOUNT_MISSING', 4);
-- Folder rights of the administrators: export to the ERP system.
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m WHERE f.KeyValue = 'ERPEXPORT';

-- Each invoice folder's field profile is its own view (the field order editor lists the view's fields).
UPDATE MenuItems SET profilename = action WHERE menutype = 'LIST' AND action IN ('INBOX', 'ALL', 'APPROVED', 'PAID', 'ARCHIVE', 'DELETED');
-- The e-invoice notice: the administrators may see and send it; Kontorland's invoice 1004 came as OIOUBL.
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'OIONotification', 'OIONotification', 2);
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'OIONotification';
UPDATE Documents SET EInvoiceType = 0 WHERE ItemId = '88888888-0000-0000-0000-000000001004';

-- Folder rights of the administrators: merge invoices. The merge lists the invoices of the top-level "all invoices" folder.
UPDATE MenuItems SET parent = NULL, sortorder = 1 WHERE action = 'ALL';
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'MERGE_DOCUMENTS', 'MERGE_DOCUMENTS', 3);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m WHERE f.KeyValue = 'MERGE_DOCUMENTS';
-- The invoice's own flow, chosen in its fields.
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, sortorder, showinlist, TextAlign)
  SELECT column1, 'FlowProfileId', 'Flow', 'CBOFLOW', 0, 12, 0, 'LEFT' FROM (VALUES ('INBOX'), ('ALL'), ('APPROVED'), ('PAID'), ('ARCHIVE'), ('DELETED'));
-- Moving invoices to another company: on for Nordlys; the administrators may, in every folder.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('INTERCOMPANY_MOVEDOCUMENTS', '1');
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'INTERCOMPANY_MOVEDOCUMENTS', 'INTERCOMPANY_MOVEDOCUMENTS', 3),
  (newid(), 'INTERCOMPANY_MOVEDOCUMENTSBUTTON', 'INTERCOMPANY_MOVEDOCUMENTSBUTTON', 0);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m WHERE f.KeyValue = 'INTERCOMPANY_MOVEDOCUMENTS';
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'INTERCOMPANY_MOVEDOCUMENTSBUTTON';
-- database: server
-- Nordlys exports its invoices to e-conomic.
INSERT INTO CustomerIntegrations (CustomerId, IntegrationType, DocumentType, Name) VALUES ('11111111-0000-0000-0000-000000010001', 2, 0, 'ECONOMIC');
-- Kontorland (CVR 12345678) can send OIOUBL, Elvaerket (CVR 23456789) Peppol; Papirhuset and Hanse Papier neither.
INSERT INTO EInvoiceSenders (Identifier, OioType) VALUES ('12345678', 0), ('23456789', 1);
INSERT INTO TemplateHeaders (Id, Name, TemplateLine, TemplateHeader) VALUES
  ('dddddddd-0000-0000-0000-000000000001', 'OioNotifyMail', 'E-invoices from #Kreditor#, invoice #InvoiceNo#',
   '<p>Dear #Kreditor#,</p><p>Your invoice #InvoiceNo# reached us on paper. Please send your invoices as OIOUBL e-invoices to EAN ##CustomerEan.</p>'),
  ('dddddddd-0000-0000-0000-000000000002', 'PepolNotifyMail', 'E-invoices from #Kreditor#, invoice #InvoiceNo#',
   '<p>Dear #Kreditor#,</p><p>Your invoice #InvoiceNo# reached us on paper. Please send your invoices through Peppol to EAN ##CustomerEan.</p>');
INSERT INTO TemplateLines (Id, HeaderId, FieldType, FieldName, FieldValue, FieldValueType) VALUES
  ('dddddddd-0000-0000-0000-000000000011', 'dddddddd-0000-0000-0000-000000000001', 0, 'EAN', '##CustomerEan', 0),
  ('dddddddd-0000-0000-0000-000000000012', 'dddddddd-0000-0000-0000-000000000002', 0, 'EAN', '##CustomerEan', 0);
UPDATE Translations SET Text = 'This creditor can send e-invoices (OIOUBL).' WHERE KeyName = 'OIONOTIFY_LABELTEXT' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'This creditor can send e-invoices through Peppol.' WHERE KeyName = 'OIONOTIFY_PEPOL_LABELTEXT' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'Ask for e-invoices' WHERE KeyName = 'OIONOTIFY_LINKTEXT' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'The creditor was asked for e-invoices.' WHERE KeyName = 'OIONOTIFY_MAILSEND' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'The creditor was already asked on @@. Ask again?' WHERE KeyName = 'OIONOTIFY_MAILALLREADYSEND' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'The mail could not be written.' WHERE KeyName = 'OIONOTIFY_MAILERROR' AND LanguageKey = 'UK';
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES
  ('VALIDATION_INVOICENO_MISSING', 'UK', 'The invoice number is missing.'),
  ('VALIDATION_CREDITOR_MISSING', 'UK', 'No creditor is chosen.'),
  ('VALIDATION_AMOUNT_MISSING', 'UK', 'The amount is missing.');
-- Nordlys' second invoice company (Aarhus), for the invoices moved there.
INSERT INTO Customers (Id, Number, Name, DisplayName, Serial, CvrNumber, EAN, Active, DbType, Paid, MissingPaymentDate, DeactivationDate, MissingInvoices) VALUES
  ('11111111-0000-0000-0000-000000010002', 10002, 'Nordlys A/S', 'Nordlys A/S - Invoices Aarhus', '10002', '31415926', '5790000000002', 1, 0, 0, date('now', '+3 days'), date('now', '+5 days'), '[880412]');
INSERT INTO UserCompanies (UserId, CustomerId, IsAdmin, IsFavorite) VALUES ('22222222-0000-0000-0000-000000000001', '11111111-0000-0000-0000-000000010002', 1, 0);

-- database: 10002
-- Its documents lie in the stand-in's FTP folder beside Nordlys' own (DocumentFolder.cs), so a moved invoice keeps its file.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('DBTYPE', 'INVOICE'), ('DefaultLanguage', 'UK'), ('DefaultCurrency', 'DKK'), ('treeitem_rowcount', '0'),
  ('START_TREE_NODE', '55555555-0000-0000-0000-000000100001'), ('FTPCONNECTION_ENGINE', '0'), ('USE_API_FILETRANSFER', '0'), ('FTPTimeout', '20000'),
  ('FTPAddress', ''), ('BaseFolder', ''), ('BASESUBFOLDER', '/'), ('BaseFolderUid', 'nordlys'), ('BaseFolderPwd', 'Ftp-2024!');
INSERT INTO Users (Id, UserId, UserLogin, DisplayName, Email, MaxApprove) VALUES
  ('33333333-0000-0000-0000-000000100001', '22222222-0000-0000-0000-000000000001', 'anna@nordlys.example', 'Anna Berg', 'anna@nordlys.example', 50000);
INSERT INTO UserGroups (Id, Name, Description) VALUES ('44444444-0000-0000-0000-000000100001', 'Administrators', 'All rights');
INSERT INTO UserGroupMembers (GroupId, UserId) VALUES ('44444444-0000-0000-0000-000000100001', '33333333-0000-0000-0000-000000100001');
INSERT INTO MenuItems (id, parent, menutype, label, action, Query, CountQuery, sortorder, Countable) VALUES
  ('55555555-0000-0000-0000-000000100000', NULL, 'FOLDER', 'Invoices', 'INVOICES', 'SELECT i.* FROM Items i WHERE 0 = 1', NULL, 0, 0),
  ('55555555-0000-0000-0000-000000100001', '55555555-0000-0000-0000-000000100000', 'LIST', 'Inbox', 'INBOX',
   'SELECT i.* FROM Items i WHERE i.FlowStatus IN (0, 1, 3) AND i.Id IN (SELECT DocumentId FROM Owners WHERE UserLogin = ''%LOGIN%'') ORDER BY i.DocId DESC', NULL, 1, 1),
  ('55555555-0000-0000-0000-000000100002', '55555555-0000-0000-0000-000000100000', 'LIST', 'All invoices', 'ALL', 'SELECT i.* FROM Items i WHERE i.FlowStatus <> 6 ORDER BY i.DocId DESC', NULL, 2, 1);
INSERT INTO Features (Id, KeyValue, Name, FeatureType) SELECT newid(), column1, column1, column2 FROM (VALUES ('ADMIN', 2), ('Accounting', 0), ('VIEW', 3), ('ACCEPT', 3), ('DECLINE', 3));
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000100001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN (SELECT id FROM MenuItems UNION ALL SELECT NULL) m;
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, sortorder, showinlist, TextAlign)
  SELECT v.column1, f.column1, f.column2, f.column3, f.column4, f.column5, 1, f.column6 FROM (VALUES ('INBOX'), ('ALL')) v
   CROSS JOIN (VALUES ('DocId', 'Doc. no.', 'NUMERIC', 1, 1, 'RIGHT'), ('Kreditor', 'Creditor', 'TEXT', 0, 2, 'LEFT'), ('KreditorNo', 'Creditor no.', 'TEXT', 0, 3, 'LEFT'),
     ('InvoiceNo', 'Invoice no.', 'TEXT', 0, 4, 'LEFT'), ('InvoiceDate', 'Invoice date', 'DATE', 0, 5, 'LEFT'), ('Belob', 'Amount', 'MONEY', 0, 6, 'RIGHT'),
     ('CurrencyCode', 'Currency', 'CURRENCY', 0, 7, 'LEFT')) f;
-- Its accounting lines, as Nordlys keeps them.
INSERT INTO Accounts (AccountNo, AccountName) VALUES ('2200', 'Office supplies'), ('2750', 'Electricity and heating'), ('3100', 'Furniture');
INSERT INTO DocumentTypes (Id, Name, Label, DefaultListProfile) VALUES (0, 'INVOICE', 'Invoice', 'Kontering');
INSERT INTO ListProfiles (Id, Name, UpSertProc, DeleteProc, ValidateProc, SelectSQL) VALUES
  ('cccccccc-0000-0000-0000-000000000001', 'Kontering', 'p_Accounting_Upsert', 'p_Accounting_Delete', '',
   'SELECT Id, ItemId, LineNo, Account, Amount, Text, OwnerName FROM Accounting WHERE ItemId = ''$ObjectId$'' ORDER BY LineNo');
INSERT INTO ListColumns (Id, ListProfileId, Columnname, caption, DataType, DisplayIndex, Visible, Readonly, mandatory, DefaultValue, LookupListSQL, LookupListReturnColumnName, LookupListSearchColumns)
  SELECT newid(), 'cccccccc-0000-0000-0000-000000000001', column1, column2, column3, column4, column5, column6, column7, column8, column9, column10, column11 FROM (VALUES
    ('Id', 'Id', 3, 0, 0, 1, 0, '$NewId$', '', '', ''), ('ItemId', 'Invoice', 3, 1, 0, 1, 0, '$ObjectId$', '', '', ''), ('LineNo', 'Line', 0, 2, 1, 1, 0, '', '', '', ''),
    ('Account', 'Account', 2, 3, 1, 0, 1, '', 'SELECT AccountNo, AccountName FROM Accounts ORDER BY AccountNo', 'AccountNo', 'AccountNo,AccountName'),
    ('Amount', 'Amount', 1, 4, 1, 0, 1, '', '', '', ''), ('Text', 'Text', 2, 5, 1, 0, 0, '', '', '', ''));
