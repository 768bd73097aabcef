-- Stand-in for the BFOnline stored procedures of the accounting area: accounting lines, templates and the
-- approval-flow profiles (same form as procs.sql).

-- ============================================================ approval-flow profiles
-- Each profile's users, one row a user and step; the profile's name first (ctrlUsers reads Item(0) by UserLogin).
-- proc p_GetStepFlowProfileAndUsers
SELECT p.Name, u.UserLogin, u.FlowIndex AS flowindex, p.Id AS StepFlowProfileId
  FROM StepFlowProfiles p JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = p.Id
 ORDER BY p.Name, u.FlowIndex;
-- A profile stored by the profiles editor (011 CtrlEditStepFlow, CtrlStepFlowProfileAdd) or NovemberFirst's administration
-- (001 ctrlNovemberFirstAdministration): added, or changed by its id; a profile of type 5 is the payment flow.
-- proc p_AddStepFlowProfile4(@id uniqueidentifier, @Name nvarchar, @Description nvarchar, @FlowType int, @isactive bit, @Groupname nvarchar, @visible bit, @RejectCount int, @ApproveCount int, @MinFlowCount int)
INSERT INTO StepFlowProfiles (Id, Name, Description, FlowType, IsActive, Groupname, Visible, RejectCount, ApproveCount, MinFlowCount, IsPaymentFlow)
VALUES (@id, @Name, coalesce(@Description, ''), coalesce(@FlowType, 0), coalesce(@isactive, 1), coalesce(@Groupname, ''), coalesce(@visible, 1),
        coalesce(@RejectCount, 0), coalesce(@ApproveCount, 0), coalesce(@MinFlowCount, 0), coalesce(@FlowType, 0) = 5)
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, Description = excluded.Description, FlowType = excluded.FlowType, IsActive = excluded.IsActive,
       Groupname = excluded.Groupname, Visible = excluded.Visible, RejectCount = excluded.RejectCount, ApproveCount = excluded.ApproveCount,
       MinFlowCount = excluded.MinFlowCount, IsPaymentFlow = excluded.IsPaymentFlow;
-- proc p_DeleteStepFlowProfile(@StepFlowProfileId uniqueidentifier)
DELETE FROM StepFlowProfileUsers WHERE StepFlowProfileId = @StepFlowProfileId;
DELETE FROM StepFlowProfiles WHERE Id = @StepFlowProfileId;
-- proc p_ClearStepFlowProfileUsers(@StepFlowProfileId uniqueidentifier)
DELETE FROM StepFlowProfileUsers WHERE StepFlowProfileId = @StepFlowProfileId;
-- The user approves at step @FlowIndex (0 first).
-- proc p_AddStepFlowProfileUser(@StepFlowProfileId uniqueidentifier, @UserLogin nvarchar, @FlowIndex int)
INSERT INTO StepFlowProfileUsers (StepFlowProfileId, UserLogin, FlowIndex) VALUES (@StepFlowProfileId, @UserLogin, @FlowIndex);
-- proc p_DeleteStepFlowProfileUser(@StepFlowProfileId uniqueidentifier, @UserLogin nvarchar)
DELETE FROM StepFlowProfileUsers WHERE StepFlowProfileId = @StepFlowProfileId AND UserLogin = @UserLogin;
-- The active profiles a user approves in, by name first (the split dialogs read the first column).
-- proc p_GetStepFlowProfileByUserLogin(@userLogin nvarchar)
SELECT DISTINCT p.Name, p.Id FROM StepFlowProfiles p JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = p.Id
 WHERE u.UserLogin = @userLogin AND p.IsActive = 1 ORDER BY p.Name;
-- proc p_GetStepFlowProfileByUserLogin_V2(@userLogin nvarchar)
SELECT DISTINCT p.Name, p.Id FROM StepFlowProfiles p JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = p.Id
 WHERE u.UserLogin = @userLogin AND p.IsActive = 1 ORDER BY p.Name;
-- The invoices in an open flow, for the overview (012 frmOverview): profile, step and who has them.
-- proc p_GetActiveFlows
SELECT i.DocId, i.Kreditor, i.InvoiceNo, i.Belob, p.Name AS Flow, f.CurrentStep + 1 AS Step, f.Created AS Started, i.Owner
  FROM Flows f JOIN Items i ON i.Id = f.DocumentId AND i.CurrentFlowId = f.Id LEFT JOIN StepFlowProfiles p ON p.Id = f.FlowProfileId
 WHERE f.Ended IS NULL ORDER BY i.DocId;

