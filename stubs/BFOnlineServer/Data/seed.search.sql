-- database: 10001
-- The kinds of document an invoice can be (numbered as 016 Enums.IntegrationDocumentType; 5, the credit note,
-- is the type the Match integration handles, 011 DocumentTypes), each opening on the accounting lines.
INSERT INTO DocumentTypes (Id, Name, Label, DefaultListProfile) VALUES
  (1, 'EXPENSE', 'Expense', 'Kontering'), (4, 'MILEAGE', 'Mileage', 'Kontering'), (5, 'CREDITNOTE', 'Credit note', 'Kontering'),
  (6, 'SALESORDER', 'Sales order', 'Kontering');
-- The invoice's document type, picked in its fields.
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, sortorder, showinlist, TextAlign)
  SELECT column1, 'DocumentType', 'Document type', 'DOCTYPE', 0, 15, 0, 'LEFT' FROM (VALUES ('INBOX'), ('ALL'), ('APPROVED'), ('PAID'), ('ARCHIVE'), ('DELETED'));
-- Main menu ▸ Search (F3): a search box for each field of the folder; the list's own filter moves to Ctrl+F3.
-- The approval path (who has approved the invoice) above its fields.
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('AdvFieldSearch_Use', '1'), ('ShowAcceptPath', '1');
-- database: server
-- The captions of a range's two boxes in the search window (012 ctrlIntervalSearch).
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES ('FROM', 'UK', 'From'), ('FROM', 'DK', 'Fra'), ('TO', 'DK', 'Til');
