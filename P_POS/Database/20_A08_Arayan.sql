-- Procedures of area A8 (Callers (caller id)).

-- The next number the switchboard reported and nobody has read yet, marked read (AnaFrm's T-Santral timer).
CREATE PROCEDURE GET_T_SANTRAL
AS
BEGIN
    DECLARE @ID BIGINT, @TELEFON NVARCHAR(50)
    SELECT TOP 1 @ID = ID, @TELEFON = TELEFON FROM TELSAM WHERE OKUNDU = 0 ORDER BY ID
    IF @ID IS NOT NULL
        UPDATE TELSAM SET OKUNDU = 1 WHERE ID = @ID
    SELECT ISNULL(@TELEFON, '')
END
GO

-- The customers with an address at this phone number, one row per address (ComingCall.Bul, AramaFrm). The number comes
-- formatted, e.g. (532)111-2233; its last ten digits are compared with those of the address's phones.
CREATE PROCEDURE POS_TELEFONDAN_ARA @TELEFON NVARCHAR(50)
AS
BEGIN
    DECLARE @NUMARA NVARCHAR(50) = RIGHT(REPLACE(REPLACE(REPLACE(REPLACE(@TELEFON, ' ', ''), '(', ''), ')', ''), '-', ''), 10)
    SELECT C.ID, C.AD, ISNULL(A.AD, '') AS ADRES_AD, ISNULL(A.ADRES, '') AS ADRES, ISNULL(I.AD, '') AS ILILCE, A.ID AS ADRES_ID,
           ISNULL(G.AD, '') AS CARI_GRUP
    FROM CARI_ADRES A
    INNER JOIN CARI C ON C.ID = A.CARI
    LEFT JOIN ILILCE I ON I.ID = A.ILILCE
    LEFT JOIN CARI_GRUP G ON G.ID = C.CARI_GRUP
    WHERE @NUMARA <> '' AND ISNULL(C.AKTIF, 1) = 1 AND ISNULL(A.AKTIF, 1) = 1
      AND @NUMARA IN (RIGHT(REPLACE(REPLACE(REPLACE(REPLACE(A.TELEFON, ' ', ''), '(', ''), ')', ''), '-', ''), 10),
                      RIGHT(REPLACE(REPLACE(REPLACE(REPLACE(A.TELEFON_CEP, ' ', ''), '(', ''), ')', ''), '-', ''), 10),
                      RIGHT(REPLACE(REPLACE(REPLACE(REPLACE(A.TELEFON_SMS, ' ', ''), '(', ''), ')', ''), '-', ''), 10))
    ORDER BY ISNULL(A.VARSAYILAN, 0) DESC, A.ID
END
GO

-- The customer's open delivery order: its status, the minutes since it was taken, the courier (ComingCall).
CREATE PROCEDURE POS_ARAMA_PAKET_DURUMU @CARI BIGINT
AS
BEGIN
    SELECT TOP 1 G.ID, DATEDIFF(MINUTE, G.TARIH, GETDATE()) AS DAKIKA, ISNULL(D.AD, '') AS POS_PAKET_DURUMU,
           ISNULL(P.AD, '') AS AD, G.CARI_ADRES
    FROM POS_GECICI G
    LEFT JOIN POS_PAKET_DURUMU D ON D.ID = G.POS_PAKET_DURUMU
    LEFT JOIN CARI P ON P.ID = G.PAKETCI
    WHERE G.CARI = @CARI AND G.KAPANDI = 0 AND G.POS_SIPARIS_TIPI = 3
    ORDER BY G.ID DESC
END
GO

-- The customer's orders, newest first (ComingCall's earlier orders).
CREATE PROCEDURE POS_CARININ_SIPARISLERI @CARI BIGINT
AS
BEGIN
    SELECT ID, KAPANDI, ISNULL(CARI_ADRES, 0) AS CARI_ADRES
    FROM POS_GECICI
    WHERE CARI = @CARI AND EXISTS (SELECT 1 FROM POS_GECICI_DETAY D WHERE D.POS_GECICI = POS_GECICI.ID)
    ORDER BY ID DESC
END
GO

-- The lines of one earlier order (ComingCall).
CREATE PROCEDURE POS_CARI_ONCEKI_SIPARISI @ID BIGINT
AS
BEGIN
    SELECT D.MIKTAR, D.AD, G.TARIH, D.BARKOD
    FROM POS_GECICI_DETAY D INNER JOIN POS_GECICI G ON G.ID = D.POS_GECICI
    WHERE D.POS_GECICI = @ID
    ORDER BY D.ID
END
GO
