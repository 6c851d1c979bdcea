-- Area A9: settings, devices, cash registers and bank POS (AyarlarFrm, CihazTanimi, GenericCashRegister and its
-- mapper, the AzerNba driver's callbacks, the mobile-payment helpers).

-- The label designs AyarlarFrm offers for labels of prices changed by the synchronisation (ESZAMANLAMA_ETIKET_TXT).
CREATE PROCEDURE POS_YAZILACAK_ETIKET_ADI
AS
BEGIN
    SELECT ID, AD FROM RAPOR_BELGE WHERE FORM = N'ETIKET' ORDER BY AD
END
GO

-- The meal-voucher companies (customers with a card acquirer code) CihazTanimi ticks as loaded on the register.
CREATE PROCEDURE POS_YEMEK_CEKLERI
AS
BEGIN
    SELECT ID, AD FROM CARI WHERE LTRIM(RTRIM(ISNULL(BANAK_AQ, N''))) <> N'' ORDER BY AD
END
GO

-- The account of a meal payment the register reports without one (GenericCashRegister): the first voucher company
-- loaded on the register.
CREATE PROCEDURE YemekCekiCarisi
AS
BEGIN
    SELECT TOP 1 ID AS Id, AD AS Ad FROM CARI WHERE YAZARKASADA_YUKLU = 1 ORDER BY ID
END
GO

-- The customer name of a tax or identity number (UtilitiyMobileManage).
CREATE PROCEDURE CARI_AD_FROM_VERGI_NO @VERGI_NO NVARCHAR(20)
AS
BEGIN
    SELECT TOP 1 AD FROM CARI
    WHERE LTRIM(RTRIM(@VERGI_NO)) <> N'' AND (VERGI_NUMARASI = @VERGI_NO OR KIMLIK_NO = @VERGI_NO)
    ORDER BY ID
END
GO

-- The same from the registered e-invoice users' list.
CREATE PROCEDURE CARI_AD_FROM_VERGI_NO_EB @VERGI_NO NVARCHAR(20)
AS
BEGIN
    SELECT TOP 1 NAME FROM EFATURA_KULLANICI_LISTESI
    WHERE LTRIM(RTRIM(@VERGI_NO)) <> N'' AND TAXID_PERSONELID = @VERGI_NO
END
GO

-- The register's VAT departments (MapperPosSatirToCashRegister.MapSetting).
CREATE PROCEDURE GENERIC_CASH_REGISTER_VAT
AS
BEGIN
    SELECT KASA_DEPARTMAN_NO AS Id, AD AS Name, KDV_PAREKENDE AS VatRate, CAST(1 AS BIT) AS IsUsed
    FROM STOK_VERGI WHERE KASA_DEPARTMAN_NO IS NOT NULL ORDER BY KASA_DEPARTMAN_NO
END
GO

-- The receipt header lines of a PC's register: the non-empty B1 to B9 of its PC_AD row, in order.
CREATE PROCEDURE GENERIC_CASH_REGISTER_HEADER @PC_ID BIGINT
AS
BEGIN
    SELECT SATIR FROM (
        SELECT 1 AS SIRA, B1 AS SATIR FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 2, B2 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 3, B3 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 4, B4 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 5, B5 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 6, B6 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 7, B7 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 8, B8 FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 9, B9 FROM PC_AD WHERE ID = @PC_ID) AS B
    WHERE LTRIM(RTRIM(ISNULL(SATIR, N''))) <> N''
    ORDER BY SIRA
END
GO

-- The footer lines: AB1 and AB2 of the PC's row.
CREATE PROCEDURE GENERIC_CASH_REGISTER_FOOTER @PC_ID BIGINT
AS
BEGIN
    SELECT SATIR FROM (
        SELECT 1 AS SIRA, AB1 AS SATIR FROM PC_AD WHERE ID = @PC_ID UNION ALL
        SELECT 2, AB2 FROM PC_AD WHERE ID = @PC_ID) AS B
    WHERE LTRIM(RTRIM(ISNULL(SATIR, N''))) <> N''
    ORDER BY SIRA
END
GO

-- A row when the receipt was already written to the register (GenericCashRegister marks it KASA_LOG = 1).
CREATE PROCEDURE NAKIT_FIS_YAZILDI_MI @ID BIGINT
AS
BEGIN
    SELECT ID FROM POS_GECICI WHERE ID = @ID AND KASA_LOG = 1
END
GO

-- The document number and address the register gave for a receipt (GenericCashRegister.SaveRefNumber).
CREATE PROCEDURE SAVE_REF_NUMBER_TEXT @DOC NVARCHAR(500), @URL NVARCHAR(500), @ID BIGINT, @PC BIGINT
AS
BEGIN
    UPDATE POS_GECICI SET REFNUMBER_TEXT = @DOC, URL = @URL WHERE ID = @ID AND PC_ID = @PC
END
GO

-- The e-invoice unit code (C62, KGM ...) of a barcode's unit.
CREATE PROCEDURE POS_GET_EFATURA_BIRIM_FROM_BARKOD @BARKOD NVARCHAR(50)
AS
BEGIN
    SELECT TOP 1 E.KOD
    FROM STOK_BARKOD AS B
    INNER JOIN STOK_STOK_BIRIM AS SB ON SB.ID = B.STOK_STOK_BIRIM
    INNER JOIN STOK_BIRIM AS U ON U.ID = SB.STOK_BIRIM
    INNER JOIN FK_STOK_BRIM_EFATURA AS E ON E.ID = U.FK_STOK_BRIM_EFATURA
    WHERE B.BARKOD = @BARKOD
END
GO

-- The VAT exemption code of a product (register of the 507 family).
CREATE PROCEDURE VERGI_MUAFIYET_KODU_507 @ID BIGINT
AS
BEGIN
    SELECT VERGI_MUAFIYET_KODU FROM STOK WHERE ID = @ID
END
GO

-- The bank reference (RRN) of an earlier receipt, from the approved bank answer stored in AZER_BANK (AzerNba).
CREATE PROCEDURE RRN @ID BIGINT
AS
BEGIN
    DECLARE @CEVAP NVARCHAR(4000) = (SELECT AZER_BANK FROM POS_GECICI WHERE ID = @ID)
    DECLARE @BAS INT = CHARINDEX(N'"RRN":"', ISNULL(@CEVAP, N''))
    IF @BAS = 0
        SELECT N'' AS RRN
    ELSE
    BEGIN
        SET @BAS = @BAS + 7
        SELECT SUBSTRING(@CEVAP, @BAS, CHARINDEX(N'"', @CEVAP, @BAS) - @BAS) AS RRN
    END
END
GO

-- The Z report that took in an earlier receipt; 0 while its day is still open (AzerNba voids it then, else refunds).
CREATE PROCEDURE ZNUM @ID BIGINT
AS
BEGIN
    SELECT CAST(ISNULL(Z_NO, 0) AS NVARCHAR(20)) AS Z_NO FROM POS_GECICI WHERE ID = @ID
END
GO

-- Card payments the mobile terminal took that are not booked yet (Pelnovan509Tahsilat): what is still owed on
-- each receipt.
CREATE PROCEDURE TAH_BEKLEYEN_TAHSILATLAR
AS
BEGIN
    SELECT P.ID, P.KULLANICI, P.POS_GECICI, P.TUTAR, P.ACQUIRERID,
           ISNULL(G.TUTAR, 0) - ISNULL(G.ODENEN_TUTAR, 0) AS ODENECEK,
           P.VERGI_NUMRASI, P.VERGI_DAIRESI, P.MUSTERI_AD, P.EMAIL, P.ADRES
    FROM PAY_12 AS P INNER JOIN POS_GECICI AS G ON G.ID = P.POS_GECICI
    WHERE ISNULL(P.ISLENDI, 0) = 0
    ORDER BY P.ID
END
GO
