-- Administration (area "admin"): Security ▸ Users and Groups, folder security, Translate, Reports and Jobs.

-- ============================================================ users
-- proc p_Users_add(@Login nvarchar)
-- A new company user for a login, joined to the global user of that login where there is one.
INSERT INTO Users (Id, UserId, UserLogin, DisplayName)
  SELECT newid(), (SELECT Id FROM srv.Users WHERE Login = @Login), @Login, @Login
   WHERE NOT EXISTS (SELECT 1 FROM Users WHERE UserLogin = @Login);
-- proc p_Users_Save10(@id uniqueidentifier, @displayname nvarchar, @Enabled bit, @MaxApprove int, @NextApprove uniqueidentifier, @AccessLevel int, @LanguageKey nvarchar, @Email nvarchar, @CurrencyCode nvarchar, @Phone nvarchar, @Description nvarchar, @ChangePassword bit, @Ad nvarchar, @RecallProfile uniqueidentifier, @VendorNo nvarchar, @NextApproveFlowProfile uniqueidentifier, @EmployeeId nvarchar)
UPDATE Users SET DisplayName = @displayname, Enabled = coalesce(@Enabled, Enabled), MaxApprove = coalesce(@MaxApprove, MaxApprove),
       NextApprove = nullif(@NextApprove, '00000000-0000-0000-0000-000000000000'), LanguageKey = @LanguageKey, Email = @Email,
       CurrencyCode = @CurrencyCode, Phone = @Phone, Description = @Description, ChangePassword = coalesce(@ChangePassword, ChangePassword),
       Ad = @Ad, RecallProfile = nullif(@RecallProfile, '00000000-0000-0000-0000-000000000000'), VendorNo = @VendorNo,
       NextApproveFlowProfile = nullif(@NextApproveFlowProfile, '00000000-0000-0000-0000-000000000000'), EmployeeId = @EmployeeId
 WHERE Id = @id;
-- A user's rights on the features as a whole, from every group the user is a member of.
-- proc p_GetUserSecutity(@UserLogin nvarchar)
SELECT gs.FeatureId AS featureid, max(gs.SecurityRead) AS [Read:int], max(gs.SecurityWrite) AS [Write:int], max(gs.SecurityDelete) AS [Delete:int],
       max(gs.SecurityExecute) AS [Execute:int], max(gs.SecurityCreate) AS [Create:int]
  FROM GroupSecurity gs JOIN UserGroupMembers m ON m.GroupId = gs.GroupId JOIN Users u ON u.Id = m.UserId
 WHERE u.UserLogin = @UserLogin AND gs.ObjectId IS NULL
 GROUP BY gs.FeatureId;
-- proc p_Usersetting_Get(@userID uniqueidentifier, @dimention nvarchar)
SELECT KeyValue FROM UserSettings WHERE UserId = @userID AND KeyName = @dimention;
-- proc p_UserSetting_Update(@userID uniqueidentifier, @dimention nvarchar, @value nvarchar)
UPDATE UserSettings SET KeyValue = @value WHERE UserId = @userID AND KeyName = @dimention;
-- proc p_Usersetting_Create(@UserId uniqueidentifier, @KeyName nvarchar, @KeyValue nvarchar)
INSERT INTO UserSettings (Id, UserId, KeyName, KeyValue) VALUES (newid(), @UserId, @KeyName, @KeyValue);
-- The users an object (a folder) lists.
-- proc p_UserList_Get(@ObjectId uniqueidentifier)
SELECT UserId FROM UserList WHERE ObjectId = @ObjectId;
-- proc p_UserList_Save(@ObjectId uniqueidentifier, @UserId uniqueidentifier)
INSERT OR IGNORE INTO UserList (ObjectId, UserId) VALUES (@ObjectId, @UserId);
-- proc p_UserList_Delete(@ObjectId uniqueidentifier, @UserId uniqueidentifier)
DELETE FROM UserList WHERE ObjectId = @ObjectId AND UserId = @UserId;

