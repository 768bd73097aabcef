-- Stand-in routes, own profile and the account: two-factor, mileage, the company page's document
-- counts, out of office (own, another user's as an administrator, the company's absent users).
-- The password rules, the forgotten password and the SMS codes are answered by Account.cs.

-- ============================================================ the logged-in user (user-level token)
-- route GET User/UsesTwoFactor check server
SELECT coalesce((SELECT TwoFactor FROM Users WHERE Id = @CurrentUserId), 0);
-- A user has mileage when one of the user's companies uses it.
-- route GET User/UserHasMilage check server
SELECT EXISTS (SELECT 1 FROM UserCompanies uc JOIN Customers c ON c.Id = uc.CustomerId WHERE uc.UserId = @CurrentUserId AND c.UsesMilage = 1);
-- route GET User/GetMilageSettings object server
SELECT coalesce((SELECT DefaultRegNo FROM MileageSettings WHERE UserId = @CurrentUserId), '') AS DefaultRegNo;
-- route POST User/SetMilageSettings ok server
INSERT INTO MileageSettings (UserId, DefaultRegNo) VALUES (@CurrentUserId, coalesce(@DefaultRegNo, ''))
  ON CONFLICT (UserId) DO UPDATE SET DefaultRegNo = excluded.DefaultRegNo;

-- The folders whose documents the company page counts for one of the user's companies, in place of the ones before.
-- route POST User/CreateFolderCountAction/{serial} check server
DROP TABLE IF EXISTS temp.CountCompany;
CREATE TEMP TABLE CountCompany AS
  SELECT c.Id FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE c.Serial = @serial AND uc.UserId = @CurrentUserId;
DELETE FROM FolderCountActions WHERE UserId = @CurrentUserId AND CompanyId IN (SELECT Id FROM temp.CountCompany);
INSERT INTO FolderCountActions (UserId, CompanyId, SortOrder, Color, Action)
  SELECT @CurrentUserId, cc.Id, json_extract(value, '$.SortOrder'), json_extract(value, '$.Color'), json_extract(value, '$.Action')
    FROM temp.CountCompany cc, json_each(@body);
SELECT EXISTS (SELECT 1 FROM temp.CountCompany);

-- ============================================================ out of office
-- The users an administrator sees, each with the out-of-office setting the user list shows.
-- route GET User/getuserlist list server
SELECT DISTINCT u.Id, u.Login, u.Name, u.Enabled, u.LanguageKey, u.eMail, u.Phone, u.Description, u.CanImpersonate, u.MailNotifications,
       coalesce(o.Active, 0) AS [OutOfOfficeInfo.Active:bit], coalesce(o.Unlimited, 0) AS [OutOfOfficeInfo.Unlimited:bit],
       o.StartDate AS [OutOfOfficeInfo.StartDate], o.EndDate AS [OutOfOfficeInfo.EndDate],
       (SELECT json_group_array(json_object('CompanyId', d.CompanyId, 'DeputyUser', d.DeputyUser, 'DeputyFlow', d.DeputyFlow))
          FROM OutOfOfficeDeputies d WHERE d.UserId = u.Id) AS [OutOfOfficeInfo.companyDeputies:json]
  FROM Users u JOIN UserCompanies uc ON uc.UserId = u.Id LEFT JOIN OutOfOffice o ON o.UserId = u.Id
 WHERE uc.CustomerId IN (SELECT CustomerId FROM UserCompanies WHERE UserId = @CurrentUserId AND IsAdmin = 1) ORDER BY u.Name;
-- route GET OutOfOffice/GetAll object server
SELECT coalesce(o.Active, 0) AS [Active:bit], coalesce(o.Unlimited, 0) AS [Unlimited:bit], o.StartDate, o.EndDate,
       (SELECT json_group_array(json_object('CompanyId', d.CompanyId, 'DeputyUser', d.DeputyUser, 'DeputyFlow', d.DeputyFlow))
          FROM OutOfOfficeDeputies d WHERE d.UserId = u.Id) AS [companyDeputies:json]
  FROM Users u LEFT JOIN OutOfOffice o ON o.UserId = u.Id WHERE u.Id = @CurrentUserId;
-- Another user's, for an administrator of one of that user's companies.
-- route GET OutOfOffice/GetAllForUser object server
SELECT coalesce(o.Active, 0) AS [Active:bit], coalesce(o.Unlimited, 0) AS [Unlimited:bit], o.StartDate, o.EndDate,
       (SELECT json_group_array(json_object('CompanyId', d.CompanyId, 'DeputyUser', d.DeputyUser, 'DeputyFlow', d.DeputyFlow))
          FROM OutOfOfficeDeputies d WHERE d.UserId = u.Id) AS [companyDeputies:json]
  FROM Users u LEFT JOIN OutOfOffice o ON o.UserId = u.Id
 WHERE u.Id = @userid AND EXISTS (SELECT 1 FROM UserCompanies a JOIN UserCompanies b ON b.CustomerId = a.CustomerId
                                   WHERE a.UserId = @CurrentUserId AND a.IsAdmin = 1 AND b.UserId = u.Id);
