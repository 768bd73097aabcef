-- Messages from the maker to the program's users (banners and popups on the company page), and
-- what each user did with them.
CREATE TABLE Messages (
  Id UNIQUEIDENTIFIER COLLATE NOCASE PRIMARY KEY DEFAULT (newid()),
  MessageType INT NOT NULL DEFAULT 0,        -- 016 MessageType: 0 NOTIFICATION (banner), 1 POPUP
  ShowMessageType INT NOT NULL DEFAULT 0,    -- 016 ShowMessageType: where it shows, 0 BOTH, 1 WEB, 2 CLIENT
  Icon NVARCHAR(200),
  IconData VARBINARY,
  Header NVARCHAR(200),
  Body NVARCHAR(4000),
  ReadMoreUrl NVARCHAR(400),
  ReadMoreLabel NVARCHAR(100),
  AllUsers BIT NOT NULL DEFAULT 1,           -- else only the users in MessageRecipients
  PublishedDate DATETIME                     -- NULL: not published
);
CREATE TABLE MessageRecipients (MessageId UNIQUEIDENTIFIER COLLATE NOCASE, UserId UNIQUEIDENTIFIER COLLATE NOCASE, PRIMARY KEY (MessageId, UserId));
-- One row per report of the program: 1 shown, 2 read more clicked, 3 closed (Batchflow4MessageStatus).
CREATE TABLE MessageUserStatus (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  MessageId UNIQUEIDENTIFIER COLLATE NOCASE,
  UserId UNIQUEIDENTIFIER COLLATE NOCASE,
  Status INT,
  Created DATETIME
);