-- ============================================================ groups and features
-- proc p_UserGroups_Add(@Name nvarchar)
INSERT INTO UserGroups (Id, Name) VALUES (newid(), @Name);
SELECT Id AS id FROM UserGroups WHERE rowid = last_insert_rowid();
-- proc p_UserGroups_Save3(@id uniqueidentifier, @name nvarchar, @description nvarchar, @noselectivaccounting bit)
UPDATE UserGroups SET Name = @name, Description = coalesce(@description, ''), NoSelectivAccounting = coalesce(@noselectivaccounting, 0) WHERE Id = @id;
-- proc p_UserGroups_Remove(@GroupId uniqueidentifier)
DELETE FROM UserGroupMembers WHERE GroupId = @GroupId;
DELETE FROM GroupSecurity WHERE GroupId = @GroupId;
DELETE FROM TreeItemsSecurity WHERE UserGroupId = @GroupId;
DELETE FROM UserGroups WHERE Id = @GroupId;
-- proc p_UserGroups_AddMember(@GroupId uniqueidentifier, @UserId uniqueidentifier)
INSERT OR IGNORE INTO UserGroupMembers (GroupId, UserId) VALUES (@GroupId, @UserId);
-- proc p_UserGroups_RemoveMember(@GroupId uniqueidentifier, @UserId uniqueidentifier)
DELETE FROM UserGroupMembers WHERE GroupId = @GroupId AND UserId = @UserId;
-- proc p_feature_save(@Id uniqueidentifier, @KeyValue nvarchar, @Name nvarchar, @FeatureType int, @SecurityRead bit, @SecurityWrite bit, @SecurityDelete bit, @SecurityExecute bit, @SecurityCreate bit, @Enabled bit)
INSERT INTO Features (Id, KeyValue, Name, FeatureType, SecurityRead, SecurityWrite, SecurityDelete, SecurityExecute, SecurityCreate, Enabled)
VALUES (@Id, @KeyValue, @Name, coalesce(@FeatureType, 0), coalesce(@SecurityRead, 0), coalesce(@SecurityWrite, 0), coalesce(@SecurityDelete, 0),
        coalesce(@SecurityExecute, 0), coalesce(@SecurityCreate, 0), coalesce(@Enabled, 1))
  ON CONFLICT (Id) DO UPDATE SET KeyValue = excluded.KeyValue, Name = excluded.Name, FeatureType = excluded.FeatureType,
     SecurityRead = excluded.SecurityRead, SecurityWrite = excluded.SecurityWrite, SecurityDelete = excluded.SecurityDelete,
     SecurityExecute = excluded.SecurityExecute, SecurityCreate = excluded.SecurityCreate, Enabled = excluded.Enabled;

-- ============================================================ the board tree's folders and their security
-- proc p_TreeItems_Get
SELECT Id AS id, ImageKey AS imagekey, Name AS name, ParentId, TagData, TreeName, Created AS created FROM TreeItems ORDER BY Name;
-- proc p_TreeItems_Save(@Id uniqueidentifier, @TreeName nvarchar, @Name nvarchar, @ParentId uniqueidentifier, @ImageKey nvarchar, @TagData nvarchar)
INSERT INTO TreeItems (Id, TreeName, Name, ParentId, ImageKey, TagData, Created) VALUES (@Id, @TreeName, @Name, @ParentId, @ImageKey, @TagData, getdate())
  ON CONFLICT (Id) DO UPDATE SET TreeName = excluded.TreeName, Name = excluded.Name, ParentId = excluded.ParentId, ImageKey = excluded.ImageKey, TagData = excluded.TagData;
-- proc p_TreeItems_Delete(@Id uniqueidentifier)
DELETE FROM TreeItemsSecurity WHERE FolderId = @Id;
DELETE FROM TreeItems WHERE Id = @Id;
-- proc p_TreeItems_MoveFolder(@FolderId uniqueidentifier, @NewParentId uniqueidentifier)
UPDATE TreeItems SET ParentId = @NewParentId WHERE Id = @FolderId;
-- proc p_TreeItemSecurity_Get
SELECT Id, TreeName AS treename, FolderId, UserGroupId, DenyAccess FROM TreeItemsSecurity;
-- proc p_TreeItemSecurity_Save(@Id uniqueidentifier, @TreeName nvarchar, @FolderId uniqueidentifier, @UserGroupId uniqueidentifier, @DenyAccess bit)
INSERT INTO TreeItemsSecurity (Id, TreeName, FolderId, UserGroupId, DenyAccess) VALUES (@Id, @TreeName, @FolderId, @UserGroupId, coalesce(@DenyAccess, 0))
  ON CONFLICT (Id) DO UPDATE SET TreeName = excluded.TreeName, FolderId = excluded.FolderId, UserGroupId = excluded.UserGroupId, DenyAccess = excluded.DenyAccess;
-- The folders that have a setting for one of the user's groups; a folder denied to any of them is denied.
-- proc p_Access_BoardFolders_Get(@UserId uniqueidentifier)
SELECT s.FolderId AS [folderid:uniqueidentifier], max(s.DenyAccess) AS [denyaccess:bit]
  FROM TreeItemsSecurity s JOIN UserGroupMembers m ON m.GroupId = s.UserGroupId
 WHERE m.UserId = @UserId
 GROUP BY s.FolderId;
