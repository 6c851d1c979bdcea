-- Tables of area A8 (Callers (caller id)): the columns the code names.
-- One row per call: ComingCall inserts KARTID (the customer's id, 0 when unknown), the number, KART (the shown name) and
-- DURUM (0 waiting, 1 handled); the id and the time come from the table.
CREATE TABLE POS_ARAYAN (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    DURUM INT NULL,
    KART NVARCHAR(500) NULL,
    KARTID BIGINT NULL,
    TARIH DATETIME NULL DEFAULT GETDATE(),
    TELEFON NVARCHAR(500) NULL,
    YS_MessageId NVARCHAR(500) NULL
)
GO
-- The numbers the switchboard (T-Santral) reports, read one at a time by GET_T_SANTRAL; AnaFrm polls it only when this
-- table exists.
CREATE TABLE TELSAM (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    TELEFON NVARCHAR(50) NULL,
    TARIH DATETIME NULL DEFAULT GETDATE(),
    OKUNDU BIT NOT NULL DEFAULT 0
)
GO
