-- Stand-in routes for the invoice documents and their flow to a user (area "documents").

-- Hand the invoice on (001 FrmFlowToUser): {currentUser} and {nextUser} are company user ids. Replace: the
-- chosen user takes the current user's place; inject: the chosen user gets it beside the current one.
-- route POST Flow/{documentId}/ReplaceUserInActiveFlow/{currentUser}/{nextUser} scalar company
DELETE FROM Owners WHERE DocumentId = @documentId AND UserLogin = (SELECT UserLogin FROM Users WHERE Id = @currentUser);
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM Users WHERE Id = @nextUser;
UPDATE Items SET Owner = (SELECT UserLogin FROM Users WHERE Id = @nextUser) WHERE Id = @documentId;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), 37, n.UserLogin, c.UserLogin FROM Users n, Users c WHERE n.Id = @nextUser AND c.Id = @currentUser;
SELECT changes() > 0 AS [Result:bit];
-- route POST Flow/{documentId}/InjectUserInActiveFlow/{currentUser}/{nextUser} scalar company
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM Users WHERE Id = @nextUser;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, UserLogin, '' FROM Users WHERE Id = @nextUser;
SELECT changes() > 0 AS [Result:bit];

-- The rules the document fails in ?context: "False", then each rule's text in the user's language; nothing when it passes.
-- route GET Document/{id}/Validation strings company
SELECT Text FROM (
  SELECT 'False' AS Text, 0 AS RuleNo FROM FailedValidations WHERE ItemId = @id AND (Contexts & @context) <> 0 GROUP BY ItemId
  UNION ALL
  SELECT coalesce((SELECT t.Text FROM srv.Translations t JOIN srv.Users u ON u.LanguageKey = t.LanguageKey
                    WHERE u.Id = @CurrentUserId AND t.KeyName = f.MessageKey), f.MessageKey), f.RuleNo
    FROM FailedValidations f WHERE f.ItemId = @id AND (f.Contexts & @context) <> 0)
 ORDER BY RuleNo;

-- ERP export. An invoice sent is queued (ExportReady) for the company's invoice integration; a re-export queues it again.
-- route POST Integration/ExecuteDocumentsExport ok company
INSERT INTO ExportStatuses (ItemId, IntegrationTypeId, Status, Message, CreateUpdateDate)
  SELECT json_extract(e.value, '$.Id'), i.IntegrationType, 10, '', getdate()
    FROM json_each(@body) e JOIN srv.CustomerIntegrations i JOIN srv.Customers c ON c.Id = i.CustomerId AND c.Serial = @CurrentSerial
   WHERE i.DocumentType = 0;
UPDATE Items SET FlowStatus = 10 WHERE Id IN (SELECT json_extract(value, '$.Id') FROM json_each(@body));
-- route GET Integration/GetExportStatusForItem/{id} list company
SELECT ExportStatusId, ItemId, IntegrationTypeId, Status, Message, CreateUpdateDate FROM ExportStatuses WHERE ItemId = @id ORDER BY ExportStatusId;
-- route GET Integration/{type}/ReExportItem/{id} check company
UPDATE ExportStatuses SET Status = 12, CreateUpdateDate = getdate()
 WHERE ItemId = @id AND IntegrationTypeId = (SELECT IntegrationType FROM srv.CustomerIntegrations WHERE Name = @type COLLATE NOCASE);
UPDATE Items SET FlowStatus = 10 WHERE Id = @id AND changes() > 0;
SELECT EXISTS (SELECT 1 FROM ExportStatuses WHERE ItemId = @id AND Status = 12);

-- Merge: the chosen invoices' documents become attachments of the target invoice, and the chosen invoices are gone.
-- route POST Document/MergeDocuments/{id} ok company
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @id, getdate(), 19, @CurrentLogin, d.OrgFilename FROM Documents d WHERE d.ItemId IN (SELECT value FROM json_each(@body));
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT value, getdate(), 35, @CurrentLogin, (SELECT DocId FROM Items WHERE Id = @id) FROM json_each(@body);
UPDATE Documents SET ParentFolderId = @id, ItemId = '00000000-0000-0000-0000-000000000000' WHERE ItemId IN (SELECT value FROM json_each(@body));
UPDATE Items SET FlowStatus = 6 WHERE Id IN (SELECT value FROM json_each(@body));
DELETE FROM Owners WHERE DocumentId IN (SELECT value FROM json_each(@body));
