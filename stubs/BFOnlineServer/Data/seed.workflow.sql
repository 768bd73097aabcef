-- Seed of the workflow area: Nordlys' administrators may cancel a running flow and start the payment flow of
-- approved invoices; the payment approvers (NovemberFirst_PaymentGroup, seed.tools.sql) approve and pay from the inbox.

-- database: server
UPDATE Translations SET Text = 'Cancel flow' WHERE KeyName = 'CANCELFLOW' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'Cancel the flow of the selected invoices?' WHERE KeyName = 'ASK_CANCELFLOW' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'Start payment flow' WHERE KeyName = 'STARTPAYMENTFLOW' AND LanguageKey = 'UK';
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES
  ('VALIDATION_PAYMENT_INVOICEDATE_MISSING', 'UK', 'The invoice date is missing, so the payment has no due date.');

-- database: 10001
-- Folder rights: the administrators cancel flows where invoices in a flow are listed (the inbox and all invoices)
-- and start the payment flow in the approved folder; administrators and approvers approve and pay in the inbox,
-- which the program then shows only to members of the payment group who are among the payment flow's users.
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'CANCELFLOW', 'CANCELFLOW', 3),
  (newid(), 'STARTPAYMENTFLOW', 'STARTPAYMENTFLOW', 3), (newid(), 'ACCEPT_AND_PAY', 'ACCEPT_AND_PAY', 3);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f JOIN MenuItems m
   WHERE (f.KeyValue = 'CANCELFLOW' AND m.action IN ('INBOX', 'ALL')) OR (f.KeyValue = 'STARTPAYMENTFLOW' AND m.action = 'APPROVED')
      OR (f.KeyValue = 'ACCEPT_AND_PAY' AND m.action = 'INBOX');
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000002', f.Id, m.id, 1, 0, 0, 1, 0 FROM Features f JOIN MenuItems m
   WHERE f.KeyValue = 'ACCEPT_AND_PAY' AND m.action = 'INBOX';

-- The payment flow, as Administration > NovemberFirst administration makes it (001 ctrlNovemberFirstAdministration):
-- type 5, hidden, one rejection ends it; the payment group's members approve in turn.
INSERT INTO StepFlowProfiles (Id, Name, Description, FlowType, IsActive, Groupname, Visible, RejectCount, ApproveCount, MinFlowCount, IsPaymentFlow) VALUES
  ('66666666-0000-0000-0000-000000000005', 'Payment Flow - November First', '', 5, 1, '', 0, 1, 3, 3, 1);
INSERT INTO StepFlowProfileUsers (StepFlowProfileId, UserLogin, FlowIndex) VALUES
  ('66666666-0000-0000-0000-000000000005', 'bo@nordlys.example', 0),
  ('66666666-0000-0000-0000-000000000005', 'cecilie@nordlys.example', 1),
  ('66666666-0000-0000-0000-000000000005', 'dan@nordlys.example', 2);
INSERT INTO FlowStatuses (Id, FlowStatusName) VALUES (17, 'In payment flow');

-- Payment rule: an invoice goes into the payment flow only with its invoice date (its due date is counted from it).
INSERT INTO ValidationRules (ColumnName, MessageKey, Contexts, Optional) VALUES ('InvoiceDate', 'VALIDATION_PAYMENT_INVOICEDATE_MISSING', 8, 0);

-- Two more invoices approved by Bo (Director): 1051 is ready for payment, 1052 came without an invoice date.
INSERT INTO Items (Id, DocId, Created, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Forfalds_dato, Belob, CurrencyCode, IsCreditNote, Owner, FlowStatus, FlowId, CurrentFlowId) VALUES
  ('88888888-0000-0000-0000-000000001051', 1051, datetime('now', '-16 days'), 'Hanse Papier GmbH', '5004', '4702', datetime('now', '-17 days', 'start of day'),
   datetime('now', '+28 days', 'start of day'), datetime('now', '+28 days', 'start of day'), 960.00, 'EUR', 0, NULL, 4, '99999999-0000-0000-0000-000000001051', '99999999-0000-0000-0000-000000001051'),
  ('88888888-0000-0000-0000-000000001052', 1052, datetime('now', '-12 days'), 'Hanse Papier GmbH', '5004', '4731', NULL,
   NULL, NULL, 1310.00, 'EUR', 0, NULL, 4, '99999999-0000-0000-0000-000000001052', '99999999-0000-0000-0000-000000001052');
INSERT INTO Flows (Id, FlowProfileId, DocumentId, Created, Ended, EndResult, CurrentStep, StartedBy) VALUES
  ('99999999-0000-0000-0000-000000001051', '66666666-0000-0000-0000-000000000002', '88888888-0000-0000-0000-000000001051', datetime('now', '-16 days'), datetime('now', '-15 days'), 4, 1, 'anna@nordlys.example'),
  ('99999999-0000-0000-0000-000000001052', '66666666-0000-0000-0000-000000000002', '88888888-0000-0000-0000-000000001052', datetime('now', '-12 days'), datetime('now', '-11 days'), 4, 1, 'anna@nordlys.example');
INSERT INTO FlowReplies (FlowId, DocumentId, FlowProfileId, FlowIndex, UserLogin, Flowreply, Created)
  SELECT Id, DocumentId, FlowProfileId, 0, 'bo@nordlys.example', 1, Ended FROM Flows WHERE DocumentId IN ('88888888-0000-0000-0000-000000001051', '88888888-0000-0000-0000-000000001052');
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT f.DocumentId, CASE WHEN e.column1 = 2 THEN f.Created WHEN e.column1 IN (9, 1) THEN datetime(f.Created, '+1 minutes') ELSE f.Ended END,
         e.column1, e.column2, '' FROM Flows f CROSS JOIN (VALUES (2, 'scanner'), (9, 'anna@nordlys.example'), (1, 'bo@nordlys.example'), (4, 'bo@nordlys.example'), (6, 'bo@nordlys.example')) e
   WHERE f.DocumentId IN ('88888888-0000-0000-0000-000000001051', '88888888-0000-0000-0000-000000001052');
INSERT INTO Accounting (Id, ItemId, LineNo, Account, Amount, Text, OwnerName) VALUES
  ('bbbbbbbb-0000-0000-0000-000000001051', '88888888-0000-0000-0000-000000001051', 1, '2200', 960.00, 'Copy paper', 'anna@nordlys.example'),
  ('bbbbbbbb-0000-0000-0000-000000001052', '88888888-0000-0000-0000-000000001052', 1, '2200', 1310.00, 'Envelopes', 'anna@nordlys.example');
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, OcrText, FileData)
  SELECT 'aaaaaaaa-0000-0000-0000-00000000' || column1, '88888888-0000-0000-0000-00000000' || column1, datetime('now', '-16 days'),
         'invoice-' || column1 || '.pdf', 'invoice-' || column1 || '.pdf', 'scanner', '', readfile('invoice-' || column1 || '.pdf')
    FROM (VALUES ('1051'), ('1052'));
