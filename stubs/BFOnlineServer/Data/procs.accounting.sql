-- Stand-in for the BFOnline stored procedures of the accounting area: accounting lines, templates and the
-- approval-flow profiles (same form as procs.sql).

-- ============================================================ approval-flow profiles
-- Each profile's users, one row a user and step; the profile's name first (ctrlUsers reads Item(0) by UserLogin).
-- proc p_GetStepFlowProfileAndUsers
SELECT p.Name, u.UserLogin, u.FlowIndex AS flowindex, p.Id AS StepFlowProfileId
  FROM StepFlowProfiles p JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = p.Id
 ORDER BY p.Name, u.FlowIndex;
-- A profile stored by the profiles editor (011 CtrlEditStepFlow, CtrlStepFlowProfileAdd): added, or changed by its id.
-- proc p_AddStepFlowProfile4(@id uniqueidentifier, @Name nvarchar, @Description nvarchar, @FlowType int, @isactive bit, @Groupname nvarchar, @visible bit, @RejectCount int, @ApproveCount int, @MinFlowCount int)
INSERT INTO StepFlowProfiles (Id, Name, Description, FlowType, IsActive, Groupname, Visible, RejectCount, ApproveCount, MinFlowCount)
VALUES (@id, @Name, coalesce(@Description, ''), coalesce(@FlowType, 0), coalesce(@isactive, 1), coalesce(@Groupname, ''), coalesce(@visible, 1),
        coalesce(@RejectCount, 0), coalesce(@ApproveCount, 0), coalesce(@MinFlowCount, 0))
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, Description = excluded.Description, FlowType = excluded.FlowType, IsActive = excluded.IsActive,
       Groupname = excluded.Groupname, Visible = excluded.Visible, RejectCount = excluded.RejectCount, ApproveCount = excluded.ApproveCount,
       MinFlowCount = excluded.MinFlowCount;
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
