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

-- The rules the document fails in ?context: "False", then each rule's text in the user's language; nothing when it passes.
-- route GET Document/{id}/Validation strings company
SELECT Text FROM (
  SELECT 'False' AS Text, 0 AS RuleNo FROM FailedValidations WHERE ItemId = @id AND (Contexts & @context) <> 0 GROUP BY ItemId
  UNION ALL
  SELECT coalesce((SELECT t.Text FROM srv.Translations t JOIN srv.Users u ON u.LanguageKey = t.LanguageKey
                    WHERE u.Id = @CurrentUserId AND t.KeyName = f.MessageKey), f.MessageKey), f.RuleNo
    FROM FailedValidations f WHERE f.ItemId = @id AND (f.Contexts & @context) <> 0)
 ORDER BY RuleNo;
