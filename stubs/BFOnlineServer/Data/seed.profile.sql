-- Stand-in seed, own profile and the account:
--   cecilie@nordlys.example / Cecilie-2024!  must change the password at the next login (Nordlys)
--   dan@nordlys.example     / Dan-2024!      two-factor: logs in with a code sent by SMS to +4520000004 (Nordlys)
--   eva@nordlys.example     / Eva-2024!      two-factor, phone not verified yet: asked to verify one at login (Fjord)
-- Nordlys uses mileage and out of office, and has six folders to count; its approvers see who is out of office (Tools > Out of office).
-- The password rules PWD_RULE1 states are the ones user/ValidatePasswordComplexity checks (Account.cs).

-- database: server
INSERT INTO Users (Id, Login, PasswordHash, Name, Enabled, LanguageKey, eMail, Phone, ValidatedPhone, Description, ChangePassword, TwoFactor) VALUES
('22222222-0000-0000-0000-000000000021', 'cecilie@nordlys.example', 'pbkdf2$10000$yL2mn9bFbi01Z9snRPyuSw==$H0bhRUoPx1YuV5kingVDL5OCSbuQff/bWnp4rYOGZlY=', 'Cecilie Dahl', 1, 'UK', 'cecilie@nordlys.example', '+4520000003', NULL, 'Bookkeeper', 1, 0),
('22222222-0000-0000-0000-000000000022', 'dan@nordlys.example', 'pbkdf2$10000$t8KVaSj1f6gdZ+CpefzpBQ==$vl1a73dPPvy/S7j5FClA4Cxuui3SKH4A9XxJupyUKhI=', 'Dan Krogh', 1, 'UK', 'dan@nordlys.example', '+4520000004', '+4520000004', 'Controller', 0, 1),
('22222222-0000-0000-0000-000000000023', 'eva@nordlys.example', 'pbkdf2$10000$Rn0nv6lcqXXu18lvEvR0Gw==$m9vYVfxiYzGER7fuH7ncGkSlIYOtO9FNlv7G3KLlz7U=', 'Eva Lund', 1, 'UK', 'eva@nordlys.example', '+4520000005', NULL, 'Contracts', 0, 1);
INSERT INTO UserCompanies (UserId, CustomerId, IsAdmin, IsFavorite) VALUES
('22222222-0000-0000-0000-000000000021', '11111111-0000-0000-0000-000000010001', 0, 0),
('22222222-0000-0000-0000-000000000022', '11111111-0000-0000-0000-000000010001', 0, 0),
('22222222-0000-0000-0000-000000000023', '11111111-0000-0000-0000-000000020001', 0, 0);
UPDATE Customers SET UsesMilage = 1 WHERE Serial = '10001';
INSERT INTO ServerConfiguration (KeyName, KeyValue) VALUES ('NEWSLETTER_LINK', 'https://www.example.com/newsletter');
INSERT INTO Translations (KeyName, LanguageKey, Text) VALUES ('PWD_RULE1', 'UK', '8+ characters with upper and lower case and a digit.'),
  ('BATCHWEB_LBL_FORGOT_PWD_SUCCESS', 'UK', 'A link to a new password was sent to your e-mail.'), ('COMPANY_NAME', 'UK', 'Company'), ('DEPUTY', 'UK', 'Deputy'),
  ('DEPUTY_TYPE', 'UK', 'Deputy type'), ('DEPUTY_NAME', 'UK', 'Deputy'), ('DEPUTY_TYPE_USER', 'UK', 'User'), ('DEPUTY_TYPE_FLOW', 'UK', 'Flow');

-- database: 10001
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('OUTOFOFFICE_USE', '1');
-- Six folders can be counted on the company page, which shows at most five.
UPDATE MenuItems SET Countable = 1 WHERE action IN ('PAID', 'ARCHIVE', 'DELETED');
INSERT INTO Users (Id, UserId, UserLogin, DisplayName, Email, MaxApprove) VALUES
  ('33333333-0000-0000-0000-000000000021', '22222222-0000-0000-0000-000000000021', 'cecilie@nordlys.example', 'Cecilie Dahl', 'cecilie@nordlys.example', 10000),
  ('33333333-0000-0000-0000-000000000022', '22222222-0000-0000-0000-000000000022', 'dan@nordlys.example', 'Dan Krogh', 'dan@nordlys.example', 100000);
INSERT INTO UserGroupMembers (GroupId, UserId) VALUES
  ('44444444-0000-0000-0000-000000000002', '33333333-0000-0000-0000-000000000021'),
  ('44444444-0000-0000-0000-000000000002', '33333333-0000-0000-0000-000000000022');
INSERT INTO GroupSecurity (GroupId, FeatureId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
  SELECT '44444444-0000-0000-0000-000000000002', Id, 1, 0, 0, 1, 0 FROM Features WHERE KeyValue = 'OUTOFOFFICE';

-- database: 20001
INSERT INTO Users (Id, UserId, UserLogin, DisplayName, Email) VALUES
  ('33333333-0000-0000-0000-000000020023', '22222222-0000-0000-0000-000000000023', 'eva@nordlys.example', 'Eva Lund', 'eva@nordlys.example');