-- route POST OutOfOffice/Save ok server
INSERT INTO OutOfOffice (UserId, Active, Unlimited, StartDate, EndDate)
  VALUES (@CurrentUserId, coalesce(@Active, 0), coalesce(@Unlimited, 0), replace(substr(@StartDate, 1, 19), 'T', ' '), replace(substr(@EndDate, 1, 19), 'T', ' '))
  ON CONFLICT (UserId) DO UPDATE SET Active = excluded.Active, Unlimited = excluded.Unlimited, StartDate = excluded.StartDate, EndDate = excluded.EndDate;
DELETE FROM OutOfOfficeDeputies WHERE UserId = @CurrentUserId;
INSERT OR REPLACE INTO OutOfOfficeDeputies (UserId, CompanyId, DeputyUser, DeputyFlow)
  SELECT @CurrentUserId, json_extract(value, '$.CompanyId'), json_extract(value, '$.DeputyUser'), json_extract(value, '$.DeputyFlow')
    FROM json_each(coalesce(@companyDeputies, '[]'));
-- route POST OutOfOffice/SaveForUser check server
DROP TABLE IF EXISTS temp.OooUser;
CREATE TEMP TABLE OooUser AS
  SELECT u.Id FROM Users u WHERE u.Id = @userid AND EXISTS (SELECT 1 FROM UserCompanies a JOIN UserCompanies b ON b.CustomerId = a.CustomerId
                                                            WHERE a.UserId = @CurrentUserId AND a.IsAdmin = 1 AND b.UserId = u.Id);
INSERT INTO OutOfOffice (UserId, Active, Unlimited, StartDate, EndDate)
  SELECT Id, coalesce(@Active, 0), coalesce(@Unlimited, 0), replace(substr(@StartDate, 1, 19), 'T', ' '), replace(substr(@EndDate, 1, 19), 'T', ' ') FROM temp.OooUser
  WHERE 1 ON CONFLICT (UserId) DO UPDATE SET Active = excluded.Active, Unlimited = excluded.Unlimited, StartDate = excluded.StartDate, EndDate = excluded.EndDate;
DELETE FROM OutOfOfficeDeputies WHERE UserId IN (SELECT Id FROM temp.OooUser);
INSERT OR REPLACE INTO OutOfOfficeDeputies (UserId, CompanyId, DeputyUser, DeputyFlow)
  SELECT o.Id, json_extract(value, '$.CompanyId'), json_extract(value, '$.DeputyUser'), json_extract(value, '$.DeputyFlow')
    FROM temp.OooUser o, json_each(coalesce(@companyDeputies, '[]'));
SELECT EXISTS (SELECT 1 FROM temp.OooUser);

-- ============================================================ inside a company (company token)
-- Tools > Out of office: the company's users who are away today, each with the deputy for this
-- company and the number of documents they own.
-- route GET OutOfOffice/ActiveUsers_Get list company
SELECT cu.Id AS [CompanyUser.Id], cu.Enabled AS [CompanyUser.Enabled], cu.UserLogin AS [CompanyUser.UserLogin], cu.UserId AS [CompanyUser.UserId],
       su.Id AS [CompanyUser.UserInfo.Id], su.Login AS [CompanyUser.UserInfo.Login], su.Name AS [CompanyUser.UserInfo.Name], su.eMail AS [CompanyUser.UserInfo.eMail],
       d.CompanyId AS [DeputyInfo.CompanyId], d.DeputyUser AS [DeputyInfo.DeputyUser], d.DeputyFlow AS [DeputyInfo.DeputyFlow],
       (SELECT count(*) FROM Owners ow WHERE ow.UserLogin = cu.UserLogin) AS [DocCount:bigint]
  FROM Users cu JOIN srv.Users su ON su.Id = cu.UserId JOIN srv.OutOfOffice o ON o.UserId = su.Id
  LEFT JOIN srv.OutOfOfficeDeputies d ON d.UserId = su.Id AND d.CompanyId = (SELECT Id FROM srv.Customers WHERE Serial = @CurrentSerial)
 WHERE o.Active = 1 AND (o.Unlimited = 1 OR date('now', 'localtime') BETWEEN date(o.StartDate) AND date(o.EndDate))
 ORDER BY su.Name;
