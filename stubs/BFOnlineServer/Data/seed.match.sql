-- Seed of the Match integration: Nordlys A/S matches its invoices of document type 5 against their orders in the
-- maker's Match web app, which the program shows in a browser window (frmMatchView); its administrators may open it
-- from the invoice list (Match, Requisition view) and from Administration (Match administration).

-- database: server
-- The Match web app's address: {ServerUrl} is this server's own address (Configuration/{key}); the program fills
-- in the login token, the company and the invoice and adds the target after the query string.
INSERT INTO ServerConfiguration (KeyName, KeyValue) VALUES
  ('MATCH_INTERFACE_URL', '{ServerUrl}/match/?loginToken={loginToken}&serial={serial}&itemId={itemId}');
-- The company token carries the integration as [integration type, document type]: e-conomic's orders, document type 5 (MATCH).
INSERT INTO CustomerIntegrations (CustomerId, IntegrationType, DocumentType, Name) VALUES ('11111111-0000-0000-0000-000000010001', 2, 5, 'MATCH');

-- database: 10001
-- Rights of the administrators: Match administration (the application's right) and the list's Match and
-- Requisition view buttons (folder rights, in every folder).
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'MATCH', 'MATCH', 2), (newid(), 'REQUISITIONVIEWER', 'REQUISITIONVIEWER', 3);
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue = 'MATCH';
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m WHERE f.KeyValue IN ('MATCH', 'REQUISITIONVIEWER');
-- An invoice waiting to be matched against its order (document type 5), in no one's inbox (All invoices).
INSERT INTO Items (Id, DocId, Created, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Forfalds_dato, Belob, CurrencyCode, DocumentType, Owner, FlowStatus) VALUES
  ('88888888-0000-0000-0000-000000000999', 999, datetime('now', '-12 days'), 'Hanse Papier GmbH', '5004', '2024-5518', datetime('now', '-13 days', 'start of day'),
   datetime('now', '+32 days', 'start of day'), datetime('now', '+32 days', 'start of day'), 1260.00, 'EUR', 5, NULL, 0);
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, OcrText, FileData) VALUES
  ('aaaaaaaa-0000-0000-0000-000000000999', '88888888-0000-0000-0000-000000000999', datetime('now', '-12 days'), 'invoice-999.pdf', 'invoice-999.pdf', 'scanner', '', readfile('invoice-999.pdf'));
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) VALUES ('88888888-0000-0000-0000-000000000999', datetime('now', '-12 days'), 2, 'scanner', '');
