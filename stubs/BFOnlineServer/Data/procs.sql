-- Stand-in for the BFOnline stored procedures, written as SQLite SQL with the callers' @Name
-- parameters. "-- proc NAME(@Param type, ...)" starts one; the list is what p_GetProcParameters
-- @SpName answers (PARAMETER_NAME, DATA_TYPE), for callers that fill a procedure from its
-- declared parameters (p_SaveItemRow).
-- "server" after the header marks a server-database procedure (Document/ExecuteServerDB).
-- @CurrentLogin, @CurrentUserId (global user) and @CurrentSerial come from the bearer token.
-- A result column aliased "Name:type" gets that SQL Server type.
-- p_execute and p_GetListByQuery run the caller's T-SQL (Program.cs); procedures not listed here
-- answer one empty table.

-- ============================================================ configuration, language, users
-- proc p_SetKeyValue(@KeyName nvarchar, @KeyValue nvarchar)
INSERT INTO Configuration (KeyName, KeyValue) VALUES (@KeyName, @KeyValue)
  ON CONFLICT (KeyName) DO UPDATE SET KeyValue = excluded.KeyValue;
-- proc p_GetLanguages
SELECT Id AS LanguageKey, Description AS Name FROM srv.Languages;
-- proc p_GetLanguage(@LanguageKey nvarchar)
SELECT Text AS TEXT, KeyName AS KEYNAME FROM srv.Translations WHERE LanguageKey = @LanguageKey;
-- proc p_users_get8
SELECT u.Id AS id, u.UserLogin AS userlogin, u.DisplayName AS displayname, u.Email AS email, u.Enabled AS enabled,
       u.MaxApprove AS maxapprove, u.NextApprove, u.CurrencyCode AS currencycode, u.Description AS description,
       u.LanguageKey AS languagekey, u.Phone AS phone, u.ChangePassword AS Changepassword, u.RecallProfile, u.VendorNo,
       '' AS PleoOwner, NULL AS [PleoFlowProfile:uniqueidentifier], u.Ad AS ad, u.ServiceUser, u.NextApproveFlowProfile,
       u.EmployeeId, u.UserId
  FROM Users u ORDER BY u.DisplayName;
-- proc p_users_get
SELECT Id AS id, UserLogin AS userlogin, DisplayName AS displayname, Email AS email, Enabled AS enabled FROM Users ORDER BY DisplayName;
-- proc p_Usersettings_Get(@UserId uniqueidentifier)
SELECT Id AS id, KeyName, KeyValue FROM UserSettings WHERE UserId = @UserId;
-- proc p_Usersettings_Save(@UserId uniqueidentifier, @Id uniqueidentifier, @KeyName nvarchar, @KeyValue nvarchar)
DELETE FROM UserSettings WHERE UserId = @UserId AND (Id = @Id OR KeyName = @KeyName);
INSERT INTO UserSettings (Id, UserId, KeyName, KeyValue) VALUES (idornew(@Id), @UserId, @KeyName, @KeyValue);
-- proc p_UserColumnSettings_Load(@ObjectId uniqueidentifier, @UserId uniqueidentifier)
SELECT ColumnName AS columnname, DisplayIndex AS displayindex, ObjectId, Visible, Width FROM UserColumnSettings WHERE ObjectId = @ObjectId AND UserId = @UserId;
-- proc p_Features_Load
SELECT Id AS id, KeyValue AS keyvalue, Name AS name, FeatureType, SecurityCreate AS securitycreate, SecurityDelete AS securitydelete,
       SecurityExecute AS securityexecute, SecurityRead AS securityread, SecurityWrite AS securitywrite, Enabled FROM Features;
-- proc p_GetUserPermissions(@UserId uniqueidentifier)
SELECT f.KeyValue, gs.ObjectId,
       max(gs.SecurityCreate) AS SecurityCreate, max(gs.SecurityDelete) AS SecurityDelete, max(gs.SecurityExecute) AS SecurityExecute,
       max(gs.SecurityRead) AS SecurityRead, max(gs.SecurityWrite) AS SecurityWrite
  FROM GroupSecurity gs JOIN Features f ON f.Id = gs.FeatureId JOIN UserGroupMembers m ON m.GroupId = gs.GroupId
 WHERE m.UserId = @UserId AND f.Enabled = 1
 GROUP BY f.KeyValue, gs.ObjectId;
-- proc p_GetGroupSecurity(@GroupId uniqueidentifier)
SELECT gs.FeatureId, f.KeyValue AS Keyvalue, f.FeatureType AS featuretype, gs.SecurityCreate AS [create], gs.SecurityDelete AS [delete],
       gs.SecurityExecute AS execute, gs.SecurityRead AS read, gs.SecurityWrite AS write
  FROM GroupSecurity gs JOIN Features f ON f.Id = gs.FeatureId WHERE gs.GroupId = @GroupId AND gs.ObjectId IS NULL;
