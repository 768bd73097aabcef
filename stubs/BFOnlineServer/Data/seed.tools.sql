-- Seed of the tools area: Nordlys A/S uses page statistics, the booking period, Pleo upload, travel,
-- customer information and NovemberFirst; its administrators may upload to Pleo and set up travel capture.
-- {ServerUrl} in a server setting is this server's own address (Configuration/{key}).

-- database: server
INSERT INTO ServerConfiguration (KeyName, KeyValue) VALUES
  ('SUPPORT_LINK', '{ServerUrl}/support/SupportTool.exe'), ('SURVEY_LINK_EN', 'https://survey.example/batchflow/en'),
  ('NovemberFirstApproveUrl', 'https://bank.novemberfirst.example/approve/<customerno>');
UPDATE Customers SET UsesNovemberFirst = 1 WHERE Serial = '10001';
INSERT INTO CustomerAddresses (CustomerId, Street1, Street2, ZipCode, Town, Country, CountryCode) VALUES
  ('11111111-0000-0000-0000-000000010001', 'Strandvejen 12', '', '2900', 'Hellerup', 'Denmark', 'DK');
-- The bank takes Danish kroner and euro from a Danish account and pays out in these currencies.
INSERT INTO NovemberFirstCurrencies (CountryCode, Direction, CurrencyCode) VALUES
  ('DK', 'FROM', 'DKK'), ('DK', 'FROM', 'EUR'), ('DK', 'TO', 'DKK'), ('DK', 'TO', 'EUR'), ('DK', 'TO', 'SEK'), ('DK', 'TO', 'NOK'), ('DK', 'TO', 'GBP');
INSERT OR IGNORE INTO Translations (KeyName, LanguageKey, Text) VALUES
  ('PLEO_UPLOAD_SUCCESS', 'UK', 'The Pleo file was uploaded.'),
  ('PLEO_UPLOAD_NOT_A_ZIP', 'UK', 'The file is not a zipped Pleo export.'),
  ('NOVEMBERFIRST_ACCOUNT_NUMBER', 'UK', 'Account number');
UPDATE Translations SET Text = 'Send to payment' WHERE KeyName = 'RETRYPAYMENT' AND LanguageKey = 'UK';
UPDATE Translations SET Text = 'The two passwords differ.' WHERE KeyName = 'PWD_IDENTICAL' AND LanguageKey = 'UK';
INSERT OR IGNORE INTO Translations (KeyName, LanguageKey, Text) VALUES ('MUST_FILL', 'UK', 'Fill in every field.'),
  ('USERLOGIN_EXISTS', 'UK', 'A user with this login exists.'), ('EMAIL_EXISTS', 'UK', 'A user with this e-mail address exists.');

-- database: 10001
INSERT INTO Configuration (KeyName, KeyValue, UserEditable, Description, Category) VALUES
  ('PAGESTATS', '1', 0, 'Shows the invoice due figures under Administration', 'Menus'),
  ('BOOKINGPERIODE_USE', '1', 0, 'Shows the closed period under Administration', 'Menus'),
  ('PLEO_UPLOAD_USE', '1', 0, 'Shows Pleo upload under Tools', 'Menus'),
  ('TRAVEL', '1', 0, 'Shows travel capture setup under Tools', 'Menus'),
  ('ShowCustomerInformationMenu', '1', 0, 'Shows customer information under Administration', 'Menus'),
  ('PathToManuals', 'https://docs.example/batchflow/manual.pdf', 1, 'Address of the user manual (Help > Manuals)', 'Help'),
  ('NovemberFirst_AdminGroup', '44444444-0000-0000-0000-000000000001', 0, 'Group that administers NovemberFirst payments', 'NovemberFirst'),
  ('NovemberFirst_PaymentGroup', '44444444-0000-0000-0000-000000000002', 0, 'Group whose members may approve payments', 'NovemberFirst'),
  ('NOVEMBERFIRST_CUSTOMER_NUMBER', '10001', 0, 'Customer number at NovemberFirst', 'NovemberFirst'),
  ('NovemberFirst_Account', '5910', 0, 'Ledger account of the NovemberFirst bank account', 'NovemberFirst'),
  ('NovemberFirst_FeeAccount', '7220', 0, 'Ledger account of the bank fees', 'NovemberFirst'),
  ('NovemberFirst_ExchangeDifferenceAccount', '7240', 0, 'Ledger account of exchange rate differences', 'NovemberFirst'),
  ('NovemberFirst_SenderBankAccount', '5301 0004417713', 0, 'Bank account the payments are sent from', 'NovemberFirst');
