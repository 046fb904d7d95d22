-- Belvodex database, schema version 12 (SQLite). The Jet stand-in (stubs/Jet) creates belvodex.mdb
-- from this script when the file is missing. ID columns are the Jet AutoNumber keys; Yes/No columns
-- (BIT) hold 1/0 and, as in Jet, are never Null (a Null is stored as the default 0).

CREATE TABLE MailServers (
    ID INTEGER PRIMARY KEY,
    Description TEXT,
    PopMailServer TEXT,
    PopPortNumber INT,
    UserName TEXT,
    Password TEXT,
    SMTPMailServer TEXT,
    SMTPPortNumber INT,
    SMTPDeliveryServer TEXT,
    SMTPDeliveryPortNumber INT,
    SMTPAuth BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    SMTPUserName TEXT,
    SMTPPassword TEXT,
    FromEmail TEXT,
    FromName TEXT,
    CheckInterval INT,
    LastChecked DATETIME,
    EmailsRetrieved INT,
    EmailsSent INT,
    EmailsSpam INT,
    EmailsDeleted INT,
    EmailsKBReceived REAL,
    EmailsKBSent REAL,
    AccountValidTo DATETIME,
    Expires BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    DeliverViaSMTP BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    DeliverViaPOP BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    DoNotCheck BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    httpmail BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    smtphttpmail BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    SMTPServerOnlyAccount BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    SMTPRouter TEXT,
    UseOutgoingSMTPSettings BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE EmailStore (
    ID INTEGER PRIMARY KEY,
    EmailSubject TEXT,
    EmailEmail TEXT,
    EmailFrom TEXT,
    EmailTo TEXT,
    FromAccount INT,
    EmailDateReceived DATETIME,
    Pending BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    WaitingReply BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Delivered BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    OkToDeliver BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    DetectedAsSpam BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    PriorityDelivery BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    EmailSize INT,
    EmailName TEXT,
    EmailStamp TEXT,
    DeliveredWhen DATETIME,
    ErrorCode INT
);

CREATE TABLE WhiteList (
    ID INTEGER PRIMARY KEY,
    WhiteList TEXT,
    DeliveryReceipt BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Hits INT DEFAULT 0,
    LastHit DATETIME
);

CREATE TABLE BlackList (
    ID INTEGER PRIMARY KEY,
    BlackList TEXT,
    Hits INT DEFAULT 0,
    LastHit DATETIME
);

CREATE TABLE LocalDomains (
    ID INTEGER PRIMARY KEY,
    LocalDomains TEXT,
    UserName TEXT,
    UserPassword TEXT,
    ForwardMail BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    ForwardTo TEXT,
    PrefixSubject TEXT,
    KeepLocalCopy BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    MaximumEmailSize INT,
    FromName TEXT,
    FromEmail TEXT,
    attachmentpath TEXT,
    saveattachment BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE Attachments (
    ID INTEGER PRIMARY KEY,
    AttachmentExt TEXT
);

CREATE TABLE SetupInformation (
    ID INTEGER PRIMARY KEY,
    AutoStartSMTP BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    ScanAttachments BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    DeleteBadAttachments BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Version INT
);

INSERT INTO SetupInformation (AutoStartSMTP, ScanAttachments, DeleteBadAttachments, Version) VALUES (0, 0, 0, 12);
