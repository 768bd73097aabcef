-- Stand-in for the BFOnline REST routes of the accounting area (same form as routes.sql).

-- ============================================================ manual flow
-- A flow built for one invoice (001 frmManuelFlowEdit): its profile as sent, its users (by id) in the order
-- sent; with startFlow the first of them gets the invoice, as Document/{id}/CreateFlow does.
-- route POST Document/{documentId}/CreateManuelFlow ok company
INSERT INTO StepFlowProfiles (Id, Name, Description, FlowType, IsActive, Groupname, Visible, RejectCount, ApproveCount, MinFlowCount)
VALUES (@Id, @Name, coalesce(@Description, ''), coalesce(@FlowType, 0), coalesce(@Active, 0), coalesce(@GroupName, ''), coalesce(@Visible, 1),
        coalesce(@RejectCount, 0), coalesce(@FinalApproveCount, 0), coalesce(@MinFlowCount, 0));
INSERT INTO StepFlowProfileUsers (StepFlowProfileId, UserLogin, FlowIndex)
  SELECT @Id, u.UserLogin, json_extract(j.value, '$.FlowIndex') FROM json_each(@Users) j JOIN Users u ON u.Id = json_extract(j.value, '$.UserId');
DROP TABLE IF EXISTS temp.NewFlow;
CREATE TEMP TABLE NewFlow AS
  SELECT newid() AS Id, (SELECT UserLogin FROM StepFlowProfileUsers WHERE StepFlowProfileId = @Id ORDER BY FlowIndex LIMIT 1) AS FirstUser
   WHERE @startFlow = 'True' AND EXISTS (SELECT 1 FROM StepFlowProfileUsers WHERE StepFlowProfileId = @Id)
     AND NOT EXISTS (SELECT 1 FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @documentId AND f.Ended IS NULL);
INSERT INTO Flows (Id, FlowProfileId, DocumentId, Created, CurrentStep, StartedBy) SELECT Id, @Id, @documentId, getdate(), 0, @CurrentLogin FROM temp.NewFlow;
UPDATE Items SET CurrentFlowId = (SELECT Id FROM temp.NewFlow), FlowId = (SELECT Id FROM temp.NewFlow), FlowStatus = 1,
       Owner = (SELECT FirstUser FROM temp.NewFlow)
 WHERE Id = @documentId AND EXISTS (SELECT 1 FROM temp.NewFlow);
DELETE FROM Owners WHERE DocumentId = @documentId AND EXISTS (SELECT 1 FROM temp.NewFlow);
INSERT INTO Owners (DocumentId, UserLogin) SELECT @documentId, FirstUser FROM temp.NewFlow;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 9, @CurrentLogin, @Name FROM temp.NewFlow;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, FirstUser, '' FROM temp.NewFlow;

-- ============================================================ custom lists and their templates
-- The list profiles; UseTemplate lets a list save its lines as a template and apply one (001 ctrlCustomList).
-- route GET CustomList/GetProfiles list company
SELECT Id, Name, '' AS AmountField, '' AS ValidateAmountField, UseTemplate, Name AS TranslationProfile, 7 AS Attrib, 1 AS [Visible:bit]
  FROM ListProfiles ORDER BY Name;
-- route GET CustomList/{name}/GetProfileByName object company
SELECT Id, Name, '' AS AmountField, '' AS ValidateAmountField, UseTemplate, Name AS TranslationProfile, 7 AS Attrib, 1 AS [Visible:bit]
  FROM ListProfiles WHERE Name = @name COLLATE NOCASE;

-- A template's lines are accounting lines whose ItemId is the template's id, in sortid order. A user sees the
-- public templates and their own.
-- The header sent (a new id where it has none), with a copy of the lines of {itemId} (an invoice or a template).
-- route POST CustomList/Template/{itemId}/Add object company
DROP TABLE IF EXISTS temp.NewTemplate;
CREATE TEMP TABLE NewTemplate AS SELECT idornew(@Id) AS Id;
INSERT INTO ListTemplates (Id, Name, IsPublic, Profile, UserId, VendorNo, UseAmount, Created)
  SELECT Id, @Name, coalesce(@IsPublic, 0), @Profile, @UserId, coalesce(@VendorNo, ''), coalesce(@UseAmount, 0), getdate() FROM temp.NewTemplate WHERE true
  ON CONFLICT (Id) DO NOTHING;
