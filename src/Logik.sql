DROP VIEW IF EXISTS vAuditTrail
GO
CREATE VIEW vAuditTrail AS
SELECT AuditTrailID, TableName,
    CASE Action WHEN 'I' THEN N'Eingefügt' WHEN 'U' THEN N'Geändert' WHEN 'D' THEN N'Gelöscht' END AS Aktion,
    RecordKey, ChangedBy, ChangedAt, OldValues, NewValues
FROM AuditTrail
GO
