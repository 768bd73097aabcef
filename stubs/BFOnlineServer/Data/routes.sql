-- Stand-in for the BFOnline REST routes under /api, as 016 WebApiClientClass calls them.
-- "-- route METHOD Template KIND DB", then the SQL (SQLite). {Name} in the template, query-string,
-- form and top-level JSON body fields become @Name; the whole body is @body; the bearer token gives
-- @CurrentUserId (global user), @CurrentLogin and @CurrentSerial; @ServerUrl is this server's own address.
-- KIND: list (JSON array of the last result's rows), object (its first row, or null), scalar (its
--   first cell), strings (its first column as strings), ok (200 "true"), check (200 when the first
--   cell is true, else 404: the client reads these from the status alone), dataset (DataSet XML).
-- DB: anon (server database, no token needed), server (server database), company (the token's
--   company), serial:NAME / companyid:NAME (the company that parameter names).
-- A column "A.B" becomes property B of object A; "Name:json" is sent as JSON; nulls are left out.
-- Routes that no job reaches are not listed; the stand-in answers those 404.

-- ============================================================ before log-in
-- route GET Translation/{language}/GetAllTranslationsByLanguage list anon
SELECT Id, KeyName, LanguageKey, Text, 0 AS [UseInMasterOnly:bit], 0 AS [IsTemplate:bit] FROM Translations WHERE LanguageKey = @language;
-- route GET Translation/{culture}/GetLanguageKey_ByCulture scalar anon
SELECT coalesce((SELECT Id FROM Languages WHERE @culture LIKE Culture || '%' ORDER BY length(Culture) DESC LIMIT 1), 'UK');
-- route GET Customer/{key}/GetConfigurationKeyValue scalar anon
SELECT coalesce((SELECT KeyValue FROM ServerConfiguration WHERE KeyName = @key), '');
-- route GET Customer/GetUpdateUrl scalar anon
SELECT coalesce((SELECT KeyValue FROM ServerConfiguration WHERE KeyName = 'UpdateUrl'), '');
-- route GET Customer/{serial}/GetDatabases list anon
SELECT CvrNumber AS CustomerCvr, EAN AS CustomerEan, CASE DbType WHEN 1 THEN 'CONTRACTARCHIVE' ELSE 'INVOICE' END AS strDbType, Id AS CustomerId,
       '' AS Icon, 1 AS [UseApi:bit], @ServerUrl AS ApiUrl, Name AS CustomerName, DisplayName AS Description, Serial AS SerialNumber, DisplayName, '' AS MobileHostName
  FROM Customers WHERE Serial = @serial;
-- route GET Customer/{serial}/GetDatabase object anon
SELECT '' AS ServerUrl, 0 AS ServerPort, DisplayName, Serial, Name AS CustomerName FROM Customers WHERE Serial = @serial;
-- route GET user/ping ok anon
SELECT 1;
-- route GET User/{email}/UsesAdLogin check anon
SELECT coalesce((SELECT Ad <> '' FROM Users WHERE Login = @email), 0);

-- ============================================================ the logged-in user (user-level token)
-- route GET User/{login}/getuserbylogin object server
SELECT Id, Login, Name, Enabled, LanguageKey, eMail, Phone, ValidatedPhone, ServiceUser, Description, ChangePassword, Ad, MailNotifications, CanImpersonate
  FROM Users WHERE Login = @login;
-- route GET User/Getlanguages list server
SELECT l.Id, l.Description, l.Id = u.LanguageKey AS [Selected:bit], (SELECT count(*) FROM Translations t WHERE t.LanguageKey = l.Id) AS TranslatedCount,
       (SELECT count(DISTINCT KeyName) FROM Translations) AS TotalCount
  FROM Languages l LEFT JOIN Users u ON u.Id = @CurrentUserId;
-- route POST User/SaveUser ok server
UPDATE Users SET Name = coalesce(@Name, Name), eMail = coalesce(@eMail, eMail), LanguageKey = coalesce(@LanguageKey, LanguageKey),
       Phone = coalesce(@Phone, Phone), Description = coalesce(@Description, Description)
 WHERE Id = @CurrentUserId AND Id = @Id;