UPDATE Configuration SET UserEditable = 1, Category = 'Approval', Description = 'User who gets a declined invoice back' WHERE KeyName = 'DeclineUser';
UPDATE Configuration SET UserEditable = 1, Category = 'Folders', Description = 'Rows shown per folder (0: all)' WHERE KeyName = 'treeitem_rowcount';
-- The ledger accounts NovemberFirst books to (Administration > Novemberfirst administration).
INSERT INTO Accounts (AccountNo, AccountName) VALUES ('5910', 'Bank, NovemberFirst'), ('7220', 'Bank fees'), ('7240', 'Exchange rate differences');
INSERT INTO Features (Id, KeyValue, Name, FeatureType) SELECT newid(), column1, column1, 2 FROM (VALUES ('PLEOUPLOAD'), ('TRAVELSETUP'));
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, 1, 1, 1, 1, 1 FROM Features WHERE KeyValue IN ('PLEOUPLOAD', 'TRAVELSETUP');
-- Approved invoices can be sent to payment (the list's retry payment button) and approved at the bank (its approve in
-- NovemberFirst button) by administrators.
INSERT INTO Features (Id, KeyValue, Name, FeatureType) VALUES (newid(), 'RETRYPAYMENT', 'RETRYPAYMENT', 3), (newid(), 'APPROVE_NOVEMBERFIRST', 'APPROVE_NOVEMBERFIRST', 3);
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000001', Id, '55555555-0000-0000-0000-000000000003', 1, 1, 1, 1, 1 FROM Features WHERE KeyValue IN ('RETRYPAYMENT', 'APPROVE_NOVEMBERFIRST');
-- The folder views' column profiles, a POP3 mailbox, an SP list and the integration log of the last export.
INSERT INTO EditColumnsProfiles (Id, ViewName, ProfileName, ColumnTranslator, Query, CountQuery)
  SELECT newid(), action, 'Standard', columntranslator, Query, CountQuery FROM MenuItems WHERE menutype = 'LIST';
INSERT INTO Pop3Servers (Id, Name, Description, Server, Username, Password, FolderId, Enabled, KeepOnServer) VALUES
  ('dddddddd-0000-0000-0000-000000000001', 'Invoices', 'Invoices mailed to faktura@nordlys.example', 'pop3.nordlys.example', 'faktura', 'Pop-2024', '55555555-0000-0000-0000-000000000001', 1, 1);
INSERT INTO SpLists (Id, ParentId, CreatedById, Name, Description, Created) VALUES
  ('dddddddd-0000-0000-0000-000000000002', NULL, '33333333-0000-0000-0000-000000000001', 'Cost centres', 'Cost centres for the accounting lines', datetime('now', '-30 days'));
INSERT INTO IntegrationLog (Created, DocumentId, Integration, Message) VALUES
  (datetime('now', '-18 days'), '88888888-0000-0000-0000-000000001005', 'ERP', 'Invoice 1005 ready for export');
INSERT INTO Expenses (Id, ExpenseNumber, Owner, OwnerName, Created, Changed, DateOfPurchase, PurchaseAmount, Currency, Description, CostCenter) VALUES
  ('eeeeeeee-0000-0000-0000-000000000001', 1, '33333333-0000-0000-0000-000000000001', 'Anna Berg', datetime('now', '-3 days'), datetime('now', '-3 days'), date('now', '-3 days'), 245.00, 'DKK', 'Taxi to Kontorland', 'SALES'),
  ('eeeeeeee-0000-0000-0000-000000000002', 2, '33333333-0000-0000-0000-000000000001', 'Anna Berg', datetime('now', '-2 days'), datetime('now', '-2 days'), date('now', '-2 days'), 89.50, 'DKK', 'Parking, Aarhus', 'SALES');
