-- ============================================================ creditors area
-- Split relations: columns user, flow, split id, relation id, and the user's login when the user is
-- still one of the flow's users (an empty value marks the row in the creditor editor).
-- proc p_getSplitsByCreditorNo(@CreditorNo nvarchar)
SELECT u.DisplayName AS [User], f.Name AS Flow, r.SplitId, r.Id,
       coalesce((SELECT fu.UserLogin FROM StepFlowProfileUsers fu WHERE fu.StepFlowProfileId = r.FlowId AND fu.UserLogin = u.UserLogin), '') AS InFlow
  FROM SplitRelations r LEFT JOIN Users u ON u.Id = r.UserId LEFT JOIN StepFlowProfiles f ON f.Id = r.FlowId
 WHERE r.VendorNo = @CreditorNo ORDER BY r.SplitId;
-- proc p_getSplitsByCreditorNo_V2(@CreditorNo nvarchar)
SELECT u.DisplayName AS [User], f.Name AS Flow, r.SplitId, r.Id,
       coalesce((SELECT fu.UserLogin FROM StepFlowProfileUsers fu WHERE fu.StepFlowProfileId = r.FlowId AND fu.UserLogin = u.UserLogin), '') AS InFlow
  FROM SplitRelations r LEFT JOIN Users u ON u.Id = r.UserId LEFT JOIN StepFlowProfiles f ON f.Id = r.FlowId
 WHERE r.VendorNo = @CreditorNo ORDER BY r.SplitId;
-- A user's relations: creditor, flow, split id, relation id.
-- proc p_getSplitsByUserId(@UserId uniqueidentifier)
SELECT coalesce(c.Name, r.VendorNo) AS Creditor, f.Name AS Flow, r.SplitId, r.Id
  FROM SplitRelations r LEFT JOIN Creditors c ON c.CreditorNumber = r.VendorNo LEFT JOIN StepFlowProfiles f ON f.Id = r.FlowId
 WHERE r.UserId = @UserId ORDER BY c.Name, r.SplitId;
-- proc p_getSplitsByUserId_V2(@UserId uniqueidentifier)
SELECT coalesce(c.Name, r.VendorNo) AS Creditor, f.Name AS Flow, r.SplitId, r.Id
  FROM SplitRelations r LEFT JOIN Creditors c ON c.CreditorNumber = r.VendorNo LEFT JOIN StepFlowProfiles f ON f.Id = r.FlowId
 WHERE r.UserId = @UserId ORDER BY c.Name, r.SplitId;
-- How many of the creditor's relations already use the split id.
-- proc p_checkSplitID(@SplitId nvarchar, @VendorNo nvarchar)
SELECT count(*) AS [Count] FROM SplitRelations WHERE SplitId = @SplitId AND VendorNo = @VendorNo;
-- A new relation (@split_Id empty) or the relation @split_Id changed. The user is stored as the company user,
-- whether the caller passes it (019) or the global user it stands for (011).
-- proc p_createSplitRelation(@VendorNo nvarchar, @UserId uniqueidentifier, @SplitId nvarchar, @flowId uniqueidentifier, @split_Id uniqueidentifier)
INSERT INTO SplitRelations (Id, VendorNo, UserId, SplitId, FlowId)
  VALUES (idornew(@split_Id), @VendorNo, coalesce((SELECT Id FROM Users WHERE UserId = @UserId), @UserId), @SplitId, @flowId)
ON CONFLICT (Id) DO UPDATE SET VendorNo = excluded.VendorNo, UserId = excluded.UserId, SplitId = excluded.SplitId, FlowId = excluded.FlowId;
-- proc p_deleteSplitRelation(@SplitId uniqueidentifier)
DELETE FROM SplitRelations WHERE Id = @SplitId;
-- Every split invoice ordered by the invoice it was split from: doc no., invoice no., amount, split id,
-- parent invoice id, invoice id.
-- proc p_GetAllSplitInvoices
SELECT i.DocId, i.InvoiceNo, i.Belob, s.SplitId, s.ParentId, i.Id
  FROM SplitInvoices s JOIN Items i ON i.Id = s.ItemId ORDER BY s.ParentId, i.DocId;

-- ============================================================ Excel reports
-- proc p_GetAllExcelReportsName
SELECT ID, Name, Description, Active FROM ExcelReports WHERE Active = 1 ORDER BY Name;
-- p_SaveExcelReportOrder is answered by Creditors.cs (it stores the order and makes the report).

-- ============================================================ export
-- proc p_GetCSVColumns(@Profile nvarchar)
SELECT Columnname, columntype FROM CSVColumns WHERE Profile = coalesce(@Profile, '') ORDER BY SortOrder;

-- ============================================================ creditor editor
-- The creditor's invoices: every invoice column, id and flowprofileid named as the editor hides them.
-- proc p_Creditors_GetInvoices(@id uniqueidentifier)
SELECT i.Id AS id, i.FlowProfileId AS flowprofileid, i.DocId, i.Created, i.Kreditor, i.KreditorNo, i.InvoiceNo, i.InvoiceDate, i.PaymentDate,
       i.Belob, i.CurrencyCode, i.IsCreditNote, i.Owner, i.FlowStatus, i.Note
  FROM Items i JOIN Creditors c ON c.CreditorNumber = i.KreditorNo WHERE c.Id = @id ORDER BY i.DocId DESC;