-- route POST user/setpassword check server
UPDATE Users SET PasswordHash = hashpassword(@newPassword), ChangePassword = 0
 WHERE Id = @CurrentUserId AND verifypassword(@oldPassword, PasswordHash) AND length(coalesce(@newPassword, '')) >= 8;
SELECT changes() > 0;
-- route GET User/UsesAdLogin check server
SELECT coalesce((SELECT Ad <> '' FROM Users WHERE Id = @CurrentUserId), 0);
-- route POST Audit/LoginLog scalar server
INSERT INTO LoginLog (UserId, Created, OperatingSystem, ClientVersion) VALUES (@CurrentUserId, getdate(), @OperatingSystem, @ClientVersion);
SELECT 1 AS [Result:bit];
-- route POST Audit/CreateAudit scalar server
INSERT INTO Audit (UserId, Serial, Created, Body) VALUES (@CurrentUserId, @CurrentSerial, getdate(), @body);
SELECT 1 AS [Result:bit];
-- route GET Configuration/{key} scalar server
SELECT coalesce((SELECT replace(KeyValue, '{ServerUrl}', @ServerUrl) FROM ServerConfiguration WHERE KeyName = @key), '');

-- ============================================================ the company list
-- Unpaid companies carry the payment info; the program asks for it per company as well.
-- route GET User/GetCompanies list server
SELECT c.Id, c.Number, c.Name, c.Serial, c.Active, c.DisplayName, c.CvrNumber, '' AS MobileHostName, @ServerUrl AS WebApiUrl, c.EAN,
       uc.IsFavorite AS isFavorite, uc.QuickAccess, c.DbType
  FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE uc.UserId = @CurrentUserId ORDER BY c.Name, c.DisplayName;
-- route GET User/{userId}/GetCompanies list server
SELECT c.Id, c.Number, c.Name, c.Serial, c.Active, c.DisplayName, c.CvrNumber, c.EAN, uc.IsFavorite AS isFavorite, uc.QuickAccess, c.DbType
  FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE uc.UserId = @userId ORDER BY c.Name;
-- route GET User/GetAdminCompanies list server
SELECT c.Id, c.Number, c.Name, c.Serial, c.Active, c.DisplayName, c.CvrNumber, c.EAN, uc.IsFavorite AS isFavorite, uc.QuickAccess, c.DbType
  FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE uc.UserId = @CurrentUserId AND uc.IsAdmin = 1 ORDER BY c.Name;
-- route GET User/GetFolderCountActions list server
SELECT CompanyId, SortOrder, Color, Action FROM FolderCountActions WHERE UserId = @CurrentUserId;
-- route GET User/GetAllDocumentCount list server
SELECT 1 WHERE 0;
-- route GET User/GetCountableTreeMenuitems/{serial} list serial:serial
SELECT id AS Id, parent AS Parent, menutype AS MenuType, label AS Label, label AS LabelNoTranslation, action AS Action, tooltip AS Tooltip,
       rowsreadonly AS RowsReadOnly, profilename AS ViewProfileName, action AS ViewName, columntranslator AS ColumnTranslator, TreeExpand,
       Query, CountQuery, sortorder AS SortOrder
  FROM MenuItems WHERE Countable = 1 ORDER BY sortorder;
-- route POST User/SetCustomerFavorite scalar server
UPDATE UserCompanies SET IsFavorite = CASE WHEN lower(@IsFavorite) IN ('true', '1') THEN 1 ELSE 0 END
 WHERE UserId = @CurrentUserId AND CustomerId = @customerId;
SELECT changes() > 0 AS [Result:bit];
-- route POST User/SetCustomerQuickAccess scalar server
UPDATE UserCompanies SET QuickAccess = 0 WHERE UserId = @CurrentUserId AND lower(@quickAccess) IN ('true', '1');
UPDATE UserCompanies SET QuickAccess = CASE WHEN lower(@quickAccess) IN ('true', '1') THEN 1 ELSE 0 END
 WHERE UserId = @CurrentUserId AND CustomerId = @customerId;
SELECT changes() > 0 AS [Result:bit];
-- route GET Customer/{serial}/ShowMissingPaymentInfoToUser scalar server
SELECT EXISTS (SELECT 1 FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id
                WHERE c.Serial = @serial AND uc.UserId = @CurrentUserId AND uc.IsAdmin = 1 AND c.Paid = 0 AND c.MissingPaymentDate IS NOT NULL) AS [Result:bit];
