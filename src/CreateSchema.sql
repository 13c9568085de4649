CREATE TABLE AuditTrail (
    AuditTrailID int IDENTITY(1, 1) NOT NULL PRIMARY KEY,
    TableName nvarchar(128) NOT NULL,
    Action nchar(1) NOT NULL,
    RecordKey nvarchar(450) NULL,
    ChangedBy nvarchar(128) NOT NULL,
    ChangedAt datetime NOT NULL,
    OldValues nvarchar(4000) NULL,
    NewValues nvarchar(4000) NULL
)
GO
