-- Ids: every program saves a new row with the id that SEQUENS_VER (central database) or SEQUENS_VER_POS (the
-- shop's own) gives for its table; SEQUNCES records which table each id went to, SEQUNCES_DEGISIKLIK each change
-- (ISLEM 1 insert, 2 update, 3 delete), which the synchronisation and the carry-over (DEVIR, ISLEMLER.SequencesYenile)
-- read. The sequence starts above the ids that SequencesYenile reserves (1 is FIRMASABITLERI) and those of the
-- rows that these scripts seed. A row saved without an id takes the next one: it is its table's ID default.
CREATE SEQUENCE [dbo].[ID] AS BIGINT START WITH 1000 INCREMENT BY 1
GO
-- The shop's own database (P_POS's LOCAL: catalog POS of its config, P_POS of 013's sample) gives its ids from
-- 8000000000000000000 on, as P_POS reads them (BelgeTipi.Rpi, Sabitler.GetBelgeNo: the receipt number on the sale screen).
IF DB_NAME() IN ('POS', 'P_POS') ALTER SEQUENCE [dbo].[ID] RESTART WITH 8000000000000001000
GO
CREATE TABLE [dbo].[SEQUNCES] ([ID] BIGINT NOT NULL PRIMARY KEY, [TABLO] NVARCHAR(50) NULL, [KOD_PC] BIGINT NULL)
GO
CREATE TABLE [dbo].[SEQUNCES_DEGISIKLIK] ([ID] BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY, [KOD_PC] BIGINT NULL, [SEQUNCES] BIGINT NULL,
    [KULLANICI] BIGINT NULL, [ISLEM] INT NULL, [TARIH] DATETIME NULL DEFAULT GETDATE(), [TABLO] NVARCHAR(50) NULL, [ALAN] NVARCHAR(50) NULL)
GO
-- The tables whose ID values SequencesYenile writes into SEQUNCES (RESIM is read by its IDX column).
CREATE TABLE [dbo].[SEQUNCES_YENILEME_TABLOLARI] ([name] NVARCHAR(128) NOT NULL)
GO
-- The next id for a row of @TABLO saved by PC or user @KOD_PC, recorded in SEQUNCES.
CREATE PROCEDURE SEQUENS_VER @TABLO NVARCHAR(50), @KOD_PC BIGINT = 0
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @ID BIGINT = NEXT VALUE FOR [dbo].[ID]
    INSERT INTO SEQUNCES (ID, TABLO, KOD_PC) VALUES (@ID, @TABLO, @KOD_PC)
    SELECT @ID AS ID
END
GO
-- The same for the shop's own database (P_POS's LOCAL).
CREATE PROCEDURE SEQUENS_VER_POS @TABLO NVARCHAR(50), @KOD_PC BIGINT = 0
AS
BEGIN
    SET NOCOUNT ON
    EXEC SEQUENS_VER @TABLO, @KOD_PC
END
GO
