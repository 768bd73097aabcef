-- Stand-in routes for the invoice documents and their flow to a user (area "documents").

-- Hand the invoice on (001 FrmFlowToUser): {currentUser} and {nextUser} are company user ids. Replace: the
-- chosen user takes the current user's place; inject: the chosen user gets it beside the current one.
-- route POST Flow/{documentId}/ReplaceUserInActiveFlow/{currentUser}/{nextUser} scalar company
DELETE FROM Owners WHERE DocumentId = @documentId AND UserLogin = (SELECT UserLogin FROM Users WHERE Id = @currentUser);
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM Users WHERE Id = @nextUser;
UPDATE Items SET Owner = (SELECT UserLogin FROM Users WHERE Id = @nextUser) WHERE Id = @documentId;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message)
  SELECT @documentId, getdate(), 37, n.UserLogin, c.UserLogin FROM Users n, Users c WHERE n.Id = @nextUser AND c.Id = @currentUser;
SELECT changes() > 0 AS [Result:bit];
-- route POST Flow/{documentId}/InjectUserInActiveFlow/{currentUser}/{nextUser} scalar company
INSERT OR IGNORE INTO Owners (DocumentId, UserLogin) SELECT @documentId, UserLogin FROM Users WHERE Id = @nextUser;
INSERT INTO TransferLog (DocumentId, Created, EventId, Username, Message) SELECT @documentId, getdate(), 1, UserLogin, '' FROM Users WHERE Id = @nextUser;
SELECT changes() > 0 AS [Result:bit];