-- route GET Customer/{serial}/GetMissingPaymentInfoBySerial object server
SELECT Id AS CustomerId, Serial, CASE WHEN Paid = 0 THEN MissingPaymentDate END AS [MissingPaymentDate:datetime],
       CASE WHEN Paid = 0 THEN MissingInvoices ELSE '[]' END AS [Invoices:json]
  FROM Customers WHERE Serial = @serial;
-- route GET Customer/GetMissingPaymentInfo object server
SELECT Id AS CustomerId, Serial, CASE WHEN Paid = 0 THEN MissingPaymentDate END AS [MissingPaymentDate:datetime],
       CASE WHEN Paid = 0 THEN MissingInvoices ELSE '[]' END AS [Invoices:json]
  FROM Customers WHERE Serial = coalesce(@serial, @CurrentSerial);
-- route GET Flow/{companyId}/GetProfilesByCompanyId list companyid:companyId
SELECT Id, Name, IsActive AS Active, Description, FlowType, ApproveCount AS FinalApproveCount, RejectCount, MinFlowCount, Groupname AS GroupName, Visible
  FROM StepFlowProfiles ORDER BY Name;

-- ============================================================ inside a company (company token)
-- route GET Configuration/{key}/{serial} scalar serial:serial
SELECT coalesce((SELECT KeyValue FROM Configuration WHERE KeyName = @key), '');
-- route GET User/{id}/getcompanyuserbyuserid object company
SELECT Id, Enabled, UserLogin, MaxApprove, NextApprove, NextApproveFlowProfile, ServiceUser, CurrencyCode, Description, RecallProfile, VendorNo, UserId, EmployeeId
  FROM Users WHERE UserId = @id;
-- route GET User/{id}/getcompanyuserbyid object company
SELECT Id, Enabled, UserLogin, MaxApprove, NextApprove, NextApproveFlowProfile, ServiceUser, CurrencyCode, Description, RecallProfile, VendorNo, UserId, EmployeeId
  FROM Users WHERE Id = @id;
-- route GET User/UserGroups_Get list company
SELECT Id, Name, NoSelectivAccounting AS NoSelectiveAccounting, Description FROM UserGroups ORDER BY Name;
-- route GET User/IsMemberOfGroup check company
SELECT EXISTS (SELECT 1 FROM UserGroupMembers m JOIN Users u ON u.Id = m.UserId WHERE m.GroupId = @groupId AND u.UserId = @CurrentUserId);
-- route GET User/UseSelectivAccounting check company
SELECT 0;
-- After a change of a user's groups: the user is one of the company's.
-- route POST User/{userId}/ValidateGroupMembership check company
SELECT EXISTS (SELECT 1 FROM Users WHERE Id = @userId);
-- route GET Document/GetCountryCodes list company
SELECT Code, Country FROM srv.CountryCodes ORDER BY Country;
-- route GET Document/GetDocumentTypes list company
SELECT Id, Name, Label, DefaultListProfile, Visible FROM DocumentTypes ORDER BY Id;
-- route GET Document/{id}/GetDocumentType object company
SELECT Id, Name, Label, DefaultListProfile, Visible FROM DocumentTypes WHERE Id = @id;
-- route GET Document/{id}/GetDocumentFile object company
SELECT Id, ItemId, Created, Filename, OcrDone, ParentFolderId, OrgFilename AS OrgFileName, OrgFilename AS DisplayName,
       (SELECT count(*) FROM Notes n WHERE n.Regarding = d.ItemId) AS NoteCount, DocVersion AS Version, Uploader, CheckOutDate, CheckOutUser, CheckOutPath, FileData
  FROM Documents d WHERE Id = @id;
