-- database: server
-- Administration (area "admin"): each language gets its id.
UPDATE Languages SET LanguageId = newid();

-- database: 10001
-- Nordlys uses Translate, Reports, Jobs and the Advanced menu (012 ctrlMainMenu.Setup.vb reads these keys).
INSERT INTO Configuration (KeyName, KeyValue) VALUES ('ShowTranslateMenu', '1'), ('ShowReportsMenu', '1'), ('ShowJobsMenu', '1'), ('ShowAdvancedMenu', '1');
-- The group whose members may open every board folder (004 TreeItemSecurities.CanUserAccessFolder names it); none are members.
INSERT INTO UserGroups (Id, Name, Description) VALUES ('cd565d75-4f98-4004-80bb-5e5d1848bd9f', 'All folders', 'Access to every folder');
-- Jobs: a weekly job mails each user with invoices in the inbox (the Inbox folder's rows) a reminder. Its e-mail
-- report task's SQL lists one row a user, with the mail column; the subject and body reports are rendered per
-- row from the task's parameters ($(column) is the row's value) and sent through p_SendEmail (004 EmailReport.Execute).
INSERT INTO Reports (Id, KeyName, Description, ReportData) VALUES
  ('acacacac-0000-0000-0000-000000000001', 'INBOX_REMINDER_SUBJECT', 'Inbox reminder: subject', 'Your inbox in @@dbname(): @@parm("invoices") invoice(s) to approve'),
  ('acacacac-0000-0000-0000-000000000002', 'INBOX_REMINDER', 'Inbox reminder: body',
   '<p>Dear @@parm("name"),</p><p>Invoices waiting for you in the inbox of @@dbname(): @@parm("invoices"). Please approve or decline them in BatchFlow.</p><p>Regards,<br>BatchFlow</p>');
INSERT INTO Jobs (Id, Name, Description, Active, RunDate, RunEvery, RunStep, RunWeekends) VALUES
  ('acacacac-0000-0000-0000-000000000011', 'Weekly inbox reminder', 'Mails each user with invoices in the inbox', 1, datetime(date('now', '+1 day'), '+7 hours'), 7, 3, 0);
INSERT INTO TaskEmailReports (Id, Name, Active, SQL, SubjectReportKey, SubjectParameters, BodyReportKey, BodyParameters, EmailColumn) VALUES
  ('acacacac-0000-0000-0000-000000000021', 'Inbox reminder', 1,
   'SELECT u.DisplayName AS name, u.Email AS email, COUNT(*) AS invoices FROM Users u JOIN Owners o ON o.UserLogin = u.UserLogin JOIN Items i ON i.Id = o.DocumentId WHERE i.FlowStatus IN (0, 1, 3) AND u.Email <> '''' GROUP BY u.DisplayName, u.Email ORDER BY u.DisplayName',
   'INBOX_REMINDER_SUBJECT', 'invoices=$(invoices)', 'INBOX_REMINDER', 'name=$(name),invoices=$(invoices)', 'email');
INSERT INTO Tasks (Id, JobId, TaskId, TaskType, TaskIndex) VALUES
  ('acacacac-0000-0000-0000-000000000031', 'acacacac-0000-0000-0000-000000000011', 'acacacac-0000-0000-0000-000000000021', 0, 0);
