-- "SMS_GateWay": the SMS accounts of the customer databases and the messages waiting to be sent.
CREATE DATABASE [SMS_GateWay]
GO
USE [SMS_GateWay]
GO
CREATE TABLE Acounts (ID bigint IDENTITY(1,1) PRIMARY KEY, DatabaseID bigint NOT NULL, Navn nvarchar(100))
GO
CREATE TABLE Messages (ID bigint IDENTITY(1,1) PRIMARY KEY, Acount_ID bigint NULL, Message nvarchar(500) NOT NULL, SentTo nvarchar(50) NOT NULL,
  Sent bit NOT NULL DEFAULT 0, CreateDate datetime DEFAULT getdate())
GO
INSERT INTO Acounts (DatabaseID, Navn) VALUES (1, N'LANDEVIK DEMO')
GO