-- The file of an accounting line is a document of the line (LineFiles.cs stores it).
-- route GET document/{id}/HasLineFile scalar company
SELECT EXISTS (SELECT 1 FROM Documents WHERE ItemId = @lineId) AS [Result:bit];
-- route GET document/{id}/GetDocumentLineFile object company
SELECT Id, ItemId, Created, Filename, OrgFilename AS OrigFilename, Uploader FROM Documents WHERE ItemId = @lineId ORDER BY Created DESC LIMIT 1;
-- The rules the invoice fails in the payment flow's context (016 ValidationContext.PaymentFlow, 8): each rule's text in the
-- user's language and whether it only warns; any other keeps the invoice out of the payment flow.
-- route GET Document/{id}/ValidatePaymentFlowProfile list company
SELECT r.Optional, coalesce((SELECT t.Text FROM srv.Translations t JOIN srv.Users u ON u.LanguageKey = t.LanguageKey
                             WHERE u.Id = @CurrentUserId AND t.KeyName = f.MessageKey), f.MessageKey) AS Message
  FROM FailedValidations f JOIN ValidationRules r ON r.RuleNo = f.RuleNo WHERE f.ItemId = @id AND (f.Contexts & 8) <> 0 ORDER BY f.RuleNo;
-- route POST Document/SaveUserColumnSettings ok company
DELETE FROM UserColumnSettings WHERE UserId = (SELECT Id FROM Users WHERE UserId = @CurrentUserId)
   AND ObjectId IN (SELECT json_extract(value, '$.ObjectID') FROM json_each(@body));
INSERT INTO UserColumnSettings (ObjectId, UserId, ColumnName, DisplayIndex, Visible, Width)
  SELECT json_extract(value, '$.ObjectID'), (SELECT Id FROM Users WHERE UserId = @CurrentUserId), json_extract(value, '$.ColumnName'),
         json_extract(value, '$.DisplayIndex'), json_extract(value, '$.Visible'), json_extract(value, '$.Width')
    FROM json_each(@body);
-- Custom lists (the accounting lines): the columns of a profile (the profiles are in routes.accounting.sql). The lines themselves, their
-- look-up lists, validation and saving are answered by CustomLists.cs from these rows.
-- route GET CustomList/{name}/GetColumnsByName list company
SELECT lc.Id, lc.ListProfileId, lc.Columnname AS ColumnName, lc.DefaultValue, lc.Readonly AS ReadOnly, lc.DisplayIndex, lc.Visible,
       lc.DataType AS ColumnType, lc.Formatting AS Formating, lc.caption AS Caption, lc.mandatory AS Mandatory, lc.Selective AS SelectiveAccounting,
       0 AS [UsedInTravel:bit], lc.ValidateSQL, CASE WHEN lc.LookupListSQL <> '' THEN 1 ELSE 0 END AS [IsListField:bit], lc.LookupListSQL AS LookupListSql,
       lc.LookupListReturnColumnName, lc.LookupListSearchColumns, 0 AS [ListMustReloadOnEdit:bit]
  FROM ListColumns lc JOIN ListProfiles p ON p.Id = lc.ListProfileId WHERE p.Name = @name COLLATE NOCASE ORDER BY lc.DisplayIndex;
-- route POST match/ResetInvoiceMatch/{ItemId} ok company
SELECT 1;

-- ============================================================ approval flow
-- Start a flow: the profile's first approver owns the invoice. In the payment flow (IsPaymentFlow) the invoice is
-- in payment flow (FlowStatus 17) and the payment flow's start is logged.
-- route GET Document/{documentId}/CreateFlow object company
DROP TABLE IF EXISTS temp.NewFlow;
CREATE TEMP TABLE NewFlow AS
  SELECT newid() AS Id, (SELECT UserLogin FROM StepFlowProfileUsers WHERE StepFlowProfileId = @profileId ORDER BY FlowIndex LIMIT 1) AS FirstUser
   WHERE EXISTS (SELECT 1 FROM StepFlowProfileUsers WHERE StepFlowProfileId = @profileId)
     AND NOT EXISTS (SELECT 1 FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @documentId AND f.Ended IS NULL);
INSERT INTO Flows (Id, FlowProfileId, DocumentId, Created, CurrentStep, StartedBy)
  SELECT Id, @profileId, @documentId, getdate(), 0, @CurrentLogin FROM temp.NewFlow;
UPDATE Items SET CurrentFlowId = (SELECT Id FROM temp.NewFlow), FlowId = (SELECT Id FROM temp.NewFlow),
       FlowStatus = CASE WHEN (SELECT IsPaymentFlow FROM StepFlowProfiles WHERE Id = @profileId) THEN 17 ELSE 1 END,
       Owner = (SELECT FirstUser FROM temp.NewFlow)
 WHERE Id = @documentId AND EXISTS (SELECT 1 FROM temp.NewFlow);
