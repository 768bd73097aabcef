-- Administration (area "admin"): a language's id and whether it is offered (011 ctrlEditLanguages).
ALTER TABLE Languages ADD COLUMN LanguageId UNIQUEIDENTIFIER COLLATE NOCASE;
ALTER TABLE Languages ADD COLUMN IsActive BIT NOT NULL DEFAULT 1;
