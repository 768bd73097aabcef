-- Stand-in tables for the invoice documents, fields and their checks (area "documents").
-- Which creditor (or OIO) property fills which invoice column (p_GetOIOColumnMappings @Name).
CREATE TABLE ColumnMappings (Name NVARCHAR(50) COLLATE NOCASE, oioPropertyName NVARCHAR(100), ItemColumnName NVARCHAR(100));
-- Names of the flow statuses (004 FlowStatus), as lists show them.
CREATE TABLE FlowStatuses (Id INT PRIMARY KEY, FlowStatusName NVARCHAR(100));
-- The invoice columns the duplicate list shows beside its fixed ones (p_GetDubParamsAsHeaders); the
-- first must be DocumentType.
CREATE TABLE DubParams (ColumnName NVARCHAR(100), SortOrder INT);