INSERT INTO Accounting (Id, ItemId, LineNo, Account, Amount, Text, OwnerName, sortid)
  SELECT newid(), n.Id, a.LineNo, a.Account, a.Amount, a.Text, a.OwnerName, row_number() OVER (ORDER BY a.sortid, a.LineNo)
       + (SELECT count(*) FROM Accounting WHERE ItemId = n.Id)
    FROM temp.NewTemplate n JOIN Accounting a ON a.ItemId = @itemId;
SELECT t.Id, t.Name, t.IsPublic, t.Profile, t.UserId, t.VendorNo, t.UseAmount FROM ListTemplates t JOIN temp.NewTemplate n ON n.Id = t.Id;
-- route GET CustomList/Template/GetById/{id} object company
SELECT Id, Name, IsPublic, Profile, UserId, VendorNo, UseAmount FROM ListTemplates WHERE Id = @id;
-- route POST CustomList/Template/{id}/update ok company
UPDATE ListTemplates SET Name = @Name, IsPublic = coalesce(@IsPublic, 0), UseAmount = coalesce(@UseAmount, 0) WHERE Id = @id;
-- route POST CustomList/Template/{id}/Delete ok company
DELETE FROM Accounting WHERE ItemId = @id;
DELETE FROM ListTemplates WHERE Id = @id;
-- The template's lines added after the invoice's own; without UseAmount the first gets the invoice's amount and
-- the others 0 (as 008 AccountingTemplatesClass applies a template). Answers the first new line's id.
-- route POST CustomList/Template/{id}/Apply/{itemId} scalar company
DROP TABLE IF EXISTS temp.Applied;
CREATE TEMP TABLE Applied AS
  SELECT newid() AS Id, a.Account, a.Text, row_number() OVER (ORDER BY a.sortid, a.LineNo) AS n,
         CASE WHEN t.UseAmount = 1 THEN a.Amount WHEN row_number() OVER (ORDER BY a.sortid, a.LineNo) = 1 THEN i.Belob ELSE 0 END AS Amount
    FROM ListTemplates t JOIN Accounting a ON a.ItemId = t.Id JOIN Items i ON i.Id = @itemId WHERE t.Id = @id;
INSERT INTO Accounting (Id, ItemId, LineNo, Account, Amount, Text, OwnerName, sortid)
  SELECT Id, @itemId, n + (SELECT coalesce(max(LineNo), 0) FROM Accounting WHERE ItemId = @itemId), Account, Amount, Text, @CurrentLogin,
         n + (SELECT coalesce(max(sortid), 0) FROM Accounting WHERE ItemId = @itemId)
    FROM temp.Applied;
SELECT Id FROM temp.Applied ORDER BY n LIMIT 1;
-- The lines of a creditor's templates of one list, with each template's id, name and kind to group them by.
-- route GET CustomList/Template/GetDataByVendor/{vendorNo}/{profile} dataset company
SELECT t.Id AS itemid, t.Name AS templatename, CASE WHEN t.IsPublic = 1 THEN 'Public' ELSE 'Private' END AS groupname,
       a.Id AS id, a.LineNo AS lineno, a.Account AS account, a.Amount AS amount, a.Text AS text, a.OwnerName AS ownername
  FROM ListTemplates t JOIN Accounting a ON a.ItemId = t.Id
 WHERE t.VendorNo = @vendorNo AND t.Profile = @profile
   AND (t.IsPublic = 1 OR t.UserId = (SELECT Id FROM Users WHERE UserLogin = @CurrentLogin))
 ORDER BY groupname, t.Name, a.sortid;
-- route GET CustomList/Template/GetByVendor/{vendorNo}/{profileId} list company
SELECT Id, Name, IsPublic, Profile, UserId, VendorNo, UseAmount FROM ListTemplates
 WHERE VendorNo = @vendorNo AND Profile = @profileId AND (IsPublic = 1 OR UserId = (SELECT Id FROM Users WHERE UserLogin = @CurrentLogin))
 ORDER BY Name;
