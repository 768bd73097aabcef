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

-- ============================================================ the support menus' screens
-- proc p_pop3Server_Get
SELECT Id, Name AS name, Description, Server, Username AS usename, Password AS password, FolderId, Enabled, KeepOnServer AS Keeponserver
  FROM Pop3Servers ORDER BY Name;
-- proc p_pop3Server_Save(@Id uniqueidentifier, @Name nvarchar, @Description nvarchar, @Server nvarchar, @Username nvarchar, @Password nvarchar, @FolderId uniqueidentifier, @Enabled bit, @KeepOnServer bit)
INSERT INTO Pop3Servers (Id, Name, Description, Server, Username, Password, FolderId, Enabled, KeepOnServer)
VALUES (@Id, @Name, @Description, @Server, @Username, @Password, @FolderId, coalesce(@Enabled, 0), coalesce(@KeepOnServer, 1))
  ON CONFLICT (Id) DO UPDATE SET Name = excluded.Name, Description = excluded.Description, Server = excluded.Server, Username = excluded.Username,
     Password = excluded.Password, FolderId = excluded.FolderId, Enabled = excluded.Enabled, KeepOnServer = excluded.KeepOnServer;
-- proc p_MessageBody_Save(@Id uniqueidentifier, @SenderId uniqueidentifier, @Subject nvarchar, @Body nvarchar, @ToAll bit)
INSERT INTO MessageBodies (Id, SenderId, Subject, Body, ToAll, Created) VALUES (@Id, @SenderId, @Subject, @Body, coalesce(@ToAll, 0), getdate())
  ON CONFLICT (Id) DO UPDATE SET Subject = excluded.Subject, Body = excluded.Body, ToAll = excluded.ToAll;
-- proc p_MessageHeaders_Save(@Id uniqueidentifier, @RecipientId uniqueidentifier, @MessageId uniqueidentifier, @FolderId uniqueidentifier, @IsRead bit)
INSERT INTO MessageHeaders (Id, RecipientId, MessageId, FolderId, IsRead) VALUES (@Id, @RecipientId, @MessageId, @FolderId, coalesce(@IsRead, 0))
  ON CONFLICT (Id) DO UPDATE SET FolderId = excluded.FolderId, IsRead = excluded.IsRead;
-- proc p_SpLists_Get
SELECT Id, ParentId, CreatedById, Name AS name, Description, Created FROM SpLists ORDER BY Name;
-- proc p_EditColumnsProfiles_Get
SELECT Id AS id, ViewName AS Viewname, ProfileName AS Profilename, ColumnTranslator, Query, CountQuery FROM EditColumnsProfiles ORDER BY ViewName, ProfileName;
-- proc p_EditColumnsProfiles_Save(@Id uniqueidentifier, @ViewName nvarchar, @Profilename nvarchar, @ColumnTranslator nvarchar, @Query nvarchar, @CountQuery nvarchar)
INSERT INTO EditColumnsProfiles (Id, ViewName, ProfileName, ColumnTranslator, Query, CountQuery) VALUES (@Id, @ViewName, @Profilename, @ColumnTranslator, @Query, @CountQuery)
  ON CONFLICT (Id) DO UPDATE SET ViewName = excluded.ViewName, ProfileName = excluded.ProfileName, ColumnTranslator = excluded.ColumnTranslator,
     Query = excluded.Query, CountQuery = excluded.CountQuery;
-- proc p_EditColumnsProfiles_Delete(@Id uniqueidentifier)
DELETE FROM EditColumnsProfiles WHERE Id = @Id;
-- A new global user; Result is false when the login or the e-mail is taken.
-- proc p_GlobalUser_Add(@Id uniqueidentifier, @login nvarchar, @password nvarchar, @displayname nvarchar, @email nvarchar) server
INSERT INTO GlobalUsers (Id, Login, Password, Displayname, Email, Created)
  SELECT @Id, @login, @password, @displayname, @email, getdate()
   WHERE NOT EXISTS (SELECT 1 FROM GlobalUsers WHERE Login = @login OR Email = @email COLLATE NOCASE);
SELECT changes() > 0 AS [Result:bit];
-- proc p_GlobalUser_Exists(@Login nvarchar) server
SELECT Id FROM GlobalUsers WHERE Login = @Login;
-- proc p_GlobalUser_emailExists(@Email nvarchar) server
SELECT Id FROM GlobalUsers WHERE Email = @Email COLLATE NOCASE;