-- proc p_UserGroups_Get
SELECT Id, Name, Description AS description, NoSelectivAccounting FROM UserGroups ORDER BY Name;
-- proc p_UserGroups_GetMembers(@GroupId uniqueidentifier)
SELECT UserId FROM UserGroupMembers WHERE GroupId = @GroupId;
-- proc p_UserColumnSettings_Save(@ObjectId uniqueidentifier, @UserId uniqueidentifier, @ColumnName nvarchar, @DisplayIndex int, @Visible bit, @Width int)
DELETE FROM UserColumnSettings WHERE ObjectId = @ObjectId AND UserId = @UserId AND ColumnName = @ColumnName COLLATE NOCASE;
INSERT INTO UserColumnSettings (ObjectId, UserId, ColumnName, DisplayIndex, Visible, Width) VALUES (@ObjectId, @UserId, @ColumnName, @DisplayIndex, @Visible, @Width);
-- A group's rights on a feature as a whole (no object), and on a feature for one object (a folder).
-- proc p_Access_Group_Feature_Set(@GroupId uniqueidentifier, @FeatureId uniqueidentifier, @Read bit, @Create bit, @Execute bit, @Delete bit, @Write bit)
DELETE FROM GroupSecurity WHERE GroupId = @GroupId AND FeatureId = @FeatureId AND ObjectId IS NULL;
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
VALUES (@GroupId, @FeatureId, NULL, @Read, @Write, @Delete, @Execute, @Create);
-- proc p_Access_Group_Feature_Get(@GroupId uniqueidentifier, @FeatureId uniqueidentifier)
SELECT SecurityRead AS [Read:bit], SecurityCreate AS [Create:bit], SecurityExecute AS [Execute:bit], SecurityDelete AS [Delete:bit], SecurityWrite AS [Write:bit]
  FROM GroupSecurity WHERE GroupId = @GroupId AND FeatureId = @FeatureId AND ObjectId IS NULL;
-- proc p_Access_Object_Feature_Set(@ObjectId uniqueidentifier, @GroupId uniqueidentifier, @FeatureId uniqueidentifier, @Read bit, @Create bit, @Execute bit, @Delete bit, @Write bit)
DELETE FROM GroupSecurity WHERE GroupId = @GroupId AND FeatureId = @FeatureId AND ObjectId = @ObjectId;
INSERT INTO GroupSecurity (GroupId, FeatureId, ObjectId, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate)
VALUES (@GroupId, @FeatureId, @ObjectId, @Read, @Write, @Delete, @Execute, @Create);
-- proc p_Access_Object_Feature_Get(@ObjectId uniqueidentifier, @GroupId uniqueidentifier, @FeatureId uniqueidentifier)
SELECT SecurityRead AS [Read:bit], SecurityCreate AS [Create:bit], SecurityExecute AS [Execute:bit], SecurityDelete AS [Delete:bit], SecurityWrite AS [Write:bit]
  FROM GroupSecurity WHERE GroupId = @GroupId AND FeatureId = @FeatureId AND ObjectId = @ObjectId;
-- proc p_AddAdminLog(@ActionType int, @EventType int, @AlteredByUsername nvarchar, @AlteredByUserId uniqueidentifier, @PreState nvarchar, @PostState nvarchar, @EntityName nvarchar, @Context nvarchar, @ContextIdentifier nvarchar)
INSERT INTO AdminLog (Created, ActionType, EventType, AlteredByUsername, AlteredByUserId, PreState, PostState, EntityName, Context, ContextIdentifier)
VALUES (getdate(), @ActionType, @EventType, @AlteredByUsername, @AlteredByUserId, @PreState, @PostState, @EntityName, @Context, @ContextIdentifier);
-- The entries of one action type, or (@ActionType NULL) of one context; newest first.
-- proc p_GetAdminLog(@ActionType int, @Context nvarchar)
SELECT Created, ActionType, EventType, AlteredByUsername, EntityName, Context, ContextIdentifier, PreState, PostState FROM AdminLog
 WHERE (@ActionType IS NULL OR ActionType = @ActionType) AND (@Context IS NULL OR Context = @Context COLLATE NOCASE)
 ORDER BY Created DESC, Id DESC;

-- ============================================================ folder tree, fields, item rows
-- proc p_getMenuItems
SELECT id, parent, menutype, label, action, tooltip, rowsreadonly, columntranslator, TreeExpand, Query, CountQuery, profilename, sortorder
  FROM MenuItems ORDER BY sortorder;
-- proc p_getRootMenues
SELECT id AS Id FROM MenuItems WHERE parent IS NULL ORDER BY sortorder;
-- proc p_GetEditColumns
SELECT Id, ViewName AS viewname, ColumnName, Label, ColumnType, ComboViewName, IsReadonly, SearchListName, SearchListReturnColumn,
       sortorder, showinlist, showinfieldlist, columntranslator, ismandatory, TextAlign,
       SearchValidateSQL, SearchReturnSQL, SearchErrorMessageKey, SearchEditColumn
  FROM EditColumns ORDER BY ViewName, sortorder;
