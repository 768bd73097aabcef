-- Creditors area: split relations (a creditor's split id tied to a user and a flow), split invoices,
-- the creditors' custom fields, Excel reports and their orders, CSV export columns.
CREATE TABLE SplitRelations (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  VendorNo NVARCHAR(50),
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,           -- the company user (Users.Id)
  SplitId NVARCHAR(100) COLLATE NOCASE,
  FlowId UNIQUEIDENTIFIER COLLATE NOCASE            -- StepFlowProfiles.Id
);
-- An invoice made by splitting another (ParentId) on one of the creditor's split ids.
CREATE TABLE SplitInvoices (ItemId UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, ParentId UNIQUEIDENTIFIER COLLATE NOCASE, SplitId NVARCHAR(100));
CREATE TABLE VendorCustomFields (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  ColumnName NVARCHAR(100) COLLATE NOCASE,
  Label NVARCHAR(200),
  ColumnType INT NOT NULL DEFAULT 0,
  IsReadonly BIT NOT NULL DEFAULT 0,
  SortOrder INT NOT NULL DEFAULT 0
);
CREATE TABLE VendorCustomData (VendorNo NVARCHAR(50), Name NVARCHAR(100) COLLATE NOCASE, Value NVARCHAR(2000), PRIMARY KEY (VendorNo, Name));
-- Query: the report's rows, run on the stored invoices when the report is ordered.
CREATE TABLE ExcelReports (ID UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Name NVARCHAR(200), Description NVARCHAR(400), Active BIT NOT NULL DEFAULT 1, Query NVARCHAR(4000));
CREATE TABLE ExcelReportOrders (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY,
  Report_ID UNIQUEIDENTIFIER COLLATE NOCASE,
  User_ID UNIQUEIDENTIFIER COLLATE NOCASE,
  Email NVARCHAR(200),
  Receive_Date DATETIME,
  Created DATETIME,
  FileName NVARCHAR(400),
  FileData VARBINARY
);
-- p_GetCSVColumns: the columns of a CSV export profile, in file order.
CREATE TABLE CSVColumns (Profile NVARCHAR(100) COLLATE NOCASE, Columnname NVARCHAR(100), columntype NVARCHAR(20), SortOrder INT);