-- ============================================================ accounting rules for approval
-- An invoice may be approved when its accounting lines add up to its amount: result is '' then, else the
-- reason (004 Accounting.CanApprove appends it to its message); antal is the number of lines.
-- proc p_Acounting_CanApprove(@id uniqueidentifier, @userid nvarchar)
SELECT CASE WHEN round(coalesce(sum(a.Amount), 0), 2) = round(coalesce(i.Belob, 0), 2) THEN ''
            ELSE printf('The accounting lines (%.2f) do not add up to the invoice amount (%.2f).', coalesce(sum(a.Amount), 0), coalesce(i.Belob, 0)) END AS result,
       count(a.Id) AS antal
  FROM Items i LEFT JOIN Accounting a ON a.ItemId = i.Id WHERE i.Id = @id GROUP BY i.Id;
-- The dimensions (accounting columns) a user must fill in on every line.
-- proc p_Acounting_MustAccount_Get(@userlogin nvarchar)
SELECT Dimension FROM MustAccount WHERE UserLogin = @userlogin ORDER BY Dimension;

-- Selective accounting: the accounting columns marked Selective, and per user group the values of each that
-- the group's members may use (Security ▸ Groups).
-- proc p_Acounting_Selective_GetDimensions
SELECT Id AS id, caption, Columnname AS columnname, LookupListReturnColumnName AS LookupListReturncolumnName, LookupListSQL
  FROM ListColumns WHERE Selective = 1 ORDER BY DisplayIndex;
-- proc p_Acounting_Selective_GetItemsByGroup(@groupid uniqueidentifier, @dimension nvarchar)
SELECT Id AS id, Item AS item FROM SelectiveItems WHERE GroupId = @groupid AND Dimension = @dimension ORDER BY Item;
-- proc p_Acounting_Selective_SetCheck(@groupId uniqueidentifier, @dimension nvarchar, @item nvarchar)
INSERT INTO SelectiveItems (Id, GroupId, Dimension, Item)
  SELECT newid(), @groupId, @dimension, @item
   WHERE NOT EXISTS (SELECT 1 FROM SelectiveItems WHERE GroupId = @groupId AND Dimension = @dimension AND Item = @item);
-- proc p_Acounting_Selective_DelCheck(@groupId uniqueidentifier, @dimension nvarchar, @item nvarchar)
DELETE FROM SelectiveItems WHERE GroupId = @groupId AND Dimension = @dimension AND Item = @item;
-- proc p_Acounting_Selective_DelCheckAll(@groupId uniqueidentifier, @dimension nvarchar)
DELETE FROM SelectiveItems WHERE GroupId = @groupId AND Dimension = @dimension;
-- The values of a dimension the user may use: those of the user's groups.
-- proc p_Acounting_Selective_GetUserItems(@userlogin nvarchar, @dimension nvarchar)
SELECT DISTINCT s.Item AS item FROM SelectiveItems s JOIN UserGroupMembers m ON m.GroupId = s.GroupId JOIN Users u ON u.Id = m.UserId
 WHERE u.UserLogin = @userlogin AND s.Dimension = @dimension ORDER BY s.Item;

-- ============================================================ accounting templates (008, 013)
-- proc p_templates_get
SELECT Id AS id, Created, Name, CreditorNumber, CreditorName, Amount, FlowProfileId, AutoApprove, StartDate, EndDate, Private,
       AccountingTemplate, Active, CreatedBy, OnlyLineCopy
  FROM Templates ORDER BY Name;
