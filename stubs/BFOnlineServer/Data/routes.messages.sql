-- Messages (banners and popups on the company page): a user gets the published messages meant for
-- every user or for them, where they show in the program (BOTH or CLIENT), less those they closed.
-- The history keeps the closed ones too, newest first. {showMessageType} comes as number or name.
-- route GET Message/{messageType}/GetAllPublished/{showMessageType} list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 WHERE m.MessageType = CAST(@messageType AS INT) AND m.PublishedDate <= getdate()
   AND (CAST(@showMessageType AS INT) = 0 OR m.ShowMessageType IN (0, CAST(@showMessageType AS INT)))
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
   AND NOT EXISTS (SELECT 1 FROM MessageUserStatus s WHERE s.MessageId = m.Id AND s.UserId = @CurrentUserId AND s.Status = 3)
 ORDER BY m.PublishedDate DESC;
-- route GET Message/GetAllPublished list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 WHERE m.PublishedDate <= getdate() AND m.ShowMessageType IN (0, 2)
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
   AND NOT EXISTS (SELECT 1 FROM MessageUserStatus s WHERE s.MessageId = m.Id AND s.UserId = @CurrentUserId AND s.Status = 3)
 ORDER BY m.PublishedDate DESC;
-- route GET Message/GetMessageHistory/{showMessageType} list server
SELECT m.Id, m.MessageType, m.Icon, m.IconData, m.Header, m.Body, m.ReadMoreUrl, m.ReadMoreLabel, m.AllUsers, m.PublishedDate
  FROM Messages m
 CROSS JOIN (SELECT CASE upper(@showMessageType) WHEN 'BOTH' THEN 0 WHEN 'WEB' THEN 1 WHEN 'CLIENT' THEN 2 ELSE CAST(@showMessageType AS INT) END AS show) t
 WHERE m.PublishedDate <= getdate()
   AND (t.show = 0 OR m.ShowMessageType IN (0, t.show))
   AND (m.AllUsers = 1 OR EXISTS (SELECT 1 FROM MessageRecipients r WHERE r.MessageId = m.Id AND r.UserId = @CurrentUserId))
 ORDER BY m.PublishedDate DESC;
-- route POST Message/{messageId}/UpdateUserStatus/{status} check server
INSERT INTO MessageUserStatus (MessageId, UserId, Status, Created)
  SELECT Id, @CurrentUserId, CAST(@status AS INT), getdate() FROM Messages WHERE Id = @messageId AND CAST(@status AS INT) BETWEEN 1 AND 3;
SELECT changes() > 0;
-- The maker's admin site publishes a message (not called by the program); the hub (Hub.cs) then
-- tells every open company page to load its messages again.
-- route POST Message/Publish check anon
INSERT INTO Messages (Id, MessageType, ShowMessageType, Header, Body, ReadMoreUrl, ReadMoreLabel, AllUsers, PublishedDate)
  SELECT newid(), coalesce(@MessageType, 0), coalesce(@ShowMessageType, 0), @Header, @Body, @ReadMoreUrl, @ReadMoreLabel, 1, getdate()
   WHERE coalesce(@Header, '') <> '' AND CAST(coalesce(@MessageType, 0) AS INT) IN (0, 1);
SELECT changes() > 0;
