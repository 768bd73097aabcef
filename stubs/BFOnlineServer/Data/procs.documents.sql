-- Stand-in procedures for the invoice documents, fields and their checks (area "documents").

-- ============================================================ fields
-- proc p_GetOIOColumnMappings(@Name nvarchar)
SELECT oioPropertyName, ItemColumnName FROM ColumnMappings WHERE Name = @Name;
-- The fields of a folder's profile (MenuItems.profilename, the view its fields belong to), in their order.
-- proc p_GetEditcolumnNamesSortList(@Profile nvarchar)
SELECT Id AS id, ColumnName AS columnname FROM EditColumns WHERE ViewName = @Profile ORDER BY sortorder, ColumnName;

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

-- ============================================================ documents imported (the file itself goes to the FTP folder, Documents.cs)
-- A new invoice with its document, in the uploader's inbox (@Uploader: the company user's id).
-- proc p_AddNewDocument(@Id uniqueidentifier, @Filename nvarchar, @OrgFilename nvarchar, @Uploader nvarchar)
INSERT INTO Items (Id, DocId, Created, Owner, FlowStatus)
  SELECT newid(), coalesce(max(DocId), 0) + 1, getdate(), (SELECT UserLogin FROM Users WHERE Id = @Uploader), 0 FROM Items;
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader)
  SELECT @Id, Id, Created, @Filename, @OrgFilename, Owner FROM Items WHERE DocId = (SELECT max(DocId) FROM Items);
INSERT INTO Owners (DocumentId, UserLogin) SELECT ItemId, Uploader FROM Documents WHERE Id = @Id AND Uploader IS NOT NULL;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT ItemId, Created, 2, Uploader, '' FROM Documents WHERE Id = @Id;
-- A file attached to an invoice: it lies in the invoice's folder (@ParentFolder) and is no invoice's own document.
-- proc p_AddNewDocumentAsAttachment(@Id uniqueidentifier, @Filename nvarchar, @OrgFilename nvarchar, @Uploader nvarchar, @ParentFolder uniqueidentifier)
INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, ParentFolderId)
  VALUES (@Id, '00000000-0000-0000-0000-000000000000', getdate(), @Filename, @OrgFilename, (SELECT UserLogin FROM Users WHERE Id = @Uploader), @ParentFolder);
-- A file of an invoice's Files tab: deleted with the values kept for its pages, or renamed as the tab lists it.
-- proc p_RemoveDocument(@Id uniqueidentifier)
DELETE FROM DocumentAttributes WHERE DocumentId = @Id;
DELETE FROM Documents WHERE Id = @Id;
-- proc p_EditDocument(@Id uniqueidentifier, @Filename nvarchar)
UPDATE Documents SET OrgFilename = @Filename WHERE Id = @Id;
-- proc p_Documents_GetFolder(@FolderId uniqueidentifier)
SELECT Id AS id FROM Documents WHERE ParentFolderId = @FolderId ORDER BY Created;
-- proc p_GetDocumentByFileName(@OrgFilename nvarchar, @FolderId uniqueidentifier)
SELECT Id FROM Documents WHERE OrgFilename = @OrgFilename AND coalesce(ParentFolderId, '00000000-0000-0000-0000-000000000000') = @FolderId ORDER BY Created;
-- A folder (or version parent) of Guid.Empty is none.
-- proc p_SetDocumentFolder(@DocumentId uniqueidentifier, @FolderId uniqueidentifier, @Version int, @BoardFlowId uniqueidentifier, @BoardFlowStatus int)
UPDATE Documents SET ParentFolderId = nullif(@FolderId, '00000000-0000-0000-0000-000000000000'), DocVersion = coalesce(@Version, DocVersion),
       BoardFlowId = nullif(@BoardFlowId, '00000000-0000-0000-0000-000000000000')
 WHERE Id = @DocumentId;

-- ============================================================ flow
-- The profile a flow starts with: the one the invoice names, else its creditor's, else its last flow's.
-- proc p_GetFlowProfileIdByItemId(@DocumentId uniqueidentifier)
SELECT coalesce(i.FlowProfileId, c.FlowProfileId, f.FlowProfileId) AS [FlowProfileId:uniqueidentifier]
  FROM Items i LEFT JOIN Creditors c ON c.CreditorNumber = i.KreditorNo LEFT JOIN Flows f ON f.Id = i.CurrentFlowId
 WHERE i.Id = @DocumentId;

-- ============================================================ validation of a document's data
-- One row per rule the document fails in the context @Type: the message key, and the verdict.
-- proc p_DocumentDataValidationV2(@ItemId uniqueidentifier, @UserId uniqueidentifier, @Type int)
SELECT MessageKey AS Message, 'false' AS Result FROM FailedValidations WHERE ItemId = @ItemId AND (Contexts & @Type) <> 0 ORDER BY RuleNo;

-- ============================================================ e-invoice notice to a creditor (014)
-- proc p_OioNotification_DocumentIsOIO_Get(@id uniqueidentifier)
SELECT count(*) AS DocCount FROM Documents WHERE ItemId = @id AND EInvoiceType = 0;
-- proc p_OioNotification_DocumentIsPepol_Get(@id uniqueidentifier)
SELECT count(*) AS DocCount FROM Documents WHERE ItemId = @id AND EInvoiceType = 1;
-- proc p_OioNotification_VendorCanSend_GetV2(@id nvarchar, @oiotype int) server
SELECT count(*) AS VendorCount FROM EInvoiceSenders WHERE Identifier = @id AND OioType = @oiotype;
-- proc p_OioNotification_CreditorMailSend_Set(@id uniqueidentifier)
UPDATE Creditors SET OIONotificationSend = getdate() WHERE Id = @id;
-- The templates are the server's; a company database has none of its own, so its call reads them too.
-- proc p_Templates_GetConfigHeaderByName(@name nvarchar) server
SELECT Id AS id, TemplateHeader, TemplateLine, TemplateBottom, TemplateLanguage FROM TemplateHeaders WHERE Name = @name;
-- proc p_Templates_GetConfigLines(@id uniqueidentifier) server
SELECT Id AS id, HeaderId AS headerid, FieldType, FieldName, FieldValue, FieldValueType FROM TemplateLines WHERE HeaderId = @id;
-- proc p_OioNotification_MailTemplate_Get server
SELECT Id AS id, TemplateLine AS Subject, TemplateHeader AS Body FROM TemplateHeaders WHERE Name = 'OioNotifyMail';

-- ============================================================ document pane
-- proc p_GetDocumentAttribute(@Document uniqueidentifier, @Page int, @Attribute int)
SELECT Value FROM DocumentAttributes WHERE DocumentId = @Document AND Page = @Page AND Attribute = @Attribute;
-- proc p_SetDocumentAttribute(@Document uniqueidentifier, @Page int, @Attribute int, @Value nvarchar)
INSERT INTO DocumentAttributes (DocumentId, Page, Attribute, Value) VALUES (@Document, @Page, @Attribute, @Value)
  ON CONFLICT (DocumentId, Page, Attribute) DO UPDATE SET Value = excluded.Value;
