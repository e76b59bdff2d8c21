-- The database the program expects (SQL Server dialect): database RabotnoVremePrirezo.
-- Batches are separated by GO lines.

CREATE TABLE dFirmi (
    firKluc int NOT NULL PRIMARY KEY,
    firIme nvarchar(100) NOT NULL
)
GO
CREATE TABLE dDelEdinica (
    ediKluc int NOT NULL PRIMARY KEY,
    ediOpis nvarchar(100) NOT NULL
)
GO
CREATE TABLE dLokacii (
    lokKluc int NOT NULL PRIMARY KEY,
    lokIme nvarchar(100) NOT NULL,
    lokStatus int NOT NULL DEFAULT 1,
    lokUserAdm int NULL,
    lokUserData datetime NULL,
    lokFirma int NULL
)
GO
CREATE TABLE dKorisnici (
    korKluc int NOT NULL PRIMARY KEY,
    korIme nvarchar(50) NOT NULL,
    korPrezime nvarchar(50) NOT NULL,
    korUser nvarchar(50) NOT NULL,
    korLozinka nvarchar(50) NOT NULL,
    korEmail nvarchar(100) NOT NULL DEFAULT '',
    korPrivilegii int NOT NULL DEFAULT 1,
    korStatus int NOT NULL DEFAULT 1,
    korFirma int NOT NULL DEFAULT 1,
    korSektor int NOT NULL DEFAULT 1,
    korDelEdinica int NOT NULL DEFAULT 0
)
GO
CREATE TABLE dAktivnosti (
    aktKluc int NOT NULL PRIMARY KEY,
    aktSifra int NOT NULL,
    aktIme nvarchar(100) NOT NULL,
    aktStatus int NOT NULL DEFAULT 1,
    aktUserAdm int NULL,
    aktUserData datetime NULL,
    aktFirma int NULL
)
GO
CREATE TABLE dProekti (
    proKluc int NOT NULL PRIMARY KEY,
    proSifra nvarchar(20) NOT NULL,
    proIme nvarchar(100) NOT NULL,
    proStatus int NOT NULL DEFAULT 1,
    proUserAdm int NULL,
    proUserData datetime NULL,
    proFirma int NULL
)
GO
CREATE TABLE dPrivDelEdinici (
    preKluc int NOT NULL,
    preDosie int NOT NULL,
    preLokacija int NOT NULL,
    PRIMARY KEY (preDosie, preKluc)
)
GO
CREATE TABLE dPrivLokacii (
    prlKluc int NOT NULL,
    prlDosie int NOT NULL,
    prlLokacija int NOT NULL,
    PRIMARY KEY (prlDosie, prlKluc)
)
GO
CREATE TABLE dRabVreme (
    vreKluc int NOT NULL,
    vreDosie int NOT NULL,
    vreData date NOT NULL,
    vreDataOd datetime NOT NULL,
    vreDataDo datetime NOT NULL,
    vreCas int NOT NULL,
    vreMin int NOT NULL,
    vreAktivnost int NOT NULL,
    vreProekt int NOT NULL,
    vreLokacija int NOT NULL,
    vreOpis nvarchar(500) NOT NULL DEFAULT '',
    vreOdobreno int NOT NULL DEFAULT 0,
    PRIMARY KEY (vreDosie, vreData, vreKluc)
)
GO
CREATE TABLE dMesecna (
    mesKluc int NOT NULL,
    mesMesec int NOT NULL,
    mesGodina int NOT NULL,
    mesDen1 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen2 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen3 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen4 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen5 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen6 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen7 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen8 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen9 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen10 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen11 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen12 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen13 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen14 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen15 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen16 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen17 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen18 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen19 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen20 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen21 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen22 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen23 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen24 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen25 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen26 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen27 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen28 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen29 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen30 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesDen31 nvarchar(10) NOT NULL DEFAULT '00:00',
    mesVkupno nvarchar(10) NOT NULL DEFAULT '00:00',
    mesPreku nvarchar(10) NOT NULL DEFAULT '00:00',
    mesPauza nvarchar(10) NOT NULL DEFAULT '00:00',
    mesRR nvarchar(10) NOT NULL DEFAULT '00:00',
    mesGO nvarchar(10) NOT NULL DEFAULT '00:00',
    mesPraznik nvarchar(10) NOT NULL DEFAULT '00:00',
    mesSD nvarchar(10) NOT NULL DEFAULT '00:00',
    mesBol nvarchar(10) NOT NULL DEFAULT '00:00',
    mesOstOt nvarchar(10) NOT NULL DEFAULT '00:00',
    PRIMARY KEY (mesKluc, mesMesec, mesGodina)
)
GO
CREATE TABLE dPrintSQL (
    printKluc int NULL,
    printTxt1 nvarchar(200) NULL,
    printTxt2 nvarchar(200) NULL,
    printTxt3 nvarchar(200) NULL,
    printTxt4 nvarchar(200) NULL,
    printTxt5 nvarchar(200) NULL,
    printTxt6 nvarchar(200) NULL,
    printTxt7 nvarchar(200) NULL,
    printTxt8 nvarchar(200) NULL,
    PrintData1 datetime NULL,
    PrintData2 datetime NULL,
    PrintData3 datetime NULL,
    PrintData4 datetime NULL,
    PrintData5 datetime NULL,
    PrintDec1 decimal(18, 2) NULL,
    PrintDec2 decimal(18, 2) NULL,
    PrintText1 nvarchar(500) NULL,
    PrintText2 nvarchar(500) NULL,
    PrintText3 nvarchar(500) NULL,
    PrintText4 nvarchar(500) NULL
)
GO
CREATE PROCEDURE Login @username nvarchar(50), @password nvarchar(50)
AS
SELECT korKluc FROM dKorisnici WHERE korUser = @username AND korLozinka = @password
GO

-- Seed rows: the firm, the key-0 rows that the combos offer as "all", the activities whose codes the
-- monthly review counts, and the super-administrator, whose initial password 1234 is changed at the
-- first login.
INSERT INTO dFirmi (firKluc, firIme) VALUES (1, N'Фирма');
INSERT INTO dDelEdinica (ediKluc, ediOpis) VALUES (1, N'Администрација');
INSERT INTO dLokacii (lokKluc, lokIme, lokStatus) VALUES (0, N'Сите локации', 1);
INSERT INTO dLokacii (lokKluc, lokIme, lokStatus) VALUES (1, N'Централа', 1);
INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (0, N'0', N'Сите проекти', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (0, 0, N'Сите активности', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (1000, 1000, N'Редовна работа', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (2000, 2000, N'Пауза', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (5100, 5100, N'Годишен одмор', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (5200, 5200, N'Боледување', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (5300, 5300, N'Празник', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (5400, 5400, N'Слободен ден', 1);
INSERT INTO dAktivnosti (aktKluc, aktSifra, aktIme, aktStatus) VALUES (5500, 5500, N'Останато отсуство', 1);
INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (0, N'Сите', N'вработени', N'', N'', 0, 1, 1, 0);
INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (1, N'Администратор', N'Систем', N'admin', N'1234', 4, 1, 1, 1);
GO