-- proc p_SaveEditColumnSortOrder(@Id uniqueidentifier, @SortOrder int)
UPDATE EditColumns SET sortorder = @SortOrder WHERE Id = @Id;
-- proc p_GetTableColumnNames(@TableName nvarchar)
SELECT name, lower(CASE WHEN instr(type, '(') > 0 THEN substr(type, 1, instr(type, '(') - 1) ELSE type END) AS type
  FROM pragma_table_info(@TableName);
-- Read by name, and by place in the split invoices' header (011 frmShowSplitInvoices): 4 creditor no., 8 creditor,
-- 21 invoice date, 5 invoice no.
-- proc p_GetItemRowById(@Id uniqueidentifier)
SELECT i.Id, i.DocId, i.Created, i.Forfalds_dato, i.KreditorNo, i.InvoiceNo, i.LockedDate, i.PaymentDate, i.Kreditor, i.Belob, i.CurrencyCode,
       i.IsCreditNote, i.ERP_Export, i.Owner, i.DocumentType, i.Note, i.FlowStatus, i.FlowId, i.CurrentFlowId, i.AccountingStatus, i.LockedBy,
       i.InvoiceDate, i.PaperflowId, i.FlowProfileId, i.ContractNo, i.ContractId, i.VendorName, i.Description, i.StartDate, i.ExpireDate,
       i.RenegotiationDate, i.TerminationDate, i.ContractValue, i.TemplateId, (SELECT count(*) FROM Owners o WHERE o.DocumentId = i.Id) AS Antal,
       i.CVR, i.Department
  FROM Items i WHERE i.Id = @Id;
-- The invoice fields the program edits; each parameter is filled from the row column of its name.
-- A contract's fields too; a contract made in the archive's editor (002 ItemDetails.Create)
-- comes with a new id and is added, with the next document and contract numbers.
-- proc p_SaveItemRow(@Id uniqueidentifier, @Kreditor nvarchar, @KreditorNo nvarchar, @InvoiceNo nvarchar, @InvoiceDate datetime, @PaymentDate datetime, @Forfalds_dato datetime, @Belob decimal, @CurrencyCode nvarchar, @IsCreditNote bit, @Note nvarchar, @DocumentType int, @FlowProfileId uniqueidentifier, @ContractNo nvarchar, @VendorName nvarchar, @Description nvarchar, @StartDate datetime, @ExpireDate datetime, @RenegotiationDate datetime, @TerminationDate datetime, @ContractValue decimal, @TemplateId uniqueidentifier, @CVR nvarchar, @Department nvarchar)
INSERT OR IGNORE INTO Items (Id, DocId, Created, ContractId)
  SELECT @Id, coalesce(max(DocId), 0) + 1, getdate(), CASE WHEN @ContractNo IS NOT NULL THEN coalesce(max(ContractId), 0) + 1 END FROM Items HAVING @Id IS NOT NULL;
UPDATE Items SET Kreditor = @Kreditor, KreditorNo = @KreditorNo, InvoiceNo = @InvoiceNo, InvoiceDate = @InvoiceDate, PaymentDate = @PaymentDate, Forfalds_dato = @Forfalds_dato,
       Belob = @Belob, CurrencyCode = @CurrencyCode, IsCreditNote = coalesce(@IsCreditNote, 0), Note = @Note, DocumentType = coalesce(@DocumentType, 0),
       FlowProfileId = nullif(@FlowProfileId, '00000000-0000-0000-0000-000000000000'), TemplateId = @TemplateId
 WHERE Id = @Id;
UPDATE Items SET ContractNo = @ContractNo, VendorName = @VendorName, Description = @Description, StartDate = @StartDate, ExpireDate = @ExpireDate,
       RenegotiationDate = @RenegotiationDate, TerminationDate = @TerminationDate, ContractValue = @ContractValue
 WHERE Id = @Id;
-- The columns the field lookup lists fill (schema-company.lists.sql).
UPDATE Items SET CVR = @CVR, Department = @Department WHERE Id = @Id;
-- proc p_SetERPExportFlag(@ItemId uniqueidentifier)
UPDATE Items SET ERP_Export = 1 WHERE Id = @ItemId;
-- proc p_GetItemsRowById(@iD uniqueidentifier)
SELECT * FROM Items WHERE Id = @iD;
-- proc p_GetItemsUserOwnerCount(@Name nvarchar)
SELECT count(*) AS Antal FROM Owners o JOIN Items i ON i.Id = o.DocumentId WHERE o.UserLogin = @Name AND i.FlowStatus IN (0, 1, 3);
-- proc p_GetInboxRowCount(@Name nvarchar, @ViewName nvarchar)
SELECT count(*) AS Antal FROM Owners o JOIN Items i ON i.Id = o.DocumentId WHERE o.UserLogin = @Name AND i.FlowStatus IN (0, 1, 3);
-- proc p_LockItem(@ItemId uniqueidentifier, @UserName nvarchar)
UPDATE Items SET LockedBy = @UserName, LockedDate = getdate()
 WHERE Id = @ItemId AND (LockedBy IS NULL OR LockedBy = '' OR LockedBy = @UserName);
