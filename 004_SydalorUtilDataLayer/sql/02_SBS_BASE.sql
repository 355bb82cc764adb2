-- "SBS BASE": the central database: installations and their customer database, menus and rights,
-- card prefixes and card companies.
CREATE LOGIN [<DB_USER>] WITH PASSWORD = '<DB_PASSWORD>'
GO
CREATE LOGIN [<db-user>] WITH PASSWORD = '<db-password>'
GO
CREATE LOGIN [USER_PLACEHOLDER] WITH PASSWORD = 'PASSWORD_PLACEHOLDER'
GO
CREATE LOGIN [YOUR_USER_ID] WITH PASSWORD = 'YOUR_PASSWORD'
GO
CREATE LOGIN [landevik] WITH PASSWORD = 'landevik'
GO
CREATE DATABASE [SBS BASE]
GO
USE [SBS BASE]
GO
CREATE TABLE DataBaseAdgang (
  ID bigint IDENTITY(1,1) PRIMARY KEY, KlientHash nvarchar(100) NOT NULL, InitialKey nvarchar(100) NOT NULL,
  DatabaseKode_ID bigint NOT NULL, SBS_MASTER_IP nvarchar(100), SBS_PORTNR nvarchar(10),
  DB_DATASOURCE nvarchar(100), DB_INITIALCATALOG nvarchar(100), DB_BRUGERNAVN nvarchar(100), DB_ADGANGSKODE nvarchar(100),
  MasterType nvarchar(20), InUse bit DEFAULT 1, hasData bit DEFAULT 1, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE VIEW VIEWDataBaseAdgangNy AS
SELECT a.ID, a.KlientHash, k.DatabaseNavn, a.SBS_MASTER_IP, a.SBS_PORTNR, a.DB_BRUGERNAVN, a.DB_INITIALCATALOG, a.DB_ADGANGSKODE,
       a.DB_DATASOURCE, a.InitialKey, a.MasterType, a.InUse, a.hasData
FROM DataBaseAdgang a INNER JOIN [DALTETEC BASE].dbo.DatabaseKode k ON a.DatabaseKode_ID = k.ID
GO
CREATE TABLE Menu (ID bigint IDENTITY(1,1) PRIMARY KEY, Menu nvarchar(100) NOT NULL, CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE MenuPunkt (ID bigint IDENTITY(1,1) PRIMARY KEY, MenuID bigint NOT NULL, MenuTekst nvarchar(100) NOT NULL, HlpTekst nvarchar(2000) NOT NULL DEFAULT '',
  Modul_ID bigint DEFAULT 0, AnvendesAfSystem_ID bigint DEFAULT 0, Type nvarchar(100), CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE TABLE BaseMenuPunktAdgang (ID bigint IDENTITY(1,1) PRIMARY KEY, Base_KlientHash nvarchar(100) NOT NULL, MenuPunkt_ID bigint NOT NULL)
GO
CREATE TABLE BrugerMenuPunktAdgang (ID bigint IDENTITY(1,1) PRIMARY KEY, INITIALCATALOG nvarchar(100) NOT NULL, Bruger_ID bigint NOT NULL, MenuPunkt_ID bigint NOT NULL,
  CreateDate datetime DEFAULT getdate(), UpdateTimeStamp datetime DEFAULT getdate())
GO
CREATE VIEW VIEWBrugerMenuPunktAdgang AS
SELECT b.ID, b.INITIALCATALOG, b.Bruger_ID, b.MenuPunkt_ID, p.MenuTekst, p.MenuID AS Menu_ID, m.Menu, b.CreateDate, b.UpdateTimeStamp
FROM BrugerMenuPunktAdgang b INNER JOIN MenuPunkt p ON b.MenuPunkt_ID = p.ID INNER JOIN Menu m ON p.MenuID = m.ID
GO
CREATE VIEW VIEWBaseMenuPunktAdgang AS
SELECT b.Base_KlientHash AS KlientHash, p.MenuID AS Menu_ID, m.Menu, b.MenuPunkt_ID, p.MenuTekst
FROM BaseMenuPunktAdgang b INNER JOIN MenuPunkt p ON b.MenuPunkt_ID = p.ID INNER JOIN Menu m ON p.MenuID = m.ID
GO
CREATE TABLE Prefix (ID bigint IDENTITY(1,1) PRIMARY KEY, StoreName nvarchar(50) NOT NULL, FullName nvarchar(100) NOT NULL,
  PrefixMin nvarchar(20) NOT NULL, PrefixMax nvarchar(20) NOT NULL, IsPSAM bit NOT NULL)
GO
CREATE TABLE CardFirm (ID bigint IDENTITY(1,1) PRIMARY KEY, CardFirmNo bigint NOT NULL, Name nvarchar(100) NOT NULL, Type nvarchar(20) NOT NULL, sort int NOT NULL DEFAULT 0, Tekst nvarchar(100) NOT NULL DEFAULT '')
GO
CREATE TABLE Visningsrettigheder (ID bigint IDENTITY(1,1) PRIMARY KEY, databaseID bigint NOT NULL, INITIALCATALOG nvarchar(100) NOT NULL,
  OreInAmount bit NOT NULL DEFAULT 0, gebyrOnCard bit NOT NULL DEFAULT 0, RegNrWithInchk bit NOT NULL DEFAULT 0, InchkRegnrFromCoin bit NOT NULL DEFAULT 0,
  aktKode bit NOT NULL DEFAULT 0, aktKodeMaxAmount bit NOT NULL DEFAULT 0, gebyrOnCoin bit NOT NULL DEFAULT 0, alleTransaktionerPtid bit NOT NULL DEFAULT 0,
  multiTakst bit NOT NULL DEFAULT 0, hasMobilPay bit NOT NULL DEFAULT 0, hasSwipp bit NOT NULL DEFAULT 0, rabatkode bit NOT NULL DEFAULT 0, phone bit NOT NULL DEFAULT 0)
GO
-- The installation this machine runs as; its customer database and SBS master are on this machine.
INSERT INTO DataBaseAdgang (KlientHash, InitialKey, DatabaseKode_ID, SBS_MASTER_IP, SBS_PORTNR, DB_DATASOURCE, DB_INITIALCATALOG, DB_BRUGERNAVN, DB_ADGANGSKODE, MasterType)
VALUES (N'LANDEVIK-DEMO', N'1234', 1, N'127.0.0.1', N'2000', N'127.0.0.1', N'LANDEVIK_KUNDE', N'landevik', N'landevik', N'PSAM')
GO
INSERT INTO Visningsrettigheder (databaseID, INITIALCATALOG, OreInAmount, gebyrOnCard, RegNrWithInchk, gebyrOnCoin, hasMobilPay, rabatkode)
VALUES (1, N'LANDEVIK_KUNDE', 1, 1, 1, 1, 1, 1)
GO
INSERT INTO Prefix (StoreName, FullName, PrefixMin, PrefixMax, IsPSAM) VALUES
 (N'VISA', N'Visa', N'4', N'4', 1), (N'DANKORT_VISA', N'Visa/Dankort', N'4571', N'4571', 1), (N'MASTERCARD_EUROCARD', N'MasterCard', N'51', N'55', 1),
 (N'DANKORT', N'Dankort', N'5019', N'5019', 1), (N'MAESTRO', N'Maestro', N'50', N'69', 1), (N'AMERICAN_EXPRESS', N'American Express', N'34', N'37', 1),
 (N'OK', N'OK benzinkort', N'707126', N'707126', 0), (N'Q8', N'Q8 benzinkort', N'740580', N'740580', 0),
 (N'HYDRO_TEXACO', N'Hydro/Texaco benzinkort', N'704102', N'704102', 0), (N'METAX', N'Metax benzinkort', N'600417', N'600417', 0)
GO
INSERT INTO CardFirm (CardFirmNo, Name, Type, sort, Tekst) VALUES
 (4, N'VISA', N'kredit', 1, N'Visa'), (5, N'MASTERCARD', N'kredit', 2, N'MasterCard'), (4571, N'DANKORT', N'kredit', 3, N'Visa/Dankort'),
 (707126, N'OK', N'benzin', 4, N'OK'), (740580, N'Q8', N'benzin', 5, N'Q8'), (704102, N'Hydro_Texaco', N'benzin', 6, N'Hydro/Texaco'), (600417, N'METAX', N'benzin', 7, N'Metax')
GO
-- The menus of the main window: one Menu per header, one MenuPunkt per item; the installation has them all
-- and the seeded user has the right to them all.
INSERT INTO Menu (Menu) VALUES (N'Statistik'), (N'Kommando'), (N'KreditKort'), (N'Administration'), (N'Dokumentation'), (N'Udcheckning')
GO
INSERT INTO MenuPunkt (MenuID, MenuTekst, HlpTekst) VALUES
 (1, N'Kreditkort transaktioner', N'Omsætning pr. automat for kreditkort i en periode.'),
 (1, N'Debitkort transaktioner', N'Omsætning pr. automat for debitkort.'),
 (1, N'Mønt transaktioner', N'Omsætning pr. automat i mønt.'),
 (1, N'Gebyr transaktioner', N'Gebyrer pr. automat.'),
 (1, N'MobilePay transaktioner', N'Omsætning med MobilePay.'),
 (1, N'Swipp transaktioner', N'Omsætning med Swipp.'),
 (1, N'Alle transaktioner', N'Alle transaktioner med parkeringstid.'),
 (1, N'Gebyr detaljer', N'Transaktioner med gebyr.'),
 (1, N'Dagsomsætning', N'Omsætningen dag for dag.'),
 (1, N'Korttyper', N'Statistik pr. korttype.'),
 (1, N'Tidsinterval', N'Statistik pr. tidsinterval.'),
 (1, N'Tidsinterval antal', N'Antal betalinger pr. tidsinterval.'),
 (1, N'Licensparkering', N'Statistik for licensparkering.'),
 (1, N'Aktiveringsstatistik', N'Indcheckninger mod betalt maks. tid.'),
 (1, N'VareStatistik', N'Statistik pr. vare.'),
 (1, N'Periodestatistik', N'Statistik pr. statistikgruppe og uge.'),
 (1, N'Belægning', N'Antal parkerede biler pr. interval.'),
 (1, N'Tømmestatistik', N'Tømninger af møntboksen.'),
 (1, N'Parkeringstid mønt', N'Parkeringstid købt med mønt.'),
 (1, N'Trafikinformation statistik', N'Tællinger fra P-skiltene.'),
 (1, N'Alarmstatistik', N'Alarmer i en periode.'),
 (2, N'Status automater', N'Hardwarestatus for de valgte automater.'),
 (2, N'Møntstatus', N'Indholdet af møntboksen.'),
 (2, N'Diskstatus', N'Diskplads på automaterne.'),
 (2, N'Genstart automat', N'Genstart programmet eller automaten.'),
 (2, N'Trafikinformation skilte', N'P-skiltenes tal og tilstand.'),
 (2, N'Kommunikation', N'Pakker til og fra SBS DataKomm.'),
 (2, N'Historik', N'Kommandoer modtaget af masteren.'),
 (3, N'Afregning benzinkort', N'Afregningsfiler og fakturaer til benzinselskaberne.'),
 (3, N'Spærreliste', N'Spærrede benzinkort.'),
 (3, N'Forudbetalte kort', N'Forudbetalte kort.'),
 (3, N'MobilePay', N'MobilePay betalinger.'),
 (3, N'Indstillinger benzinkort', N'Filindstillinger pr. benzinselskab.'),
 (3, N'Indstillinger faktura', N'Fakturaadresser, moms og gebyr.'),
 (3, N'Fakturanummer', N'Næste fakturanummer.'),
 (4, N'Brugere', N'Opret, ret og slet brugere.'),
 (4, N'Brugerrettigheder', N'Brugernes adgang til menupunkterne.'),
 (4, N'SMS alarmer', N'Alarmer der sendes som SMS.'),
 (4, N'SMS tekster', N'Tekster til SMS alarmer.'),
 (4, N'SMS døråben', N'Send en dørkode som SMS.'),
 (4, N'Kvittering', N'Kvitteringens udseende.'),
 (4, N'Gratis dage', N'Dage uden betaling.'),
 (4, N'Fast automatisk udcheckning', N'Faste tider for automatisk udcheckning.'),
 (4, N'Stop automatisk udcheckning', N'Dage og tider uden automatisk udcheckning.'),
 (4, N'Indstillinger', N'Programmets indstillinger.'),
 (4, N'Ini indstillinger', N'Indstillinger i inifile.ini.'),
 (5, N'Hændelseslog', N'Alle hændelser på automaterne.'),
 (5, N'Alarmer', N'Aktuelle alarmer.'),
 (5, N'Sydalor hændelser', N'Alarmhændelser i en periode.'),
 (5, N'Om', N'Version og ændringer.'),
 (6, N'Indcheckede', N'Indcheckede biler.'),
 (6, N'Dobbelt indcheck', N'Biler indchecket to gange.'),
 (6, N'Søg indcheck', N'Søg en indcheckning.'),
 (6, N'Udcheckning', N'Udcheck en bil manuelt.'),
 (6, N'Bagudbetaling', N'Indcheckninger og deres betaling.')
GO
INSERT INTO BaseMenuPunktAdgang (Base_KlientHash, MenuPunkt_ID) SELECT N'LANDEVIK-DEMO', ID FROM MenuPunkt
GO
INSERT INTO BrugerMenuPunktAdgang (INITIALCATALOG, Bruger_ID, MenuPunkt_ID) SELECT N'LANDEVIK_KUNDE', 1, ID FROM MenuPunkt
GO
