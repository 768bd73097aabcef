-- Messages (banners and popups on the company page): a user gets the published messages meant for
-- every user or for them, where they show in the program (BOTH or CLIENT), less those they closed.
-- The history keeps the closed ones too, newest first. {showMessageType} comes as number or name.
-- route GET Message/{messageType}/GetAllPublished/{showMessageType} list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 WHERE m.MessageType = CAST(@messageType AS INT) AND m.PublishedDate <= getdate()
   AND (CAST(@showMessageType AS INT) = 0 OR m.ShowMessageType IN (0, CAST(@showMessageType AS INT)))
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
   AND NOT EXISTS (SELECT 1 FROM MessageUserStatus s WHERE s.MessageId = m.Id AND s.UserId = @CurrentUserId AND s.Status = 3)
 ORDER BY m.PublishedDate DESC;
-- route GET Message/GetAllPublished list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 WHERE m.PublishedDate <= getdate() AND m.ShowMessageType IN (0, 2)
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
   AND NOT EXISTS (SELECT 1 FROM MessageUserStatus s WHERE s.MessageId = m.Id AND s.UserId = @CurrentUserId AND s.Status = 3)
 ORDER BY m.PublishedDate DESC;
-- route GET Message/GetMessageHistory/{showMessageType} list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 CROSS JOIN (SELECT CASE upper(@showMessageType) WHEN 'BOTH' THEN 0 WHEN 'WEB' THEN 1 WHEN 'CLIENT' THEN 2 ELSE CAST(@showMessageType AS INT) END AS show) t
 WHERE m.PublishedDate <= getdate()
   AND (t.show = 0 OR m.ShowMessageType IN (0, t.show))
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
 ORDER BY m.PublishedDate DESC;
-- route POST Message/{messageId}/UpdateUserStatus/{status} check server
INSERT INTO MessageUserStatus (MessageId, UserId, Status, Created)
  SELECT Id, @CurrentUserId, CAST(@status AS INT), getdate() FROM Messages WHERE Id = @messageId AND CAST(@status AS INT) BETWEEN 1 AND 3;
SELECT changes() > 0;
-- The maker's admin site publishes a message (not called by the program); the hub (Hub.cs) then
-- tells every open company page to load its messages again.
-- route POST Message/Publish check anon
INSERT INTO Messages (Id, MessageType, ShowMessageType, Header, Body, ReadMoreUrl, ReadMoreLabel, AllUsers, PublishedDate)
  SELECT newid(), coalesce(@MessageType, 0), coalesce(@ShowMessageType, 0), @Header, @Body, @ReadMoreUrl, @ReadMoreLabel, 1, getdate()
   WHERE coalesce(@Header, '') <> '' AND CAST(coalesce(@MessageType, 0) AS INT) IN (0, 1);
SELECT changes() > 0;

-- ============================================================ user administration (Settings)
-- An administrator of a company works on its users; the routes that span several companies
-- (User/CreateUser, PrepareUserRemovalForAll, RemoveUserFromAll) are in AcrossCompanies.cs.
-- route GET User/{companyId}/getcompanyusers list companyid:companyId
SELECT u.Id, u.Enabled, u.UserLogin, u.MaxApprove, u.NextApprove, u.NextApproveFlowProfile, u.ServiceUser, u.CurrencyCode, u.Description,
       u.RecallProfile, u.VendorNo, u.UserId, u.EmployeeId, g.Id AS [UserInfo.Id], g.Login AS [UserInfo.Login], g.Name AS [UserInfo.Name],
       g.Enabled AS [UserInfo.Enabled], g.LanguageKey AS [UserInfo.LanguageKey], g.eMail AS [UserInfo.eMail], g.ServiceUser AS [UserInfo.ServiceUser]
  FROM Users u JOIN srv.Users g ON g.Id = u.UserId JOIN srv.UserCompanies uc ON uc.UserId = u.UserId AND uc.CustomerId = @companyId
 WHERE EXISTS (SELECT 1 FROM srv.UserCompanies me WHERE me.UserId = @CurrentUserId AND me.CustomerId = @companyId)
 ORDER BY g.Name;
