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
