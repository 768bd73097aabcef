-- Seed of the OCR optimisation request: the document pane's Optimize button sends support a mail about an invoice
-- that came through Paperflow's OCR. The mail's header is the server's template in the user's language, its
-- subject the translated OPTIMIZE_OCR_HEADER.

-- database: server
INSERT INTO TemplateHeaders (Id, Name, TemplateLine, TemplateHeader, TemplateLanguage) VALUES
  ('dddddddd-0000-0000-0000-000000000101', 'OCROptimizationMail', '',
   '<p>Please optimise the OCR reading of this invoice.</p><p>Company: ###DISPLAY_NAME### (serial ###SerialNumber###)<br>User: ###USER_LOGIN###<br>Invoice: ###DOCID###<br>Paperflow id: ###PAPERFLOW_ID###</p>', 'UK'),
  ('dddddddd-0000-0000-0000-000000000102', 'OCROptimizationMail', '',
   '<p>Optimer venligst OCR-aflæsningen af denne faktura.</p><p>Virksomhed: ###DISPLAY_NAME### (serienummer ###SerialNumber###)<br>Bruger: ###USER_LOGIN###<br>Faktura: ###DOCID###<br>Paperflow-id: ###PAPERFLOW_ID###</p>', 'DK');
UPDATE Translations SET Text = 'Optimize OCR' WHERE KeyName = 'OCR_OPTIMIZE_BTN' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'OCR optimisation request' WHERE KeyName = 'OPTIMIZE_OCR_HEADER' AND LanguageKey = 'UK';
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES ('OPTIMIZE_OCR_HEADER', 'DK', 'Anmodning om OCR-optimering');

-- database: 10001
-- Nordlys uses the request; its administrators may order it in every invoice folder.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('UseOcrOptimizeFeature', '1');
INSERT INTO Features (Id, KeyValue, Name, FeatureType, Enabled) VALUES (newid(), 'OCROPTIMIZEORDER', 'OCROPTIMIZEORDER', 3, 1);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', f.Id, m.id, 1, 1, 1, 1, 1 FROM Features f CROSS JOIN MenuItems m
   WHERE f.KeyValue = 'OCROPTIMIZEORDER' AND m.action IN ('INBOX', 'ALL', 'APPROVED', 'PAID', 'ARCHIVE', 'DELETED');
-- Anna's inbox invoices 1001 and 1002 came through Paperflow; 1003 did not.
UPDATE Items SET PaperflowId = 'PF-2024-000118' WHERE DocId = 1001;
UPDATE Items SET PaperflowId = 'PF-2024-000124' WHERE DocId = 1002;
