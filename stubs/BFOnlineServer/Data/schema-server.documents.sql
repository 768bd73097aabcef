-- Stand-in tables of the server database for the e-invoice notice (area "documents").
-- Who can send e-invoices (p_OioNotification_VendorCanSend_GetV2): a CVR (or creditor number) and the format, 014 OioType.
CREATE TABLE EInvoiceSenders (Identifier NVARCHAR(50), OioType INT);
-- Mail templates by name (p_Templates_GetConfigHeaderByName): TemplateLine is the subject, TemplateHeader the body;
-- "#Column#" takes the invoice's column, "##CustomerEan" the company's EAN.
CREATE TABLE TemplateHeaders (Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Name NVARCHAR(100), TemplateHeader NVARCHAR(4000),
  TemplateLine NVARCHAR(400), TemplateBottom NVARCHAR(4000) DEFAULT '', TemplateLanguage NVARCHAR(10) DEFAULT 'UK');
CREATE TABLE TemplateLines (Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, HeaderId UNIQUEIDENTIFIER COLLATE NOCASE, FieldType INT,
  FieldName NVARCHAR(100), FieldValue NVARCHAR(400), FieldValueType INT);
-- A company's integrations (016 IntegrationType by number and name, IntegrationDocumentType), as its token lists them.
CREATE TABLE CustomerIntegrations (CustomerId UNIQUEIDENTIFIER COLLATE NOCASE, IntegrationType INT, DocumentType INT, Name NVARCHAR(50));
