-- Creditors area: whether a company splits invoices (p_Customers_Get_Connection's UsesInvoiceSplit).
ALTER TABLE Customers ADD COLUMN UsesInvoiceSplit BIT NOT NULL DEFAULT 0;
