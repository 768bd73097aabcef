-- database: 10001
-- Field lookup lists (p_GetListView @Name). Nordlys' departments, offered by the Department field.
INSERT INTO Departments (Code, Name, City) VALUES
  ('100', 'Administration', 'Koebenhavn'), ('200', 'Sales', 'Koebenhavn'), ('300', 'Warehouse', 'Aarhus'), ('400', 'Service', 'Aarhus');
-- In every invoice folder: the supplier's CVR number, a lookup list of the creditors (its button, F6 or a typed key)
-- whose pick fills the CVR number, creditor number and creditor; and the department, a drop-down of the departments.
INSERT INTO EditColumns (ViewName, ColumnName, Label, ColumnType, IsReadonly, SearchListName, SearchListReturnColumn, ComboViewName, sortorder, showinlist, TextAlign)
  SELECT v.column1, f.column1, f.column2, f.column3, 0, f.column4, f.column5, f.column6, f.column7, 0, 'LEFT'
    FROM (VALUES ('INBOX'), ('ALL'), ('APPROVED'), ('PAID'), ('ARCHIVE'), ('DELETED')) v
   CROSS JOIN (VALUES ('CVR', 'CVR no.', 'SEARCH', 'Creditors', 'CVR=CVR,KreditorNo=Number,Kreditor=name', '', 13),
     ('Department', 'Department', 'COMBOLIST', '', '', 'Departments', 14)) f;
