-- Creditors area: the creditors' custom fields ({id} is the creditor number).
-- route GET Vendor/GetCustomFields list company
SELECT Id, ColumnName, Label, ColumnType, IsReadonly FROM VendorCustomFields ORDER BY SortOrder;
-- route GET Vendor/{id}/GetCustomData list company
SELECT f.ColumnName AS Name, d.Value, d.Value AS OrigValue FROM VendorCustomFields f JOIN VendorCustomData d ON d.Name = f.ColumnName AND d.VendorNo = @id
 ORDER BY f.SortOrder;
-- The body is the list of FieldData sent; the answer is the creditor's data as stored.
-- route POST Vendor/{id}/SaveCustomData list company
INSERT INTO VendorCustomData (VendorNo, Name, Value)
  SELECT @id, json_extract(value, '$.Name'), json_extract(value, '$.Value') FROM json_each(@body)
   WHERE json_extract(value, '$.Name') IN (SELECT ColumnName FROM VendorCustomFields WHERE IsReadonly = 0)
ON CONFLICT (VendorNo, Name) DO UPDATE SET Value = excluded.Value;
SELECT f.ColumnName AS Name, d.Value, d.Value AS OrigValue FROM VendorCustomFields f JOIN VendorCustomData d ON d.Name = f.ColumnName AND d.VendorNo = @id
 ORDER BY f.SortOrder;
-- Document/GetPdfFromHtml is answered by Creditors.cs.