SELECT CASE WHEN LockedBy = @UserName THEN 1 ELSE 0 END AS Result FROM Items WHERE Id = @ItemId;
-- proc p_UnLockItem(@ItemId uniqueidentifier, @UserName nvarchar)
UPDATE Items SET LockedBy = NULL, LockedDate = NULL WHERE Id = @ItemId AND LockedBy = @UserName;
SELECT CASE WHEN LockedBy IS NULL THEN 1 ELSE 0 END AS Result FROM Items WHERE Id = @ItemId;
-- proc p_UnLockItemForce(@ItemId uniqueidentifier)
UPDATE Items SET LockedBy = NULL, LockedDate = NULL WHERE Id = @ItemId;
-- proc p_UnLockAllItems(@Username nvarchar)
UPDATE Items SET LockedBy = NULL, LockedDate = NULL WHERE LockedBy = @Username;
-- proc p_LockedByWho(@ItemId uniqueidentifier)
SELECT coalesce(LockedBy, '') AS LockedBy, LockedDate FROM Items WHERE Id = @ItemId;
-- proc p_ItemMarks_Get(@UserId uniqueidentifier)
SELECT ItemId AS itemid, Mark FROM ItemMarks WHERE UserId = @UserId;
-- proc p_ItemMarks_Set(@ItemId uniqueidentifier, @UserId uniqueidentifier, @Mark int)
INSERT INTO ItemMarks (ItemId, UserId, Mark) VALUES (@ItemId, @UserId, @Mark)
  ON CONFLICT (ItemId, UserId) DO UPDATE SET Mark = excluded.Mark;
-- proc p_UpdateItemPaymentDate(@Id uniqueidentifier, @PaymentDate datetime)
UPDATE Items SET PaymentDate = @PaymentDate WHERE Id = @Id;
-- proc p_InvoiceDublicateCheckV2(@Id uniqueidentifier)
SELECT count(*) AS Antal FROM Items a JOIN Items b ON b.KreditorNo = a.KreditorNo AND b.InvoiceNo = a.InvoiceNo AND b.Id <> a.Id
 WHERE a.Id = @Id AND b.FlowStatus <> 6;
-- proc p_GetRelations(@DocId uniqueidentifier)
SELECT DocB AS docId FROM Relations WHERE DocA = @DocId UNION SELECT DocA FROM Relations WHERE DocB = @DocId;
-- proc p_CreateRelation(@DocA uniqueidentifier, @DocB uniqueidentifier)
INSERT INTO Relations (DocA, DocB) VALUES (@DocA, @DocB);
-- proc p_RemoveRelation(@DocA uniqueidentifier, @DocB uniqueidentifier)
DELETE FROM Relations WHERE (DocA = @DocA AND DocB = @DocB) OR (DocA = @DocB AND DocB = @DocA);

-- ============================================================ documents (files)
-- proc p_GetDocumentListV2(@itemId uniqueidentifier)
SELECT Id FROM Documents WHERE ItemId = @itemId ORDER BY Created;
-- proc p_GetDocument(@Id uniqueidentifier)
SELECT Id AS id, ItemId AS itemid, Created AS created, Filename AS filename, OcrDone AS ocrdone, OrgFilename, DocVersion AS Docversion,
       Uploader AS uploader, CheckOutDate, CheckOutUser, CheckOutPath, ParentFolderId, BoardFlowId, Rotation
  FROM Documents WHERE Id = @Id;
-- proc p_GetOCRText(@FileId uniqueidentifier)
SELECT OcrText AS ocrtext FROM Documents WHERE Id = @FileId;
-- proc p_Document_SetRotation(@Id uniqueidentifier, @Rotation int)
UPDATE Documents SET Rotation = @Rotation WHERE Id = @Id;
-- proc p_PageView_Add(@UserId uniqueidentifier, @documentid uniqueidentifier, @page int, @duration int)
SELECT 1 AS Result WHERE 0;

-- ============================================================ approval flow
-- proc p_GetStepFlowProfilesV2
SELECT p.IsActive, p.Description, p.Id, p.Name, (SELECT count(*) FROM StepFlowProfileUsers u WHERE u.StepFlowProfileId = p.Id) AS usercount,
       p.FlowType, p.RejectCount AS Rejectcount, p.ApproveCount AS Approvecount, p.MinFlowCount, p.Groupname AS groupname, p.Visible AS visible
  FROM StepFlowProfiles p ORDER BY p.Name;
-- proc p_GetActiveFlowProfileDataById(@id uniqueidentifier)
SELECT IsActive, Description, Id, Name, FlowType, RejectCount AS Rejectcount, ApproveCount AS Approvecount, MinFlowCount, FlowTemplateId,
       Groupname AS groupname, Visible AS visible
  FROM StepFlowProfiles WHERE Id = @id;
