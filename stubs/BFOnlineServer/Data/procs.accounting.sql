-- Stand-in for the BFOnline stored procedures of the accounting area: accounting lines, templates and the
-- approval-flow profiles (same form as procs.sql).

-- ============================================================ approval-flow profiles
-- Each profile's users, one row a user and step; the profile's name first (ctrlUsers reads Item(0) by UserLogin).
-- proc p_GetStepFlowProfileAndUsers
SELECT p.Name, u.UserLogin, u.FlowIndex AS flowindex, p.Id AS StepFlowProfileId
  FROM StepFlowProfiles p JOIN StepFlowProfileUsers u ON u.StepFlowProfileId = p.Id
 ORDER BY p.Name, u.FlowIndex;
