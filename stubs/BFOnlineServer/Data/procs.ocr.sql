-- Stand-in for the BFOnline stored procedures of the OCR optimisation request (document pane, 011 ctrlDocument;
-- same form as procs.sql).

-- ============================================================ OCR optimisation mail
-- The server's mail template by name in the user's language (Users.LanguageKey); the pane fills the header's
-- ###...### placeholders and puts it in front of the mail's body.
-- proc p_Templates_GetConfigHeaderByNameAndLanguage(@name nvarchar, @language nvarchar) server
SELECT Id AS id, TemplateHeader, TemplateLine, TemplateBottom, TemplateLanguage FROM TemplateHeaders
 WHERE Name = @name AND TemplateLanguage = @language;