-- proc p_GetStepFlowProfileUsers(@StepFlowProfileId uniqueidentifier)
SELECT FlowIndex AS flowindex, UserLogin FROM StepFlowProfileUsers WHERE StepFlowProfileId = @StepFlowProfileId ORDER BY FlowIndex;
-- proc p_GetActiveFlowProfileUsers(@StepFlowProfileId uniqueidentifier)
SELECT FlowIndex AS flowindex, UserLogin FROM StepFlowProfileUsers WHERE StepFlowProfileId = @StepFlowProfileId ORDER BY FlowIndex;
-- proc p_getflowgroups
SELECT DISTINCT Groupname AS groupname FROM StepFlowProfiles WHERE Groupname <> '';
-- proc p_GetPaymentFlowProfileId
SELECT Id FROM StepFlowProfiles WHERE IsPaymentFlow = 1;
-- proc p_Flow_FlowProfileValid(@FlowProfileId uniqueidentifier)
SELECT CASE WHEN EXISTS (SELECT 1 FROM StepFlowProfileUsers WHERE StepFlowProfileId = @FlowProfileId) THEN 1 ELSE 0 END AS [Result:bit];
-- proc p_StepFlow_GetFirstApprover(@profile uniqueidentifier, @docid uniqueidentifier)
SELECT UserLogin AS userlogin FROM StepFlowProfileUsers WHERE StepFlowProfileId = @profile ORDER BY FlowIndex LIMIT 1;
-- proc p_IsDocumentReadyForFlow(@DocumentId uniqueidentifier)
SELECT CASE WHEN EXISTS (SELECT 1 FROM Items WHERE Id = @DocumentId AND FlowStatus IN (0, 2, 3)) THEN 1 ELSE 0 END AS [Result:bit];
-- proc p_IsDocumentInFlow(@ItemId uniqueidentifier)
SELECT CASE WHEN EXISTS (SELECT 1 FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @ItemId AND f.Ended IS NULL) THEN 1 ELSE 0 END AS [Result:bit];
-- proc p_IsDocumentReadyForExport(@ItemId uniqueidentifier)
SELECT CASE WHEN EXISTS (SELECT 1 FROM Items WHERE Id = @ItemId AND FlowStatus IN (4, 10)) THEN 1 ELSE 0 END AS [Result:bit];
-- proc p_GetFlowIdByItemId(@ItemId uniqueidentifier)
-- One row; FlowId is NULL when the invoice has no open flow.
SELECT (SELECT f.Id FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @ItemId AND f.Ended IS NULL) AS [FlowId:uniqueidentifier];
-- proc p_GetLastFlowByItemId(@ItemId uniqueidentifier)
SELECT Id AS FlowId FROM Flows WHERE DocumentId = @ItemId ORDER BY Created DESC LIMIT 1;
-- proc p_GetActiveFlowProfileIdByItemId(@DocumentId uniqueidentifier)
SELECT f.FlowProfileId, f.Id AS CurrentFlowId FROM Items i JOIN Flows f ON f.Id = i.CurrentFlowId WHERE i.Id = @DocumentId AND f.Ended IS NULL;
-- proc p_GetFlow(@FlowId uniqueidentifier)
SELECT FlowProfileId, DocumentId, Created, Ended, EndResult AS Endresult, CurrentStep, FlowVersion FROM Flows WHERE Id = @FlowId;
-- proc p_GetFlowRepliesV2(@FlowId uniqueidentifier)
-- Who replied, when the step reached them (the flow's start or the reply before), when they replied, and the days between.
SELECT FlowId, Flowreply, DocumentId, FlowProfileId, FlowIndex, UserLogin AS Replyname, CAST(julianday(Created) - julianday(Received) AS INT) AS [Age:int],
       Received AS [recievedate:datetime], Created AS [replydate:datetime]
  FROM (SELECT r.*, coalesce(lag(r.Created) OVER (ORDER BY r.Created), f.Created) AS Received
          FROM FlowReplies r JOIN Flows f ON f.Id = r.FlowId WHERE r.FlowId = @FlowId)
 ORDER BY Created;
-- proc p_GetStatusFlowItem(@flowId uniqueidentifier)
SELECT r.FlowIndex, r.UserLogin, r.Flowreply, r.Created FROM FlowReplies r WHERE r.FlowId = @flowId ORDER BY r.Created;
-- proc p_StepFlowHasUserAcceptedBefore(@DocumentId uniqueidentifier, @UserName nvarchar)
SELECT CASE WHEN EXISTS (SELECT 1 FROM FlowReplies WHERE DocumentId = @DocumentId AND UserLogin = @UserName AND Flowreply = 1) THEN 1 ELSE 0 END AS [Result:bit];
-- proc p_Flow_GetApproversAsList(@itemid uniqueidentifier)
SELECT DISTINCT UserLogin AS username FROM FlowReplies WHERE DocumentId = @itemid AND Flowreply = 1;
-- proc p_GetItemOwners(@ItemId uniqueidentifier)
SELECT o.UserLogin, u.DisplayName FROM Owners o LEFT JOIN Users u ON u.UserLogin = o.UserLogin WHERE o.DocumentId = @ItemId;
-- proc p_Documents_GetByOwner(@UserLogin nvarchar)
SELECT DocumentId FROM Owners WHERE UserLogin = @UserLogin;
-- proc p_adddocumentowner(@ItemId uniqueidentifier, @UserLogin nvarchar)
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) VALUES (@ItemId, @UserLogin);
UPDATE Items SET Owner = @UserLogin, FlowStatus = CASE WHEN FlowStatus IN (2, 3) THEN 0 ELSE FlowStatus END WHERE Id = @ItemId;
-- proc p_RemoveDocumentOwner(@ItemId uniqueidentifier, @UserLogin nvarchar)
DELETE FROM Owners WHERE DocumentId = @ItemId AND UserLogin = @UserLogin;
-- proc p_ClearOwners(@ItemId uniqueidentifier)
DELETE FROM Owners WHERE DocumentId = @ItemId;
-- proc p_Documents_AddToArchive(@Userlogin nvarchar, @DocumentId uniqueidentifier)
INSERT INTO OwnerArchive (DocumentId, UserLogin, Created) VALUES (@DocumentId, @Userlogin, getdate());
-- proc p_CloseFlowV2(@FlowId uniqueidentifier, @Result int)
UPDATE Flows SET Ended = getdate(), EndResult = @Result WHERE Id = @FlowId AND Ended IS NULL;
-- proc p_SetItemFlowStatusV2(@ItemId uniqueidentifier, @Status int)
-- Deleted (6), paid (8), archived (9) and the other final states leave every inbox.
UPDATE Items SET FlowStatus = @Status WHERE Id = @ItemId;
DELETE FROM Owners WHERE DocumentId = @ItemId AND @Status NOT IN (0, 1, 3, 5);
-- Everything on the item as it came in: its fields emptied, its flows with their replies, owners and accounting lines gone.
-- proc p_ResetItem(@DocId int)
DELETE FROM FlowReplies WHERE DocumentId IN (SELECT Id FROM Items WHERE DocId = @DocId);
DELETE FROM Flows WHERE DocumentId IN (SELECT Id FROM Items WHERE DocId = @DocId);
DELETE FROM Owners WHERE DocumentId IN (SELECT Id FROM Items WHERE DocId = @DocId);
DELETE FROM Accounting WHERE ItemId IN (SELECT Id FROM Items WHERE DocId = @DocId);
UPDATE Items SET Kreditor = NULL, KreditorNo = NULL, InvoiceNo = NULL, InvoiceDate = NULL, PaymentDate = NULL, Forfalds_dato = NULL, Belob = NULL,
       CurrencyCode = (SELECT KeyValue FROM Configuration WHERE KeyName = 'DefaultCurrency'), IsCreditNote = 0, ERP_Export = 0, Owner = NULL,
       DocumentType = 0, Note = '', FlowStatus = 0, FlowId = NULL, CurrentFlowId = NULL, AccountingStatus = NULL, FlowProfileId = NULL, TemplateId = NULL
 WHERE DocId = @DocId;
