-- The new year's database objects that the carry-over (DEVIR, ISLEMLER.SequencesYenile, DataLayer.Save) reads and
-- writes besides the copied documents, in their plainest form. Run on the YENI database before the carry-over.
CREATE SEQUENCE [dbo].[ID] AS BIGINT START WITH 1 INCREMENT BY 1
GO
CREATE TABLE [dbo].[SEQUNCES] ([ID] BIGINT NOT NULL PRIMARY KEY, [TABLO] NVARCHAR(50) NULL, [KOD_PC] BIGINT NULL)
GO
CREATE TABLE [dbo].[SEQUNCES_DEGISIKLIK] ([ID] BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY, [KOD_PC] BIGINT NULL, [SEQUNCES] BIGINT NULL,
    [KULLANICI] BIGINT NULL, [ISLEM] INT NULL, [TARIH] DATETIME NULL, [TABLO] NVARCHAR(50) NULL, [ALAN] NVARCHAR(50) NULL)
GO
-- The tables whose ID values SequencesYenile writes into SEQUNCES (RESIM is read by its IDX column).
CREATE TABLE [dbo].[SEQUNCES_YENILEME_TABLOLARI] ([name] NVARCHAR(128) NOT NULL)
GO