-- route GET UserCreateTemplate/{companyId}/ListByCompany list companyid:companyId
SELECT Id, @companyId AS [CompanyId:uniqueidentifier], Name FROM UserCreateTemplates
 WHERE EXISTS (SELECT 1 FROM srv.UserCompanies WHERE UserId = @CurrentUserId AND CustomerId = @companyId AND IsAdmin = 1)
 ORDER BY Name;
-- A new template, or a new name for one (the same Id).
-- route POST UserCreateTemplate/{companyId}/Add check companyid:companyId
INSERT INTO UserCreateTemplates (Id, Name) SELECT idornew(@Id), trim(@Name)
 WHERE trim(coalesce(@Name, '')) <> '' AND EXISTS (SELECT 1 FROM srv.UserCompanies WHERE UserId = @CurrentUserId AND CustomerId = @companyId AND IsAdmin = 1)
    ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name;
SELECT changes() > 0;
-- What stands in the way of taking the user out of the company: documents in their inbox, a place in a flow profile.
-- route POST User/{userId}/PrepareUserRemoval object companyid:companyId
SELECT @companyId AS [CompanyId:uniqueidentifier], (SELECT DisplayName FROM srv.Customers WHERE Id = @companyId) AS CompanyName,
       EXISTS (SELECT 1 FROM StepFlowProfileUsers p JOIN Users u ON u.UserLogin = p.UserLogin WHERE u.UserId = @userId) AS [userInFlowProfile:bit],
       EXISTS (SELECT 1 FROM Owners o JOIN Items i ON i.Id = o.DocumentId JOIN Users u ON u.UserLogin = o.UserLogin
                WHERE u.UserId = @userId AND i.FlowStatus IN (0, 1, 3)) AS [hasDocumentsInFlow:bit];
-- The user leaves the company: no longer a member, the company user disabled and out of its groups.
-- route POST User/{userId}/RemoveUser check companyid:companyId
DROP TABLE IF EXISTS temp.Removed;
CREATE TEMP TABLE Removed AS SELECT u.Id, u.UserId FROM Users u JOIN srv.UserCompanies uc ON uc.UserId = u.UserId AND uc.CustomerId = @companyId
 WHERE u.UserId = @userId AND EXISTS (SELECT 1 FROM srv.UserCompanies WHERE UserId = @CurrentUserId AND CustomerId = @companyId AND IsAdmin = 1);
DELETE FROM srv.UserCompanies WHERE CustomerId = @companyId AND UserId IN (SELECT UserId FROM temp.Removed);
DELETE FROM srv.FolderCountActions WHERE CompanyId = @companyId AND UserId IN (SELECT UserId FROM temp.Removed);
DELETE FROM UserGroupMembers WHERE UserId IN (SELECT Id FROM temp.Removed);
UPDATE Users SET Enabled = 0 WHERE Id IN (SELECT Id FROM temp.Removed);
SELECT EXISTS (SELECT 1 FROM temp.Removed);
-- The same, after the user's inbox documents go to another user (DocumentUser) or to the first user
-- of a flow profile (DocumentFlow) as it stands once another user (ReplacementUser) takes their place in the
-- flow profiles (without one, the next user of the profile).
-- route POST User/{userId}/RemoveAndReplaceUser check companyid:companyId
DROP TABLE IF EXISTS temp.Removed;
CREATE TEMP TABLE Removed AS SELECT u.Id, u.UserId, u.UserLogin,
       coalesce((SELECT UserLogin FROM Users WHERE Id = @DocumentUser AND Enabled = 1),
                (SELECT coalesce(nullif(p.UserLogin, u.UserLogin), r.UserLogin) FROM StepFlowProfileUsers p LEFT JOIN Users r ON r.Id = @ReplacementUser AND r.Enabled = 1
                  WHERE p.StepFlowProfileId = @DocumentFlow AND (p.UserLogin <> u.UserLogin OR r.UserLogin IS NOT NULL) ORDER BY p.FlowIndex LIMIT 1)) AS DocumentsTo,
       (SELECT UserLogin FROM Users WHERE Id = @ReplacementUser AND Enabled = 1) AS ReplacedBy
  FROM Users u JOIN srv.UserCompanies uc ON uc.UserId = u.UserId AND uc.CustomerId = @companyId
 WHERE u.UserId = @userId AND EXISTS (SELECT 1 FROM srv.UserCompanies WHERE UserId = @CurrentUserId AND CustomerId = @companyId AND IsAdmin = 1);