-- A template saved from the editor: added, or changed by its id.
-- proc p_templates_updateV3(@id uniqueidentifier, @Name nvarchar, @CreditorNumber nvarchar, @CreditorName nvarchar, @Amount decimal, @FlowProfileId uniqueidentifier, @StartDate datetime, @EndDate datetime, @Private bit, @CreatedBy nvarchar, @Active bit, @AutoApprove bit, @AccountingTemplate uniqueidentifier, @OnlyLineCopy bit)
INSERT INTO Templates (Id, Created, Name, CreditorNumber, CreditorName, Amount, FlowProfileId, StartDate, EndDate, Private, CreatedBy, Active, AutoApprove, AccountingTemplate, OnlyLineCopy)
VALUES (@id, getdate(), @Name, @CreditorNumber, @CreditorName, coalesce(@Amount, 0), nullif(@FlowProfileId, '00000000-0000-0000-0000-000000000000'), @StartDate, @EndDate,
        coalesce(@Private, 0), @CreatedBy, coalesce(@Active, 1), coalesce(@AutoApprove, 0), nullif(@AccountingTemplate, '00000000-0000-0000-0000-000000000000'), coalesce(@OnlyLineCopy, 0))
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, CreditorNumber = excluded.CreditorNumber, CreditorName = excluded.CreditorName, Amount = excluded.Amount,
       FlowProfileId = excluded.FlowProfileId, StartDate = excluded.StartDate, EndDate = excluded.EndDate, Private = excluded.Private, Active = excluded.Active,
       AutoApprove = excluded.AutoApprove, AccountingTemplate = excluded.AccountingTemplate, OnlyLineCopy = excluded.OnlyLineCopy;
-- The same for 004 AccountingTemplates (no lines template, no line-copy flag).
-- proc p_Templates_update(@Id uniqueidentifier, @Name nvarchar, @CreditorNumber nvarchar, @CreditorName nvarchar, @Amount decimal, @Flowprofileid uniqueidentifier, @AutoApprove bit, @StartDate datetime, @EndDate datetime, @Private bit, @CreatedBy nvarchar, @Active bit)
INSERT INTO Templates (Id, Created, Name, CreditorNumber, CreditorName, Amount, FlowProfileId, AutoApprove, StartDate, EndDate, Private, CreatedBy, Active)
VALUES (@Id, getdate(), @Name, @CreditorNumber, @CreditorName, coalesce(@Amount, 0), nullif(@Flowprofileid, '00000000-0000-0000-0000-000000000000'), coalesce(@AutoApprove, 0),
        @StartDate, @EndDate, coalesce(@Private, 0), @CreatedBy, coalesce(@Active, 1))
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, CreditorNumber = excluded.CreditorNumber, CreditorName = excluded.CreditorName, Amount = excluded.Amount,
       FlowProfileId = excluded.FlowProfileId, AutoApprove = excluded.AutoApprove, StartDate = excluded.StartDate, EndDate = excluded.EndDate,
       Private = excluded.Private, Active = excluded.Active;
-- proc p_Templates_delete(@id uniqueidentifier)
DELETE FROM Templates WHERE Id = @id;
-- The invoices that name the template (the editor's Invoices tab, which reads its columns id and flowprofileid in this case).
-- proc p_Templates_GetInvoices(@id uniqueidentifier)
SELECT i.Id AS id, i.DocId, i.Created, i.Kreditor, i.KreditorNo, i.InvoiceNo, i.InvoiceDate, i.PaymentDate, i.Forfalds_dato, i.Belob, i.CurrencyCode,
       i.IsCreditNote, i.Owner, i.Note, i.FlowStatus, i.FlowProfileId AS flowprofileid, i.TemplateId
  FROM Items i WHERE i.TemplateId = @id ORDER BY i.DocId DESC;
-- proc p_Template_GetInvoices(@id uniqueidentifier)
SELECT i.* FROM Items i WHERE i.TemplateId = @id ORDER BY i.DocId DESC;
-- A template's line written to an invoice: the standard columns, then (same id) the user-defined ones.
-- proc p_Accounting_Add(@Id uniqueidentifier, @ItemId uniqueidentifier, @Account nvarchar, @Amount decimal, @Text nvarchar)
INSERT INTO Accounting (Id, ItemId, LineNo, Account, Amount, Text)
VALUES (@Id, @ItemId, (SELECT coalesce(max(LineNo), 0) + 1 FROM Accounting WHERE ItemId = @ItemId), @Account, coalesce(@Amount, 0), coalesce(@Text, ''));
-- proc p_Accounting_Add_UserDefined(@Id uniqueidentifier, @OwnerName nvarchar, @sortid int)
UPDATE Accounting SET OwnerName = coalesce(@OwnerName, ''), sortid = @sortid WHERE Id = @Id;
-- The flow profile a template gives the invoice.
-- proc p_Templates_updateflowprofileid(@id uniqueidentifier, @flowprofileid uniqueidentifier)
UPDATE Items SET FlowProfileId = @flowprofileid WHERE Id = @id;
