-- Tables of area A5 (Package service and delivery platforms): the columns the code names.
-- The state of each integration (POS_ENTEGRASYON.Id) as the platform last reported it, and its platform (EntFirma).
CREATE TABLE Pos_Ent_Firma (
    ID BIGINT NOT NULL PRIMARY KEY,
    Status INT NULL,
    FK_Ent_Firma BIGINT NULL
)
GO
-- The platforms' products (ID_X on the platform ENT_NAME, store MAGAZA) and the barcode of the product they are sold as.
CREATE TABLE Pos_Ent_Products (
    ID BIGINT NOT NULL PRIMARY KEY,
    DESCRIPTION NVARCHAR(500) NULL,
    ID_X NVARCHAR(500) NULL,
    ENT_NAME NVARCHAR(500) NULL,
    MAGAZA NVARCHAR(500) NULL,
    NAME NVARCHAR(500) NULL,
    PRICE DECIMAL(18,4) NULL,
    BARKOD NVARCHAR(50) NULL
)
GO
-- The states of a delivery order (POS_GECICI.POS_PAKET_DURUMU) and the names the package screen shows.
CREATE TABLE POS_PAKET_DURUMU (
    ID INT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL
)
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (1, 'Bekliyor')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (2, 'Alındı')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (3, 'Hazırlandı')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (4, 'Yolda')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (5, 'Kapandı')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (6, 'İptal')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (7, 'Paketci tesimatı gerçekleştirdi')
GO
INSERT INTO POS_PAKET_DURUMU (ID, AD) VALUES (8, 'Kurye çağrıldı')
GO
-- Code series of documents per document type and PC (KOD_BELGE_VER; type 26 numbers new customers).
CREATE TABLE KOD_BELGE (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    FIS_TURU INT NOT NULL,
    PC_ID BIGINT NULL,
    SERI NVARCHAR(50) NULL,
    ILK_NO NVARCHAR(50) NULL
)
GO
