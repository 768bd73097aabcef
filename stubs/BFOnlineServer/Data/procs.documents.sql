-- Stand-in procedures for the invoice documents, fields and their checks (area "documents").

-- ============================================================ fields
-- proc p_GetOIOColumnMappings(@Name nvarchar)
SELECT oioPropertyName, ItemColumnName FROM ColumnMappings WHERE Name = @Name;

-- ============================================================ duplicates: same creditor number and invoice number
-- proc p_InvoiceDublicateCheck(@Id uniqueidentifier)
SELECT count(*) AS Antal FROM Items a JOIN Items b ON b.KreditorNo = a.KreditorNo AND b.InvoiceNo = a.InvoiceNo AND b.Id <> a.Id
 WHERE a.Id = @Id AND b.FlowStatus <> 6;
-- proc p_GetDubParamsAsHeaders
SELECT ColumnName FROM DubParams ORDER BY SortOrder;
-- Every invoice that shares its creditor and invoice number with another one not deleted.
-- proc p_GetInvoiceDubletterV2
SELECT i.*, coalesce(s.FlowStatusName, '#CUSTOM ' || i.FlowStatus) AS FlowStatusName
  FROM Items i LEFT JOIN FlowStatuses s ON s.Id = i.FlowStatus
 WHERE i.FlowStatus <> 6 AND EXISTS (SELECT 1 FROM Items b WHERE b.KreditorNo = i.KreditorNo AND b.InvoiceNo = i.InvoiceNo AND b.Id <> i.Id AND b.FlowStatus <> 6)
 ORDER BY i.KreditorNo, i.InvoiceNo, i.DocId;
-- The invoice and those sharing its creditor and invoice number.
-- proc p_GetDubsForSpecInvoice(@Id uniqueidentifier)
SELECT i.*, coalesce(s.FlowStatusName, '#CUSTOM ' || i.FlowStatus) AS FlowStatusName
  FROM Items a JOIN Items i ON i.KreditorNo = a.KreditorNo AND i.InvoiceNo = a.InvoiceNo LEFT JOIN FlowStatuses s ON s.Id = i.FlowStatus
 WHERE a.Id = @Id AND (i.FlowStatus <> 6 OR i.Id = a.Id)
 ORDER BY i.DocId;
