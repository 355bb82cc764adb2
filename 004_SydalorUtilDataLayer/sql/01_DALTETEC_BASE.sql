-- "DALTETEC BASE": the directory of customer databases (their codes and names).
CREATE DATABASE [DALTETEC BASE]
GO
USE [DALTETEC BASE]
GO
CREATE TABLE DatabaseKode (ID bigint IDENTITY(1,1) PRIMARY KEY, DatabaseNavn nvarchar(100) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
INSERT INTO DatabaseKode (DatabaseNavn) VALUES (N'LANDEVIK DEMO')
GO
