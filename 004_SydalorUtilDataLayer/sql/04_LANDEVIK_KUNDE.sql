-- The customer database of one parking site ("LANDEVIK_KUNDE"): payments, check-ins, machines, the
-- site tree, alarms, statistics, users and settings.
CREATE DATABASE [LANDEVIK_KUNDE]
GO
USE [LANDEVIK_KUNDE]
GO
CREATE TABLE TransActionTable (ID bigint IDENTITY(1,1) PRIMARY KEY, CardFirm nvarchar(50), DeviceID bigint NOT NULL, CardNbr nvarchar(50) NOT NULL,
  TransactionTimeStamp nvarchar(30), TransactionTimeStampDT datetime NOT NULL, Amount nvarchar(20), Amount100 bigint NOT NULL DEFAULT 0, Gebyr100 bigint NOT NULL DEFAULT 0,
  RunningNbr nvarchar(20), PaymentType nvarchar(10) NOT NULL DEFAULT '1', pTid nvarchar(10) NOT NULL DEFAULT '0', CheckSum nvarchar(50), ReturnText nvarchar(100) DEFAULT '',
  ReturnCode nvarchar(30) DEFAULT '0', TransactionID nvarchar(50), Processed bit DEFAULT 0, Encrypted bigint DEFAULT 0, regNumber nvarchar(20), startTid datetime, slutTid datetime,
  takstType nvarchar(20), rabatKode nvarchar(20), rabatType nvarchar(20), CreateDate datetime NOT NULL DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE NoneTransActionTable (ID bigint IDENTITY(1,1) PRIMARY KEY, CardFirm nvarchar(50), DeviceID bigint NOT NULL, CardNbr nvarchar(50) NOT NULL, CardExpires nvarchar(10),
  Track2 nvarchar(100), Original nvarchar(200),
  TransactionTimeStamp nvarchar(30), TransactionTimeStampDT datetime NOT NULL, Amount nvarchar(20), Amount100 bigint NOT NULL DEFAULT 0, Gebyr100 bigint NOT NULL DEFAULT 0,
  RunningNbr nvarchar(20), PaymentType nvarchar(10) NOT NULL DEFAULT '1', pTid nvarchar(10) NOT NULL DEFAULT '0', CheckSum nvarchar(50), ReturnText nvarchar(100) DEFAULT '',
  ReturnCode nvarchar(30) DEFAULT '0', TransactionID nvarchar(50), Processed bit DEFAULT 0, Encrypted bigint DEFAULT 0, regNumber nvarchar(20), startTid datetime, slutTid datetime,
  takstType nvarchar(20), rabatKode nvarchar(20), rabatType nvarchar(20), CreateDate datetime NOT NULL DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE CoinEvents (ID bigint IDENTITY(1,1) PRIMARY KEY, Device_ID bigint NOT NULL, ClientTime datetime NOT NULL, Amount bigint NOT NULL, gebyr100 bigint NOT NULL DEFAULT 0,
  Ptid bigint NOT NULL DEFAULT 0, regNumber nvarchar(20), startTid datetime, slutTid datetime, takstType nvarchar(20), rabatKode nvarchar(20), rabatType nvarchar(20),
  CreateDate datetime DEFAULT getdate())
GO
CREATE TABLE mobilPayment (ID bigint IDENTITY(1,1) PRIMARY KEY, device bigint NOT NULL, OrderID nvarchar(50) NOT NULL, paytime datetime NOT NULL, amount100 bigint NOT NULL,
  parktime bigint NOT NULL DEFAULT 0, mobilStatus bigint NOT NULL DEFAULT 0, processed bit NOT NULL DEFAULT 1, transactionID nvarchar(50) NOT NULL DEFAULT '',
  regNumber nvarchar(20), startTid datetime, slutTid datetime, takstType nvarchar(20), rabatKode nvarchar(20), rabatType nvarchar(20),
  createDate datetime NOT NULL DEFAULT getdate(), updateTime datetime NOT NULL DEFAULT getdate())
GO
CREATE TABLE swippPayment (ID bigint IDENTITY(1,1) PRIMARY KEY, device bigint NOT NULL, OrderID nvarchar(50) NOT NULL, paytime datetime NOT NULL, amount100 bigint NOT NULL,
  parktime bigint NOT NULL DEFAULT 0, swippStatus bigint NOT NULL DEFAULT 0, processed bit NOT NULL DEFAULT 1, transactionID nvarchar(50) NOT NULL DEFAULT '',
  createDate datetime NOT NULL DEFAULT getdate(), updateTime datetime NOT NULL DEFAULT getdate())
GO
CREATE TABLE Incheck (ID bigint IDENTITY(1,1) PRIMARY KEY, DeviceID bigint NOT NULL, CardNbr nvarchar(50) NOT NULL, CardCrypt nvarchar(100) NOT NULL DEFAULT '',
  TransactionTimeStampDT datetime NOT NULL, TransactionTimeStamp nvarchar(30), RunningNbr nvarchar(20) NOT NULL, TransactionID nvarchar(50), Processed bit,
  regnumber nvarchar(20), maxTime datetime, PayTime datetime, ReturnCode nvarchar(30), ReturnText nvarchar(100), aktiveringKode bigint, dobbeltref bigint,
  phoneNr nvarchar(20), phoneStore bit, takstType nvarchar(20), rabatKode nvarchar(20), rabatType nvarchar(20), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE InCheckData (ID bigint IDENTITY(1,1) PRIMARY KEY, GroupID bigint NOT NULL, cardNr nvarchar(100) NOT NULL, runningNbr bigint NOT NULL, InCheckTime datetime NOT NULL,
  outDevice bigint, OutTime datetime, Amount100 bigint)
GO
CREATE TABLE PostPayment (ID bigint IDENTITY(1,1) PRIMARY KEY, DeviceID bigint NOT NULL, Incheck_ID bigint NOT NULL DEFAULT 0, RunningNbr nvarchar(20) NOT NULL DEFAULT '',
  TransactionTimeStampIncheckDT datetime, TransactionTimeStampOutcheckDT datetime, TransactionTimeStampIncheck nvarchar(30), TransactionTimeStampOutcheck nvarchar(30),
  Status nvarchar(30) NOT NULL DEFAULT 'INDE', CardNbr nvarchar(50) NOT NULL DEFAULT '', Amount nvarchar(20), Amount100 bigint, regNumber nvarchar(20),
  rabatKode nvarchar(20), rabatType nvarchar(20), takstType nvarchar(20), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE PostPaymentUpdating (ID bigint IDENTITY(1,1) PRIMARY KEY, KlientHash nvarchar(100), BrugerNavn nvarchar(100), IsUpdating bit NOT NULL DEFAULT 0,
  CreateDate datetime NOT NULL DEFAULT getdate(), UpdateTimeStamp datetime NOT NULL DEFAULT getdate())
GO
CREATE TABLE Pay_Parm (ID bigint IDENTITY(1,1) PRIMARY KEY, F_ID bigint NOT NULL, FromTable nvarchar(50) NOT NULL,
  P1 bigint DEFAULT 0, P2 bigint DEFAULT 0, P3 bigint DEFAULT 0, P4 bigint DEFAULT 0, P5 bigint DEFAULT 0, P6 bigint DEFAULT 0, P7 bigint DEFAULT 0, P8 bigint DEFAULT 0,
  P9 bigint DEFAULT 0, P10 bigint DEFAULT 0, P11 bigint DEFAULT 0, P12 bigint DEFAULT 0, P13 bigint DEFAULT 0, P14 bigint DEFAULT 0, P15 bigint DEFAULT 0, P16 bigint DEFAULT 0,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Pay_Param_Header (ID bigint IDENTITY(1,1) PRIMARY KEY, Param bigint NOT NULL, Header nvarchar(100) NOT NULL, Type nvarchar(20) NOT NULL, paramValue bigint NOT NULL DEFAULT 0)
GO
CREATE TABLE RegNumbers (ID bigint IDENTITY(1,1) PRIMARY KEY, DeviceID bigint NOT NULL, RegNumber nvarchar(20) NOT NULL, InTime datetime NOT NULL, pTime bigint NOT NULL DEFAULT 0,
  CreateDate datetime NOT NULL DEFAULT getdate(), OutTime datetime)
GO
CREATE TABLE Devices (ID bigint IDENTITY(1,1) PRIMARY KEY, CustomerID bigint DEFAULT 0, Group_ID bigint NOT NULL DEFAULT 0, Type nvarchar(20), MajorType nvarchar(20),
  Name nvarchar(100), Address nvarchar(200), LastOnLine datetime, LastKnownIP nvarchar(50), ClientHash nvarchar(100), PingTid int DEFAULT 0, EB bit NOT NULL DEFAULT 0,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE EBOUT (ID bigint IDENTITY(1,1) PRIMARY KEY, ToDeviceID bigint NOT NULL, RunningNbr nvarchar(20) NOT NULL, CreateDate datetime DEFAULT getdate())
GO
CREATE TABLE base_udtjeklog (id bigint IDENTITY(1,1) PRIMARY KEY, username nvarchar(100), klienthash nvarchar(100), incheckId bigint, checkoutDate datetime,
  checkoutAmount int, updatedOk bit NOT NULL DEFAULT 0)
GO
CREATE TABLE TreeViewItems (ID bigint IDENTITY(1,1) PRIMARY KEY, Device_ID bigint, iSort int NOT NULL DEFAULT 0, sName nvarchar(100) NOT NULL, sFullName nvarchar(1000) NOT NULL DEFAULT '',
  bRoot bit NOT NULL DEFAULT 0, dLastModified datetime, iImageIndex int DEFAULT 0, iParentID int DEFAULT 0, iSelectedImageIndex int DEFAULT 0, ImageCordX int DEFAULT 0,
  ImageCordY int DEFAULT 0, ImagePath nvarchar(200), IconPath nvarchar(200), ItemType nvarchar(20), Comment nvarchar(500), Active bit DEFAULT 1,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE AllertsTable (ID bigint IDENTITY(1,1) PRIMARY KEY, mMachinID bigint NOT NULL, mClientTime datetime NOT NULL, mDeviceID bigint NOT NULL, mErrorID bigint NOT NULL,
  mError1 int NOT NULL DEFAULT 1, mErrorOn int NOT NULL DEFAULT 1, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Kode_fejl (ID bigint IDENTITY(1,1) PRIMARY KEY, kode nvarchar(20) NOT NULL, fejl nvarchar(200) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Kode_Enhed (ID bigint IDENTITY(1,1) PRIMARY KEY, kode nvarchar(20) NOT NULL, enhed nvarchar(200) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE VIEW VIEWAllertsWithCodes AS
SELECT a.ID, a.mMachinID AS machinID, ISNULL(t.sName, N'') AS sName, CAST(e.kode AS bigint) AS enhedKode, e.enhed, CAST(f.kode AS bigint) AS fejlKode, f.fejl,
       CAST(a.mError1 AS smallint) AS error1, a.mErrorOn AS errorOn, a.mClientTime AS clientTime, a.CreateDate
FROM AllertsTable a INNER JOIN Kode_fejl f ON a.mErrorID = f.kode INNER JOIN Kode_Enhed e ON a.mDeviceID = e.kode
LEFT OUTER JOIN TreeViewItems t ON t.Device_ID = a.mMachinID
GO
CREATE VIEW VIEWAlarmHaendelse AS
SELECT a.mMachinID, ISNULL(t.sName, N'') AS sName, e.enhed, f.fejl, a.mError1, a.mErrorOn, a.mClientTime, a.UpdateTimeStamp
FROM AllertsTable a INNER JOIN Kode_fejl f ON a.mErrorID = f.kode INNER JOIN Kode_Enhed e ON a.mDeviceID = e.kode
LEFT OUTER JOIN TreeViewItems t ON t.Device_ID = a.mMachinID
GO
CREATE TABLE TommeStatistik (ID bigint IDENTITY(1,1) PRIMARY KEY, Device bigint NOT NULL, TommeNr bigint, TommeTid datetime NOT NULL, coinAmount bigint,
  CreditCardAmount bigint, DebitCardAmount bigint,
  value_DK00100 bigint, count_DK00100 bigint, value_DK00200 bigint, count_DK00200 bigint, value_DK00500 bigint, count_DK00500 bigint,
  value_DK01000 bigint, count_DK01000 bigint, value_DK02000 bigint, count_DK02000 bigint, value_DKtomme bigint, count_DKtomme bigint, value_total bigint)
GO
CREATE TABLE prisCalc (ID bigint IDENTITY(1,1) PRIMARY KEY, pris bigint NOT NULL, tid bigint NOT NULL, type nvarchar(20) NOT NULL)
GO
CREATE TABLE Aktiveringsdata (ID bigint IDENTITY(1,1) PRIMARY KEY, AkKode bigint NOT NULL, Navn nvarchar(100) NOT NULL)
GO
CREATE TABLE Skilte (ID bigint IDENTITY(1,1) PRIMARY KEY, Device bigint NOT NULL, Sign bigint NOT NULL, MaxCount bigint NOT NULL DEFAULT 0, CurCount bigint NOT NULL DEFAULT 0, isOn bit NOT NULL DEFAULT 1)
GO
CREATE TABLE SkiltePeriode (ID bigint IDENTITY(1,1) PRIMARY KEY, Device bigint NOT NULL, Sign bigint NOT NULL, dayofWeek int NOT NULL, start int NOT NULL, slut int NOT NULL,
  niveau int NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Spaerreliste (ID bigint IDENTITY(1,1) PRIMARY KEY, CardNumber nvarchar(50) NOT NULL, CardFirm nvarchar(50) NOT NULL,
  CreateDate datetime NOT NULL DEFAULT getdate(), UpdateTimeStamp datetime NOT NULL DEFAULT getdate())
GO
CREATE TABLE StamdataInifile (ID bigint IDENTITY(1,1) PRIMARY KEY, SectionName nvarchar(100) NOT NULL, KeyName nvarchar(100) NOT NULL, ValueString nvarchar(500) NOT NULL)
GO
CREATE TABLE samkoer (ID bigint IDENTITY(1,1) PRIMARY KEY, Device bigint NOT NULL, start datetime NOT NULL, slut datetime NOT NULL, CreateDate datetime DEFAULT getdate())
GO
CREATE TABLE automatiskUdcheckStop (ID bigint IDENTITY(1,1) PRIMARY KEY, dato date, ugedag nvarchar(20), fra smallint NOT NULL, til smallint NOT NULL, UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Master_INCOMMING (ID bigint IDENTITY(1,1) PRIMARY KEY, Sender bigint NOT NULL, Command nvarchar(200) NOT NULL, [Datetime] nvarchar(30) NOT NULL)
GO
CREATE PROCEDURE SP_Historik @SP_Sender bigint, @SP_FromDate nvarchar(30), @SP_ToDate nvarchar(30) AS
BEGIN
  SELECT Sender, Command, [Datetime] FROM Master_INCOMMING
  WHERE Sender = @SP_Sender AND CONVERT(datetime, [Datetime], 120) BETWEEN CONVERT(datetime, @SP_FromDate, 120) AND CONVERT(datetime, @SP_ToDate, 120)
  ORDER BY ID
END
GO
CREATE TABLE ANPR_doorKode (ID bigint IDENTITY(1,1) PRIMARY KEY, kode nvarchar(20) NOT NULL, expDate datetime NOT NULL, phone nvarchar(20) NOT NULL, base nvarchar(100),
  bruger nvarchar(100), updatetime datetime NOT NULL DEFAULT getdate())
GO
CREATE TABLE BrugerGruppe (ID bigint IDENTITY(1,1) PRIMARY KEY, Navn nvarchar(100) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Bruger (ID bigint IDENTITY(1,1) PRIMARY KEY, BrugerGruppe_ID bigint NOT NULL, Navn nvarchar(100), Funk nvarchar(100), Mobil nvarchar(20),
  Brugernavn nvarchar(100) NOT NULL, Adgangskode nvarchar(100) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE AlarmType (ID bigint IDENTITY(1,1) PRIMARY KEY, Alarm nvarchar(100) NOT NULL, Description nvarchar(500), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE AlarmMobil (ID bigint IDENTITY(1,1) PRIMARY KEY, AlarmType_ID bigint NOT NULL, Bruger_ID bigint NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE VIEW VIEWAlarmTypeMobil AS
SELECT m.ID, m.AlarmType_ID, m.Bruger_ID, t.Alarm FROM AlarmMobil m INNER JOIN AlarmType t ON m.AlarmType_ID = t.ID
GO
CREATE TABLE HardCodedTextSMS (ID bigint IDENTITY(1,1) PRIMARY KEY, HardCodedText nvarchar(500), ShortText nvarchar(100), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Faktura (ID bigint IDENTITY(1,1) PRIMARY KEY, Selskab nvarchar(50), FakturaNavn nvarchar(100), FakturaAdresse nvarchar(200), FakturaPostNrBy nvarchar(100),
  FakturaLand nvarchar(50), DeresReference nvarchar(100), VorReference nvarchar(100), AdmGebyrPct bigint DEFAULT 0, MomsPct bigint DEFAULT 25, EgenNavn nvarchar(100),
  EgenAfdeling nvarchar(100), EgenAdresse nvarchar(200), EgenTelefon nvarchar(50), EgenSENr nvarchar(50), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE FakturaNr (ID bigint IDENTITY(1,1) PRIMARY KEY, FakturaNr bigint NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE FastAutoUdcheck (ID bigint IDENTITY(1,1) PRIMARY KEY, Group_ID bigint NOT NULL, DayOfWeek nvarchar(20) NOT NULL, Tid nvarchar(10) NOT NULL,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Holidays (ID bigint IDENTITY(1,1) PRIMARY KEY, DateOfHoliday datetime NOT NULL, Holiday nvarchar(100), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE FreeDays (ID bigint IDENTITY(1,1) PRIMARY KEY, DateOfFreeDay datetime NOT NULL, Freeday nvarchar(100), Group_ID bigint NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Price (ID bigint IDENTITY(1,1) PRIMARY KEY, GroupID bigint NOT NULL, DayOfWeek nvarchar(20) NOT NULL, FromHour bigint NOT NULL, ToHour bigint NOT NULL, Price bigint NOT NULL,
  FreeMin int NOT NULL DEFAULT 0, FreeMinStart int NOT NULL DEFAULT 0)
GO
CREATE TABLE Pris (ID bigint IDENTITY(1,1) PRIMARY KEY, Group_ID bigint NOT NULL, Pris bigint NOT NULL, Tid bigint NOT NULL, MaxMinuts bigint NOT NULL DEFAULT 0, Sluttid nvarchar(10), freeMinuts bigint NOT NULL DEFAULT 0)
GO
CREATE TABLE TakstTyper (ID bigint IDENTITY(1,1) PRIMARY KEY, Type nvarchar(20) NOT NULL, Tekst nvarchar(100) NOT NULL, AltType nvarchar(20) NOT NULL DEFAULT '')
GO
CREATE TABLE StatistikGruppe (ID bigint IDENTITY(1,1) PRIMARY KEY, Navn nvarchar(100) NOT NULL, PZone nvarchar(50) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE StatistikGruppeDevices (ID bigint IDENTITY(1,1) PRIMARY KEY, StatistikGruppe_ID bigint NOT NULL, Devices_ID bigint NOT NULL, UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE PARK_LEVEL (ID bigint IDENTITY(1,1) PRIMARY KEY, Device_ID bigint NOT NULL, [DateTime] datetime NOT NULL, CountNow bigint DEFAULT 0, CountIn bigint DEFAULT 0,
  CountOut bigint DEFAULT 0, BaseDiff bigint DEFAULT 0, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Devices_Skilte (ID bigint IDENTITY(1,1) PRIMARY KEY, Device_ID bigint NOT NULL, Device_ID_Owner bigint NOT NULL, Skilt bigint NOT NULL DEFAULT 0, Status bigint NOT NULL DEFAULT 0,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE Global_Command (Global_Command_ID bigint IDENTITY(1,1) PRIMARY KEY, [Text] nvarchar(100) NOT NULL, Description nvarchar(500))
GO
-- What the program needs to start: the user groups FormLogin knows, one system administrator, the
-- site's machines and tree, tariff types and the command texts.
INSERT INTO BrugerGruppe (Navn) VALUES (N'System administrator'), (N'Administrator'), (N'Statistik bruger'), (N'Alarm bruger'), (N'Kreditkort bruger'), (N'Drift')
GO
INSERT INTO Bruger (BrugerGruppe_ID, Navn, Funk, Mobil, Brugernavn, Adgangskode) VALUES (1, N'Administrator', N'System administrator', N'', N'admin', N'admin')
GO
INSERT INTO Devices (Group_ID, Type, MajorType, Name, EB) VALUES (1, N'MP104', N'ST608', N'Automat 1', 1), (1, N'MP104', N'ST608', N'Automat 2', 1), (3, N'MP104', N'ST608', N'Automat 3', 1)
GO
INSERT INTO TreeViewItems (Device_ID, iSort, sName, sFullName, bRoot, iParentID, ImageCordX, ImageCordY, ItemType) VALUES
 (NULL, 0, N'LandeVik', N'LandeVik', 1, 0, 0, 0, N'ROOT'),
 (1, 1, N'Automat 1', N'LandeVik\Automat 1', 0, 1, 100, 100, N'MP104'),
 (2, 2, N'Automat 2', N'LandeVik\Automat 2', 0, 1, 300, 100, N'MP104'),
 (3, 3, N'Automat 3', N'LandeVik\Automat 3', 0, 1, 500, 100, N'MP104')
GO
INSERT INTO TakstTyper (Type, Tekst, AltType) VALUES (N'1', N'Normal takst', N''), (N'2', N'Beboer', N'')
GO
INSERT INTO Global_Command ([Text], Description) VALUES (N'CONNECT', N'Forbindelse oprettet'), (N'DISCONNECT', N'Forbindelse afbrudt'),
 (N'STATUS', N'Status'), (N'RESTART_CLIENT', N'Genstart automat'), (N'GET_FILE', N'Hent fil'), (N'DISK_STATUS', N'Diskstatus')
GO
