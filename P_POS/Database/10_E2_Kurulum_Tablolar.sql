-- Tables the setup tool (ErpKurulumArac) reads that no P_POS area holds.

-- The ERP's users; the price-list copy logs its changes under the first one when no user is chosen.
CREATE TABLE KULLANICI_BILGILERI (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL
)
GO
