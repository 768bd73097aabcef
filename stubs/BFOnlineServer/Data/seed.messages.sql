-- database: server
-- One banner and one popup, published before the seed day.
INSERT INTO Messages (Id, MessageType, ShowMessageType, Header, Body, ReadMoreUrl, ReadMoreLabel, AllUsers, PublishedDate) VALUES
('dddddddd-0000-0000-0000-000000000001', 0, 0, 'New approval rules', 'Invoices over 50,000 DKK now need a second approver.', 'https://example.com/approval-rules', 'About the rules', 1, datetime('now', '-3 days')),
('dddddddd-0000-0000-0000-000000000002', 1, 0, 'Year-end closing', 'Please approve all invoices dated this year before 31 December, so that they are booked in the right year.', '', '', 1, datetime('now', '-2 days'));

-- database: 10001
INSERT INTO UserCreateTemplates (Id, Name) VALUES ('eeeeeeee-0000-0000-0000-000000010001', 'Approver'), ('eeeeeeee-0000-0000-0000-000000010002', 'Administrator');
INSERT INTO UserCreateTemplateGroups (TemplateId, GroupId) VALUES
  ('eeeeeeee-0000-0000-0000-000000010001', '44444444-0000-0000-0000-000000000002'), ('eeeeeeee-0000-0000-0000-000000010002', '44444444-0000-0000-0000-000000000001');

-- database: 20001
INSERT INTO UserCreateTemplates (Id, Name) VALUES ('eeeeeeee-0000-0000-0000-000000020001', 'Administrator');
INSERT INTO UserCreateTemplateGroups (TemplateId, GroupId) VALUES ('eeeeeeee-0000-0000-0000-000000020001', '44444444-0000-0000-0000-000000020001');

-- database: 30001
-- Invoices from before the company closed, for the dashboard's creditor analysis: two on paper
-- (PDF) and one e-invoice (OIO, an .xml document).
INSERT INTO Items (Id, DocId, Created, Kreditor, KreditorNo, InvoiceNo, InvoiceDate, PaymentDate, Belob, CurrencyCode, FlowStatus) VALUES
  ('88888888-0000-0000-0000-000000030001', 1, datetime('now', '-60 days'), 'Kontorland A/S', '5001', 'F-2024-061', date('now', '-61 days'), date('now', '-31 days'), 4100.00, 'DKK', 4),
  ('88888888-0000-0000-0000-000000030002', 2, datetime('now', '-45 days'), 'Kontorland A/S', '5001', 'F-2024-077', date('now', '-46 days'), date('now', '-16 days'), 2300.00, 'DKK', 4),
  ('88888888-0000-0000-0000-000000030003', 3, datetime('now', '-40 days'), 'Elvaerket ApS', '5002', 'E-5521', date('now', '-41 days'), date('now', '-27 days'), 1875.25, 'DKK', 4);
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader) VALUES
  ('aaaaaaaa-0000-0000-0000-000000030001', '88888888-0000-0000-0000-000000030001', datetime('now', '-60 days'), 'invoice-30001.pdf', 'invoice-30001.pdf', 'scanner'),
  ('aaaaaaaa-0000-0000-0000-000000030002', '88888888-0000-0000-0000-000000030002', datetime('now', '-45 days'), 'invoice-30002.pdf', 'invoice-30002.pdf', 'scanner'),
  ('aaaaaaaa-0000-0000-0000-000000030003', '88888888-0000-0000-0000-000000030003', datetime('now', '-40 days'), 'invoice-30003.xml', 'E-5521.xml', 'oio');
