-- Stand-in tables for the invoice documents, fields and their checks (area "documents").
-- Which creditor (or OIO) property fills which invoice column (p_GetOIOColumnMappings @Name).
CREATE TABLE ColumnMappings (Name NVARCHAR(50) COLLATE NOCASE, oioPropertyName NVARCHAR(100), ItemColumnName NVARCHAR(100));
-- Names of the flow statuses (004 FlowStatus), as lists show them.
CREATE TABLE FlowStatuses (Id INT PRIMARY KEY, FlowStatusName NVARCHAR(100));
-- The invoice columns the duplicate list shows beside its fixed ones (p_GetDubParamsAsHeaders); the
-- first must be DocumentType.
CREATE TABLE DubParams (ColumnName NVARCHAR(100), SortOrder INT);
-- Rules a document's data must meet (p_DocumentDataValidationV2, Document/{id}/Validation): the column must hold a
-- value (an amount other than 0) in the contexts of the bit mask Contexts (016 ValidationContext); MessageKey is the
-- text shown.
CREATE TABLE ValidationRules (RuleNo INTEGER PRIMARY KEY, ColumnName NVARCHAR(100), MessageKey NVARCHAR(200), Contexts INT NOT NULL);
CREATE VIEW FailedValidations AS
  SELECT i.Id AS ItemId, r.RuleNo, r.MessageKey, r.Contexts FROM Items i JOIN ValidationRules r
   WHERE coalesce(CASE r.ColumnName WHEN 'InvoiceNo' THEN i.InvoiceNo WHEN 'KreditorNo' THEN i.KreditorNo WHEN 'Kreditor' THEN i.Kreditor
                  WHEN 'InvoiceDate' THEN i.InvoiceDate WHEN 'Belob' THEN nullif(i.Belob, 0) END, '') = '';
-- The e-invoice format a document came in (014 OioType: 0 OIOUBL, 1 Peppol); NULL for paper (a scan or a PDF).
ALTER TABLE Documents ADD COLUMN EInvoiceType INT;
-- When the creditor was last asked to send e-invoices (p_OioNotification_CreditorMailSend_Set).
ALTER TABLE Creditors ADD COLUMN OIONotificationSend DATETIME;
-- Each invoice's export to an integration (016 ExportStatusInfo; Status: 016 ExportState).
CREATE TABLE ExportStatuses (ExportStatusId INTEGER PRIMARY KEY, ItemId UNIQUEIDENTIFIER COLLATE NOCASE, IntegrationTypeId INT, Status INT,
  Message NVARCHAR(2000) DEFAULT '', CreateUpdateDate DATETIME);
-- A value kept per document page (ctrlDocument: attribute 0 is the page's view rotation).
CREATE TABLE DocumentAttributes (DocumentId UNIQUEIDENTIFIER COLLATE NOCASE, Page INT, Attribute INT, Value NVARCHAR(200), PRIMARY KEY (DocumentId, Page, Attribute));
