-- database: server
-- One banner and one popup, published before the seed day.
INSERT INTO Messages (Id, MessageType, ShowMessageType, Header, Body, ReadMoreUrl, ReadMoreLabel, AllUsers, PublishedDate) VALUES
('dddddddd-0000-0000-0000-000000000001', 0, 0, 'New approval rules', 'Invoices over 50,000 DKK now need a second approver.', 'https://example.com/approval-rules', 'About the rules', 1, datetime('now', '-3 days')),
('dddddddd-0000-0000-0000-000000000002', 1, 0, 'Year-end closing', 'Please approve all invoices dated this year before 31 December, so that they are booked in the right year.', '', '', 1, datetime('now', '-2 days'));
