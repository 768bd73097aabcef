-- Stand-in for the BFOnline stored procedures of the tools area: configuration screen, customer
-- information, finance accounts (same form as procs.sql).

-- ============================================================ configuration
-- The configuration screen (012 ctrlEditConfiguration) shows six columns and hides the first and the
-- fourth; its search reads KeyName and Description by name. The settings cache reads keyname, keyvalue.
-- proc p_Getconfiguration
SELECT rowid AS [Id:int], KeyName, KeyValue, UserEditable, Description, Category FROM Configuration ORDER BY KeyName;
-- proc p_GetconfigurationUserEditable
SELECT rowid AS [Id:int], KeyName, KeyValue, UserEditable, Description, Category FROM Configuration WHERE UserEditable = 1 ORDER BY KeyName;

-- ============================================================ customer information
-- proc p_CustomerAddress_Get(@CustomerId uniqueidentifier) server
SELECT Street1, Street2, ZipCode, Town, Country, CountryCode FROM CustomerAddresses WHERE CustomerId = @CustomerId;
-- proc p_CustomerAddress_Save(@CustomerId uniqueidentifier, @Street1 nvarchar, @Street2 nvarchar, @ZipCode nvarchar, @Town nvarchar, @Country nvarchar, @CountryCode nvarchar) server
INSERT INTO CustomerAddresses (CustomerId, Street1, Street2, ZipCode, Town, Country, CountryCode)
VALUES (@CustomerId, @Street1, @Street2, @ZipCode, @Town, @Country, @CountryCode)
  ON CONFLICT (CustomerId) DO UPDATE SET Street1 = excluded.Street1, Street2 = excluded.Street2, ZipCode = excluded.ZipCode,
     Town = excluded.Town, Country = excluded.Country, CountryCode = excluded.CountryCode;

-- ============================================================ finance accounts
-- The chart's accounts; the combos take Id as the value, show DisplayName and caption columns 0 and 1.
-- proc p_InterCompanyAccounts_Get
SELECT AccountNo AS Id, AccountName AS Name, AccountNo || ' ' || AccountName AS DisplayName FROM Accounts ORDER BY AccountNo;

-- ============================================================ page statistics (Administration > Pagestats)
-- The open invoices (not deleted, paid or archived) per due date: those due before today, and those due
-- from today on.
-- proc p_Graph_HistoryDue
SELECT date(Forfalds_dato) AS [Due:datetime], count(*) AS Invoices, sum(Belob) AS [Amount:decimal] FROM Items
 WHERE Forfalds_dato < date('now') AND FlowStatus NOT IN (6, 8, 9) GROUP BY date(Forfalds_dato) ORDER BY 1;
-- proc p_Graph_FutureDue
SELECT date(Forfalds_dato) AS [Due:datetime], count(*) AS Invoices, sum(Belob) AS [Amount:decimal] FROM Items
 WHERE Forfalds_dato >= date('now') AND FlowStatus NOT IN (6, 8, 9) GROUP BY date(Forfalds_dato) ORDER BY 1;