-- proc p_Access_BoardFolders_ResetFolder(@folderId uniqueidentifier)
DELETE FROM TreeItemsSecurity WHERE FolderId = @folderId;

-- ============================================================ translations and languages
-- The program's texts (kept in the server database), every language.
-- proc p_GetAllTranslations
SELECT Id AS id, KeyName AS keyname, LanguageKey AS languagekey, Text AS text FROM srv.Translations ORDER BY KeyName, LanguageKey;
-- proc p_GetApplicationTranslations
SELECT DISTINCT KeyName AS keyname FROM srv.Translations ORDER BY KeyName;
-- proc p_GetAppTranslation(@KeyName nvarchar)
SELECT Id AS id, LanguageKey AS languagekey, Text AS text FROM srv.Translations WHERE KeyName = @KeyName;
-- proc p_SaveAppTranslation_V2(@Id uniqueidentifier, @Text nvarchar)
UPDATE srv.Translations SET Text = @Text WHERE Id = @Id;
-- proc p_SaveAppTranslationByKey_V2(@Lankey nvarchar, @key nvarchar, @Text nvarchar)
INSERT INTO srv.Translations (Id, KeyName, LanguageKey, Text) VALUES (newid(), @key, @Lankey, @Text)
  ON CONFLICT (KeyName, LanguageKey) DO UPDATE SET Text = excluded.Text;
-- Every language gets the keys it lacks, with the default language's text.
-- proc p_Translate_Syncronize
INSERT INTO srv.Translations (Id, KeyName, LanguageKey, Text)
  SELECT newid(), t.KeyName, l.Id, t.Text FROM srv.Translations t JOIN srv.Languages l ON l.Id <> t.LanguageKey
   WHERE t.LanguageKey = coalesce((SELECT KeyValue FROM Configuration WHERE KeyName = 'DefaultLanguage'), 'UK')
     AND NOT EXISTS (SELECT 1 FROM srv.Translations x WHERE x.KeyName = t.KeyName AND x.LanguageKey = l.Id);
-- Column captions: a list profile (TableName) and column per language.
-- proc p_GetColumnTranslations(@LanguageKey nvarchar)
SELECT TableName, ColumnName, Text FROM ColumnTranslations WHERE LanguageKey = @LanguageKey;
-- proc p_GetAllColumnTranslations
SELECT Id AS id, TableName AS tablename, ColumnName AS columnname, LanguageKey AS languagekey, Text AS text, Modified AS modified
  FROM ColumnTranslations ORDER BY TableName, ColumnName, LanguageKey;
-- proc p_AddEditColumnTranslation_V2(@Id uniqueidentifier, @tablename nvarchar, @columnname nvarchar, @languagekey nvarchar, @text nvarchar)
INSERT INTO ColumnTranslations (Id, TableName, ColumnName, LanguageKey, Text, Modified) VALUES (@Id, @tablename, @columnname, @languagekey, @text, getdate())
  ON CONFLICT (Id) DO UPDATE SET TableName = excluded.TableName, ColumnName = excluded.ColumnName, LanguageKey = excluded.LanguageKey,
     Text = excluded.Text, Modified = excluded.Modified;
-- proc p_SaveAppTranslation(@Id uniqueidentifier, @Text nvarchar)
UPDATE ColumnTranslations SET Text = @Text, Modified = getdate() WHERE Id = @Id;
-- proc p_DeleteColumnTranslation(@Id uniqueidentifier)
DELETE FROM ColumnTranslations WHERE Id = @Id;
-- proc p_GetAllLanguages
SELECT LanguageId AS id, Id AS languagekey, Description AS name, IsActive AS isactive FROM srv.Languages ORDER BY Id;
-- result 1 when the language is new, 0 when its key is taken.
-- proc p_AddLanguage(@Key nvarchar, @Name nvarchar)
INSERT INTO srv.Languages (Id, Description, LanguageId, IsActive)
  SELECT upper(@Key), @Name, newid(), 1 WHERE NOT EXISTS (SELECT 1 FROM srv.Languages WHERE Id = @Key COLLATE NOCASE);
SELECT changes() AS result;
-- proc p_SaveLanguage(@Id uniqueidentifier, @IsActive bit, @Name nvarchar)
UPDATE srv.Languages SET IsActive = coalesce(@IsActive, IsActive), Description = @Name WHERE LanguageId = @Id;
-- proc p_DeleteLanguage(@LanguageKey nvarchar)
DELETE FROM srv.Translations WHERE LanguageKey = @LanguageKey;
DELETE FROM srv.Languages WHERE Id = @LanguageKey;

