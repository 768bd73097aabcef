-- database: server
-- Administration (area "admin"): each language gets its id.
UPDATE Languages SET LanguageId = newid();

-- database: 10001
-- Nordlys uses Translate, Reports, Jobs and the Advanced menu (012 ctrlMainMenu.2.vb reads these keys).
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('ShowTranslateMenu', '1'), ('ShowReportsMenu', '1'), ('ShowJobsMenu', '1'), ('ShowAdvancedMenu', '1');
-- The group whose members may open every board folder (004 TreeItemSecurities.CanUserAccessFolder names it); none are members.
INSERT INTO UserGroups (Id, Name, Description) VALUES ('cd565d75-4f98-4004-80bb-5e5d1848bd9f', 'All folders', 'Access to every folder');
