-- Stand-in tables and columns of the field lookup lists (area "lists", p_GetListView @Name).
-- The company's departments, the names a Department field offers in its drop-down.
CREATE TABLE Departments (Code NVARCHAR(20) COLLATE NOCASE PRIMARY KEY, Name NVARCHAR(100), City NVARCHAR(100));
-- The invoice columns the lookup fields fill: the supplier's CVR number (SEARCH on the creditors) and the department (COMBOLIST).
ALTER TABLE Items ADD COLUMN CVR NVARCHAR(20);
ALTER TABLE Items ADD COLUMN Department NVARCHAR(100);