-- ============================================================ reports and jobs
-- proc p_Reports_Get
SELECT Id AS id, KeyName AS keyname, Description AS description, ReportData AS reportdata FROM Reports ORDER BY KeyName;
-- proc p_reports_save(@Id uniqueidentifier, @KeyName nvarchar, @Description nvarchar, @ReportData nvarchar)
INSERT INTO Reports (Id, KeyName, Description, ReportData) VALUES (@Id, @KeyName, @Description, @ReportData)
  ON CONFLICT (Id) DO UPDATE SET KeyName = excluded.KeyName, Description = excluded.Description, ReportData = excluded.ReportData;
-- proc p_reports_delete(@Id uniqueidentifier)
DELETE FROM Reports WHERE Id = @Id;
-- proc p_Jobs_Get
SELECT Id, Name, Description, Active, RunDate, RunEvery AS Runevery, RunStep, RunWeekends FROM Jobs ORDER BY Name;
-- proc p_jobs_add(@Id uniqueidentifier, @Name nvarchar, @Description nvarchar, @Active bit, @RunDate datetime, @RunEvery int, @RunStep int, @RunWeekends bit)
INSERT INTO Jobs (Id, Name, Description, Active, RunDate, RunEvery, RunStep, RunWeekends)
VALUES (@Id, @Name, @Description, coalesce(@Active, 0), @RunDate, coalesce(@RunEvery, 1), coalesce(@RunStep, 0), coalesce(@RunWeekends, 0))
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, Description = excluded.Description, Active = excluded.Active, RunDate = excluded.RunDate,
     RunEvery = excluded.RunEvery, RunStep = excluded.RunStep, RunWeekends = excluded.RunWeekends;
-- proc p_jobs_Delete(@Id uniqueidentifier)
DELETE FROM Tasks WHERE JobId = @Id;
DELETE FROM Jobs WHERE Id = @Id;
-- proc p_Tasks_Get(@JobId uniqueidentifier)
SELECT Id, JobId, TaskId, TaskIndex, TaskType FROM Tasks WHERE JobId = @JobId ORDER BY TaskIndex;
-- proc p_Tasks_Save(@Id uniqueidentifier, @JobId uniqueidentifier, @TaskId uniqueidentifier, @TaskType int, @TaskIndex int)
INSERT INTO Tasks (Id, JobId, TaskId, TaskType, TaskIndex) VALUES (@Id, @JobId, @TaskId, @TaskType, @TaskIndex)
  ON CONFLICT (Id) DO UPDATE SET JobId = excluded.JobId, TaskId = excluded.TaskId, TaskType = excluded.TaskType, TaskIndex = excluded.TaskIndex;
-- proc p_TaskEmailReport_Get(@Id uniqueidentifier)
SELECT Id AS id, Name AS name, Active, SQL, SubjectReportKey, SubjectParameters, BodyReportKey, BodyParameters, EmailColumn FROM TaskEmailReports WHERE Id = @Id;
-- proc p_TaskEmailReport_Save(@Id uniqueidentifier, @Name nvarchar, @Active bit, @SQL nvarchar, @SubjectReportKey nvarchar, @SubjectParameters nvarchar, @BodyReportKey nvarchar, @BodyParameters nvarchar, @EmailColumn nvarchar)
INSERT INTO TaskEmailReports (Id, Name, Active, SQL, SubjectReportKey, SubjectParameters, BodyReportKey, BodyParameters, EmailColumn)
VALUES (@Id, @Name, coalesce(@Active, 0), @SQL, @SubjectReportKey, @SubjectParameters, @BodyReportKey, @BodyParameters, @EmailColumn)
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, Active = excluded.Active, SQL = excluded.SQL, SubjectReportKey = excluded.SubjectReportKey,
     SubjectParameters = excluded.SubjectParameters, BodyReportKey = excluded.BodyReportKey, BodyParameters = excluded.BodyParameters,
     EmailColumn = excluded.EmailColumn;
-- proc p_TaskEmailReport_Delete(@Id uniqueidentifier)
DELETE FROM Tasks WHERE TaskId = @Id;
DELETE FROM TaskEmailReports WHERE Id = @Id;
-- The mail of a job's e-mail report task (004 Reports.SendEmail, through ExecuteServerDB): Database Mail on the
-- server, sendmail() here, which writes it as an .eml in the stand-in's mail/ folder (Store.cs).
-- proc p_SendEmail(@SendTo nvarchar, @Subject nvarchar, @Message nvarchar) server
SELECT sendmail(@SendTo, @Subject, @Message) AS SentTo;
