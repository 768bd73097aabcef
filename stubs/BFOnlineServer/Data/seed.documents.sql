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
  ('88888888-0000-0000-0000-000000001006', 1006, datetime('now', '-2 days'), 'Hanse Papier GmbH', '5004', '4650', date('now', '-2 days'), date('now', '+43 days'), 412.00, 'EUR', 'bo@nordlys.example', 0);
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
INSERT INTO Features (Id, KeyValue, Name) VALUES (newid(), 'OIONotification', 'OIONotification');
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'OIONotification';
UPDATE Documents SET EInvoiceType = 0 WHERE ItemId = '88888888-0000-0000-0000-000000001004';

-- Folder rights of the administrators: merge invoices. The merge lists the invoices of the top-level "all invoices" folder.
UPDATE MenuItems SET parent = NULL, sortorder = 1 WHERE action = 'ALL';
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'MERGE_DOCUMENTS', 'MERGE_DOCUMENTS', 3);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m WHERE f.KeyValue = 'MERGE_DOCUMENTS';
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
