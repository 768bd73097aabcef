-- Role templates a new user of the company is created from: a name and the user groups it gives.
CREATE TABLE UserCreateTemplates (Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY, Name NVARCHAR(200));
CREATE TABLE UserCreateTemplateGroups (TemplateId UNIQUEIDENTIFIER COLLATE NOCASE, GroupId UNIQUEIDENTIFIER COLLATE NOCASE, PRIMARY KEY (TemplateId, GroupId));
