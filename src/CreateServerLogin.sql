IF NOT EXISTS (SELECT name FROM sys.server_principals WHERE name = N'dorvitec_audituser')
    CREATE LOGIN [dorvitec_audituser] WITH PASSWORD = N'{Password}'
GO