DELETE FROM Owners WHERE DocumentId = @documentId AND EXISTS (SELECT 1 FROM temp.NewFlow);
INSERT INTO Owners (DocumentId, UserLogin) SELECT @documentId, FirstUser FROM temp.NewFlow;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), CASE WHEN p.IsPaymentFlow THEN 29 ELSE 9 END, @CurrentLogin, p.Name FROM temp.NewFlow JOIN StepFlowProfiles p ON p.Id = @profileId;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, FirstUser, '' FROM temp.NewFlow;
SELECT p.Id, p.Name, p.IsActive AS Active, p.Description, p.FlowType, p.ApproveCount AS FinalApproveCount, p.RejectCount, p.MinFlowCount,
       p.Groupname AS GroupName, p.Visible
  FROM StepFlowProfiles p WHERE p.Id = @profileId AND EXISTS (SELECT 1 FROM temp.NewFlow);

-- Approve: only an owner may, and only once the accounting lines add up to the invoice amount (as
-- p_Acounting_CanApprove). The next approver in the profile gets the invoice; after the last
-- one the flow ends accepted (FlowStatus 4) and the invoice leaves every inbox.
-- route GET V2/Document/{documentId}/Approve object company
DROP TABLE IF EXISTS temp.Refused;
CREATE TEMP TABLE Refused AS
  SELECT printf('The accounting lines (%.2f) do not add up to the invoice amount (%.2f).', a.Total, coalesce(i.Belob, 0)) AS Message
    FROM Items i, (SELECT coalesce(sum(Amount), 0) AS Total FROM Accounting WHERE ItemId = @documentId) a
   WHERE i.Id = @documentId AND round(a.Total, 2) <> round(coalesce(i.Belob, 0), 2);
DROP TABLE IF EXISTS temp.Allowed;
CREATE TEMP TABLE Allowed AS SELECT 1 AS ok WHERE EXISTS (SELECT 1 FROM Owners WHERE DocumentId = @documentId AND UserLogin = @CurrentLogin)
  AND NOT EXISTS (SELECT 1 FROM temp.Refused);
INSERT INTO FlowReplies (FlowId, DocumentId, FlowProfileId, FlowIndex, UserLogin, Flowreply, Created)
  SELECT f.Id, f.DocumentId, f.FlowProfileId, f.CurrentStep, @CurrentLogin, 1, getdate()
    FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @documentId AND f.Ended IS NULL AND EXISTS (SELECT 1 FROM temp.Allowed);
UPDATE Flows SET CurrentStep = CurrentStep + 1
 WHERE Id = (SELECT CurrentFlowId FROM Items WHERE Id = @documentId) AND Ended IS NULL AND EXISTS (SELECT 1 FROM temp.Allowed);
DROP TABLE IF EXISTS temp.NextUser;
CREATE TEMP TABLE NextUser AS
  SELECT u.UserLogin FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId
    JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = f.FlowProfileId AND u.FlowIndex = f.CurrentStep
   WHERE i.Id = @documentId AND f.Ended IS NULL AND EXISTS (SELECT 1 FROM temp.Allowed);
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), 4, @CurrentLogin, '' WHERE EXISTS (SELECT 1 FROM temp.Allowed);
DELETE FROM Owners WHERE DocumentId = @documentId AND EXISTS (SELECT 1 FROM temp.Allowed);
INSERT INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM temp.NextUser;
UPDATE Items SET Owner = (SELECT UserLogin FROM temp.NextUser LIMIT 1) WHERE Id = @documentId AND EXISTS (SELECT 1 FROM temp.Allowed);
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, UserLogin, '' FROM temp.NextUser;
UPDATE Flows SET Ended = getdate(), EndResult = 4
 WHERE Id = (SELECT CurrentFlowId FROM Items WHERE Id = @documentId) AND Ended IS NULL
   AND EXISTS (SELECT 1 FROM temp.Allowed) AND NOT EXISTS (SELECT 1 FROM temp.NextUser);
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), 6, @CurrentLogin, '' WHERE EXISTS (SELECT 1 FROM temp.Allowed) AND NOT EXISTS (SELECT 1 FROM temp.NextUser);
UPDATE Items SET FlowStatus = CASE WHEN EXISTS (SELECT 1 FROM temp.NextUser) THEN 1 ELSE 4 END
 WHERE Id = @documentId AND EXISTS (SELECT 1 FROM temp.Allowed);
