CREATE TABLE dbinfo (version decimal(9, 2) NOT NULL)
GO
INSERT INTO dbinfo (version) VALUES (0)
GO