UPDATE Items SET CVR = NULL, Department = NULL WHERE DocId = @DocId;
-- proc p_AddTransferLog(@documentId uniqueidentifier, @EventId int, @username nvarchar, @message nvarchar)
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) VALUES (@documentId, getdate(), @EventId, @username, coalesce(@message, ''));
-- proc p_gethistoryV2(@DocumentId uniqueidentifier)
SELECT Created AS Dato, EventId, Username AS [Sent til], Message AS Besked FROM TransferLog WHERE DocumentId = @DocumentId ORDER BY Created DESC, Id DESC;
-- proc p_GetCreditorHistoryFlowProfiles(@CreditorName nvarchar)
SELECT DISTINCT f.FlowProfileId FROM Flows f JOIN Items i ON i.Id = f.DocumentId WHERE i.Kreditor = @CreditorName;
-- proc p_SetCreditorFlowProfile(@CreditorId uniqueidentifier, @FlowprofileId uniqueidentifier)
UPDATE Creditors SET FlowProfileId = @FlowprofileId WHERE Id = @CreditorId;

-- ============================================================ notes
-- proc p_AddNote(@Regarding uniqueidentifier, @UserName nvarchar, @noteText nvarchar)
INSERT INTO Notes (Id, Regarding, Created, UserName, Note) VALUES (newid(), @Regarding, getdate(), @UserName, @noteText);
SELECT 1 AS Result;
-- proc p_GetNotesV2(@Regarding uniqueidentifier)
SELECT Id, Created AS Oprettet, UserName AS Bruger, Note FROM Notes WHERE Regarding = @Regarding ORDER BY Created DESC;
-- proc p_getnotecount(@Regarding uniqueidentifier)
SELECT count(*) AS antal FROM Notes WHERE Regarding = @Regarding;
-- proc p_RemoveNote(@Id uniqueidentifier)
DELETE FROM Notes WHERE Id = @Id;
SELECT count(*) AS antal FROM Notes WHERE Id = @Id;

