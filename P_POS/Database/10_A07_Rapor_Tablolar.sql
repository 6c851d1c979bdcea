-- Tables of area A7 (Reports and printing): the columns the code names.
-- Order types of a POS receipt (POS_GECICI.POS_SIPARIS_TIPI): the report screen shows their names and asks a right
-- to delete a collection (4) or a payment (5); FinasFrm records these and expenses (6).
CREATE TABLE POS_SIPARIS_TIPI (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(500) NULL
)
GO
INSERT INTO POS_SIPARIS_TIPI (ID, AD) VALUES (4, 'TAHSILAT'), (5, 'ODEME'), (6, 'MASRAF')
GO
-- Report designs (BelgeDizayn): the FastReport design of each report id, in RAPOR_LISTE's report RAPOR_ID.
CREATE TABLE RAPOR_BELGE (
    ID BIGINT NOT NULL PRIMARY KEY,
    DOSYA NVARCHAR(MAX) NULL,
    RAPOR_ID BIGINT NULL,
    FORM NVARCHAR(100) NULL,
    RAPOR BIT NULL,
    AD NVARCHAR(200) NULL
)
GO
CREATE TABLE RAPOR_LISTE (
    ID BIGINT NOT NULL PRIMARY KEY,
    RAPOR_ADI NVARCHAR(200) NULL,
    ACIKLAMA NVARCHAR(500) NULL
)
GO
