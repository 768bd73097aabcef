-- ============================================================ lists area
-- A field's named list (012 CtrlField.LoadComboData, ctrlSearchView.Initialize): one table whose columns are the same
-- for every list, since a procedure answers one shape: name (what a drop-down shows), Number, CVR and City, each list
-- filling those it has. A lookup field's return spec (Target=Source) names these columns. An unknown name gives no rows.
-- proc p_GetListView(@Name nvarchar)
SELECT Name AS [name:nvarchar], CreditorNumber AS [Number:nvarchar], CVR AS [CVR:nvarchar], City AS [City:nvarchar]
  FROM Creditors WHERE @Name = 'Creditors' COLLATE NOCASE
UNION ALL
SELECT Name, Code, NULL, City FROM Departments WHERE @Name = 'Departments' COLLATE NOCASE
 ORDER BY 1;