-- ============================================================ accounting ("Kontering")
-- proc p_ListProfiles_get
SELECT DeleteProc, Id, Name, UpSertProc, ValidateProc, SelectSQL FROM ListProfiles;
-- proc p_ListColumns_get(@ListProfileId uniqueidentifier)
SELECT Id, Columnname, caption, DataType, DisplayIndex, Visible, Readonly, mandatory, Selective, DefaultValue, Formatting,
       LookupListSQL, LookupListReturnColumnName, LookupListSearchColumns, ValidateSQL
  FROM ListColumns WHERE ListProfileId = @ListProfileId ORDER BY DisplayIndex;
-- proc p_ListColumnMappings_get(@ListColumnId uniqueidentifier)
SELECT Id, SourceColumn, DestinationColumn, GetValueColumn, GetValueSQL, ExecuteSubEvents FROM ListColumnMappings WHERE ListColumnId = @ListColumnId;
-- proc p_Accounting_Upsert(@Id uniqueidentifier, @ItemId uniqueidentifier, @LineNo int, @Account nvarchar, @Amount decimal, @Text nvarchar, @OwnerName nvarchar)
-- An account missing from the chart is refused: the statement fails and the caller gets no DataSet.
-- The line keeps the owner it was made by.
SELECT CASE WHEN EXISTS (SELECT 1 FROM Accounts WHERE AccountNo = @Account) THEN 1 ELSE raiseerror('Unknown account ' || coalesce(@Account, '')) END AS Checked;
INSERT INTO Accounting (Id, ItemId, LineNo, Account, Amount, Text, OwnerName)
VALUES (idornew(@Id), @ItemId, coalesce(@LineNo, (SELECT coalesce(max(LineNo), 0) + 1 FROM Accounting WHERE ItemId = @ItemId)), @Account, @Amount, coalesce(@Text, ''), coalesce(@OwnerName, ''))
  ON CONFLICT (Id) DO UPDATE SET Account = excluded.Account, Amount = excluded.Amount, Text = excluded.Text, LineNo = coalesce(@LineNo, Accounting.LineNo);
SELECT 1 AS Result;
-- proc p_Accounting_Delete(@Id uniqueidentifier)
DELETE FROM Accounting WHERE Id = @Id;
SELECT 1 AS Result;
-- proc p_Accounting_GetTotalAmount(@ItemId uniqueidentifier)
SELECT coalesce(sum(Amount), 0) AS [Amount:decimal] FROM Accounting WHERE ItemId = @ItemId;
-- proc p_GetItemTotalAsmount(@ItemId uniqueidentifier)
SELECT coalesce(Belob, 0) AS [Amount:decimal] FROM Items WHERE Id = @ItemId;
-- proc p_SetAccountingStatus(@ItemId uniqueidentifier, @Status int)
UPDATE Items SET AccountingStatus = @Status WHERE Id = @ItemId;

-- ============================================================ creditors
-- proc p_Creditors_update6
INSERT INTO Creditors (Id, CreditorNumber, CVR, Name, Address1, Address2, ZipCode, City, PhoneNumber, ContactName, ContactEmail, ContactPhone,
       WebSite, PaymentDays, Note, ImportKey, CurrencyCode, DefaultUserName, FlowProfileId, InvoiceEmail, DefaultAccount, OCRString,
       Txt1, Txt2, Txt3, Txt4, Txt5, Txt6, Txt7, Txt8, Txt9, Txt10, Date1, Date2, Date3, Date4, Date5, Date6, Date7, Date8, Date9, Date10,
       Bol1, Bol2, Bol3, Bol4, Bol5, Bol6, Bol7, Bol8, Bol9, Bol10, IsSplit, IsMatch, IntercompanyAccount, Country, CountryCode, AccountNumber, SWIFT_BIC, Modified)
VALUES (@Id, @CreditorNumber, @cvr, @name, @Address1, @Address2, @ZipCode, @City, @Phonenumber, @Contactname, @ContactEmail, @ContactPhone,
       @Website, coalesce(@PaymentDays, 0), @Note, @ImportKey, @CurrencyCode, @DefaultUser, @Flowprofileid, @InvoiceEmail, @DefaultAccount, @ocrstring,
       @txt1, @txt2, @txt3, @txt4, @txt5, @txt6, @txt7, @txt8, @txt9, @txt10, @date1, @date2, @date3, @date4, @date5, @date6, @date7, @date8, @date9, @date10,
       coalesce(@bol1, 0), coalesce(@bol2, 0), coalesce(@bol3, 0), coalesce(@bol4, 0), coalesce(@bol5, 0), coalesce(@bol6, 0), coalesce(@bol7, 0),
       coalesce(@bol8, 0), coalesce(@bol9, 0), coalesce(@bol10, 0), coalesce(@SplitInvoice_Use, 0), coalesce(@IsMatch, 0), @intercompanyaccount,
       @Country, @CountryCode, @AccountNumber, @SWIFT_BIC, getdate())