DELETE FROM temp.Removed WHERE DocumentsTo IS NULL AND EXISTS (SELECT 1 FROM Owners o JOIN Items i ON i.Id = o.DocumentId
  WHERE o.UserLogin = temp.Removed.UserLogin AND i.FlowStatus IN (0, 1, 3));
DROP TABLE IF EXISTS temp.Moved;
CREATE TEMP TABLE Moved AS SELECT o.DocumentId, r.UserLogin, r.DocumentsTo FROM Owners o JOIN Items i ON i.Id = o.DocumentId JOIN temp.Removed r ON r.UserLogin = o.UserLogin
 WHERE i.FlowStatus IN (0, 1, 3);
DELETE FROM Owners WHERE EXISTS (SELECT 1 FROM temp.Moved m WHERE m.DocumentId = Owners.DocumentId AND m.UserLogin = Owners.UserLogin);
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) SELECT DocumentId, DocumentsTo FROM temp.Moved;
UPDATE Items SET Owner = (SELECT DocumentsTo FROM temp.Moved m WHERE m.DocumentId = Items.Id) WHERE Id IN (SELECT DocumentId FROM temp.Moved);
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT DocumentId, getdate(), 37, DocumentsTo, UserLogin FROM temp.Moved;
UPDATE StepFlowProfileUsers SET UserLogin = (SELECT ReplacedBy FROM temp.Removed)
 WHERE UserLogin IN (SELECT UserLogin FROM temp.Removed WHERE ReplacedBy IS NOT NULL);
DELETE FROM StepFlowProfileUsers WHERE UserLogin IN (SELECT UserLogin FROM temp.Removed);
DELETE FROM srv.UserCompanies WHERE CustomerId = @companyId AND UserId IN (SELECT UserId FROM temp.Removed);
DELETE FROM srv.FolderCountActions WHERE CompanyId = @companyId AND UserId IN (SELECT UserId FROM temp.Removed);
DELETE FROM UserGroupMembers WHERE UserId IN (SELECT Id FROM temp.Removed);
UPDATE Users SET Enabled = 0 WHERE Id IN (SELECT Id FROM temp.Removed);
SELECT EXISTS (SELECT 1 FROM temp.Removed);
-- Whether the user gets mails from the program; the user themself or an administrator of one of their companies.
-- route POST User/{id}/SaveUserMailNotification check server
UPDATE Users SET MailNotifications = CASE WHEN lower(@sendNotifications) IN ('true', '1') THEN 1 ELSE 0 END
 WHERE Id = @id AND (Id = @CurrentUserId OR Id IN (SELECT uc.UserId FROM UserCompanies uc JOIN UserCompanies me ON me.CustomerId = uc.CustomerId
                                                    WHERE me.UserId = @CurrentUserId AND me.IsAdmin = 1));
SELECT changes() > 0;
-- The logged-in user's own e-mail address, for the program and for the company.
-- route POST user/updateEmail scalar company
UPDATE srv.Users SET eMail = @emailAddress WHERE Id = @CurrentUserId AND coalesce(@emailAddress, '') <> '';
UPDATE Users SET Email = @emailAddress WHERE UserId = @CurrentUserId AND changes() > 0;
SELECT changes() > 0 AS [Result:bit];