SELECT FlowStatus AS NewStatus, CASE WHEN EXISTS (SELECT 1 FROM temp.Allowed) THEN '' ELSE coalesce((SELECT Message FROM temp.Refused), 'Not an owner of the document') END AS Message
  FROM Items WHERE Id = @documentId;

-- Decline: only an owner may. The flow ends declined (FlowStatus 3) and the invoice goes back to
-- whoever started the flow (or the DeclineUser setting).
-- route GET Document/{documentId}/Decline strings company
DROP TABLE IF EXISTS temp.Allowed;
CREATE TEMP TABLE Allowed AS SELECT 1 AS ok WHERE EXISTS (SELECT 1 FROM Owners WHERE DocumentId = @documentId AND UserLogin = @CurrentLogin);
INSERT INTO FlowReplies (FlowId, DocumentId, FlowProfileId, FlowIndex, UserLogin, Flowreply, Created)
  SELECT f.Id, f.DocumentId, f.FlowProfileId, f.CurrentStep, @CurrentLogin, 2, getdate()
    FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @documentId AND f.Ended IS NULL AND EXISTS (SELECT 1 FROM temp.Allowed);
DROP TABLE IF EXISTS temp.BackTo;
CREATE TEMP TABLE BackTo AS
  SELECT coalesce((SELECT f.StartedBy FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @documentId),
                  (SELECT KeyValue FROM Configuration WHERE KeyName = 'DeclineUser'), @CurrentLogin) AS UserLogin
   WHERE EXISTS (SELECT 1 FROM temp.Allowed);
UPDATE Flows SET Ended = getdate(), EndResult = 3
 WHERE Id = (SELECT CurrentFlowId FROM Items WHERE Id = @documentId) AND Ended IS NULL AND EXISTS (SELECT 1 FROM temp.Allowed);
UPDATE Items SET FlowStatus = 3, Owner = (SELECT UserLogin FROM temp.BackTo) WHERE Id = @documentId AND EXISTS (SELECT 1 FROM temp.Allowed);
DELETE FROM Owners WHERE DocumentId = @documentId AND EXISTS (SELECT 1 FROM temp.Allowed);
INSERT INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM temp.BackTo;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), 5, @CurrentLogin, '' WHERE EXISTS (SELECT 1 FROM temp.Allowed);
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, UserLogin, '' FROM temp.BackTo;
SELECT 'Not an owner of the document' WHERE NOT EXISTS (SELECT 1 FROM temp.Allowed);

-- route POST Document/{documentId}/CancelFlow ok company
UPDATE Flows SET Ended = getdate(), EndResult = 2 WHERE Id = (SELECT CurrentFlowId FROM Items WHERE Id = @documentId) AND Ended IS NULL;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 8, @CurrentLogin, '' WHERE changes() > 0;
UPDATE Items SET FlowStatus = 2 WHERE Id = @documentId AND FlowStatus = 1;

-- ============================================================ creditors
-- route GET Creditor/GetCreditors list company
SELECT * FROM Creditors WHERE @fromDate IS NULL OR Modified >= @fromDate ORDER BY Name;
-- route GET Creditor/GetByKey object company
SELECT * FROM Creditors WHERE ImportKey = @Key;
-- route GET Creditor/GetByName object company
SELECT * FROM Creditors WHERE Name = @Name COLLATE NOCASE;
-- route GET Creditor/GetByNumber object company
SELECT * FROM Creditors WHERE CreditorNumber = @Number;
-- route GET Creditor/GetById object company
SELECT * FROM Creditors WHERE Id = @id;
-- route POST Creditor/Delete/{id} ok company
DELETE FROM Creditors WHERE Id = @id;
-- route GET Creditor/GetRisikaAssessment object company
SELECT Id, CVR, Name AS CompanyName, '' AS Status FROM Creditors WHERE CVR = @CVR;