ON CONFLICT (Id) DO UPDATE SET CreditorNumber = excluded.CreditorNumber, CVR = excluded.CVR, Name = excluded.Name, Address1 = excluded.Address1,
       Address2 = excluded.Address2, ZipCode = excluded.ZipCode, City = excluded.City, PhoneNumber = excluded.PhoneNumber, ContactName = excluded.ContactName,
       ContactEmail = excluded.ContactEmail, ContactPhone = excluded.ContactPhone, WebSite = excluded.WebSite, PaymentDays = excluded.PaymentDays,
       Note = excluded.Note, ImportKey = excluded.ImportKey, CurrencyCode = excluded.CurrencyCode, DefaultUserName = excluded.DefaultUserName,
       FlowProfileId = excluded.FlowProfileId, InvoiceEmail = excluded.InvoiceEmail, DefaultAccount = excluded.DefaultAccount, OCRString = excluded.OCRString,
       Txt1 = excluded.Txt1, Txt2 = excluded.Txt2, Txt3 = excluded.Txt3, Txt4 = excluded.Txt4, Txt5 = excluded.Txt5, Txt6 = excluded.Txt6, Txt7 = excluded.Txt7,
       Txt8 = excluded.Txt8, Txt9 = excluded.Txt9, Txt10 = excluded.Txt10, Date1 = excluded.Date1, Date2 = excluded.Date2, Date3 = excluded.Date3,
       Date4 = excluded.Date4, Date5 = excluded.Date5, Date6 = excluded.Date6, Date7 = excluded.Date7, Date8 = excluded.Date8, Date9 = excluded.Date9,
       Date10 = excluded.Date10, Bol1 = excluded.Bol1, Bol2 = excluded.Bol2, Bol3 = excluded.Bol3, Bol4 = excluded.Bol4, Bol5 = excluded.Bol5, Bol6 = excluded.Bol6,
       Bol7 = excluded.Bol7, Bol8 = excluded.Bol8, Bol9 = excluded.Bol9, Bol10 = excluded.Bol10, IsSplit = excluded.IsSplit, IsMatch = excluded.IsMatch,
       IntercompanyAccount = excluded.IntercompanyAccount, Country = excluded.Country, CountryCode = excluded.CountryCode,
       AccountNumber = excluded.AccountNumber, SWIFT_BIC = excluded.SWIFT_BIC, Modified = excluded.Modified;
-- proc p_Creditors_delete(@id uniqueidentifier)
DELETE FROM Creditors WHERE Id = @id;
-- proc p_Creditor_GetByInvoiceEmail(@Email nvarchar)
SELECT Id AS id FROM Creditors WHERE InvoiceEmail = @Email COLLATE NOCASE;

-- ============================================================ contract archive
-- proc p_Contract_Get_DesktopAlarms
-- One alarm per date that falls within 60 days (1 expiry, 2 renegotiation, 3 termination), unless discarded.
SELECT * FROM (
  SELECT i.Id AS id, i.ContractNo, i.ContractId, i.VendorName, 1 AS AlarmCode, i.ExpireDate, i.RenegotiationDate, i.TerminationDate, i.ExpireDate AS AlarmDate FROM Items i
  UNION ALL
  SELECT i.Id, i.ContractNo, i.ContractId, i.VendorName, 2, i.ExpireDate, i.RenegotiationDate, i.TerminationDate, i.RenegotiationDate FROM Items i
  UNION ALL
  SELECT i.Id, i.ContractNo, i.ContractId, i.VendorName, 3, i.ExpireDate, i.RenegotiationDate, i.TerminationDate, i.TerminationDate FROM Items i
) a
WHERE a.AlarmDate IS NOT NULL AND julianday(a.AlarmDate) <= julianday('now', '+60 days') AND a.ContractNo IS NOT NULL
  AND NOT EXISTS (SELECT 1 FROM DesktopAlarms d WHERE d.ItemId = a.id AND d.AlarmType = a.AlarmCode)
ORDER BY a.AlarmDate;
-- proc p_DiscardDesktopAlarm(@Item uniqueidentifier, @AlarmType int)
INSERT INTO DesktopAlarms (ItemId, AlarmType, Discarded) VALUES (@Item, @AlarmType, getdate());

-- ============================================================ server database
-- proc p_Configuration_Get(@KeyName nvarchar) server
SELECT KeyValue FROM ServerConfiguration WHERE KeyName = @KeyName;
-- proc p_Customers_Get_Connection(@SerialNumber nvarchar) server
SELECT UsesInvoiceSplit, UsesNovemberFirst AS [UsesNovemberFirst:bit], '' AS OcrFolder FROM Customers WHERE Serial = @SerialNumber;
-- proc p_getDatabase(@Serialnumber nvarchar) server
SELECT '127.0.0.1' AS server, 0 AS port, DisplayName AS displayname, Name AS Customername FROM Customers WHERE Serial = @Serialnumber;
-- proc p_GetCurrencyRates server
SELECT Code, ExchangeRate, Description FROM CurrencyRates ORDER BY Code;
-- proc p_GetCurrencyRate(@Code nvarchar) server
SELECT Code, ExchangeRate, Description FROM CurrencyRates WHERE Code = @Code;
