-- Views and procedures the ERP service (ERPServis) reads that it does not create itself.
-- (It creates KC_OZET_LISTE_BUGUN, KC_ACIK_FISLER, B2B_STOK_*, the E_*_MOBIL_GONDERILMEMIS lists,
-- YEMEK_STOK_DEGISIKLIK_BUL and ZenlenixStokServis at start.)

-- The periods the turnover (KC_OZET_LISTE_BUGUN) pivots on: today, this week (from Monday) and this month,
-- each from its first to its last second.
CREATE VIEW ZAMANPERIOT AS
SELECT 0 AS ID, N'BUGUN' AS AD,
    CAST(CAST(GETDATE() AS DATE) AS DATETIME) AS ITarih,
    DATEADD(SECOND, -1, DATEADD(DAY, 1, CAST(CAST(GETDATE() AS DATE) AS DATETIME))) AS STarih
UNION ALL
SELECT 1, N'BUHAFTA',
    DATEADD(DAY, -(DATEDIFF(DAY, 0, GETDATE()) % 7), CAST(CAST(GETDATE() AS DATE) AS DATETIME)),
    DATEADD(SECOND, -1, DATEADD(DAY, 7 - (DATEDIFF(DAY, 0, GETDATE()) % 7), CAST(CAST(GETDATE() AS DATE) AS DATETIME)))
UNION ALL
SELECT 2, N'BUAY',
    DATEADD(DAY, 1 - DAY(GETDATE()), CAST(CAST(GETDATE() AS DATE) AS DATETIME)),
    DATEADD(SECOND, -1, DATEADD(MONTH, 1, DATEADD(DAY, 1 - DAY(GETDATE()), CAST(CAST(GETDATE() AS DATE) AS DATETIME))))
GO

-- The static IP last sent to Kasa Cepte and the key it is sent with (taskStatikIpGonder). It starts with neither;
-- after each accepted post the task recreates it with the new IP and the key.
CREATE VIEW VKASACEPTEIP AS
SELECT CAST(NULL AS NVARCHAR(50)) AS IP, CAST(NULL AS NVARCHAR(100)) AS KEYSTR
GO

-- The company settings under the name the stock task (taskBurdanbiStok: WEB_FIYAT_ID) and DEVIR's SQLLER spell.
CREATE VIEW FIRMA_SABITERI AS
SELECT * FROM FIRMASABITLERI
GO

-- The final number of a mobile e-document by its temporary GUID (taskEFaturaGonder, taskEMustahsilGonder,
-- taskEIrsaliyeGonder, @NERDEN = who asks): a temporary number of 16 characters is taken as it is, one of 7 (series
-- and year) gets the next order number of that prefix; the number is kept in AS_EBELGE_GUID and on the receipt.
CREATE PROCEDURE AS_E_BELGE_NO_VER @GUID NVARCHAR(50), @NERDEN NVARCHAR(50) = NULL
AS
BEGIN
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM AS_EBELGE_GUID WHERE BELGE_UID = @GUID)
    BEGIN
        DECLARE @GECICI NVARCHAR(50) = (SELECT TOP 1 LTRIM(RTRIM(E_FATURA_BELGE_NO_GEICICI)) FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI = @GUID ORDER BY ID)
        DECLARE @BELGENO NVARCHAR(16) = NULL
        IF LEN(@GECICI) = 16
            SET @BELGENO = @GECICI
        ELSE IF LEN(@GECICI) = 7
        BEGIN
            DECLARE @SON BIGINT = (SELECT MAX(CAST(RIGHT(BELGENO, 9) AS BIGINT)) FROM AS_EBELGE_GUID WHERE BELGENO LIKE @GECICI + '%' AND LEN(BELGENO) = 16)
            DECLARE @SON_FIS BIGINT = (SELECT MAX(CAST(RIGHT(BELGENO, 9) AS BIGINT)) FROM FIS WHERE BELGENO LIKE @GECICI + '%' AND LEN(BELGENO) = 16)
            IF ISNULL(@SON_FIS, 0) > ISNULL(@SON, 0) SET @SON = @SON_FIS
            SET @BELGENO = @GECICI + RIGHT('000000000' + CAST(ISNULL(@SON, 0) + 1 AS NVARCHAR(9)), 9)
            UPDATE FIS SET E_FATURA_BELGE_NO_GEICICI = @BELGENO WHERE E_FATURA_GIDIS_KODU_GECICI = @GUID
        END
        IF @BELGENO IS NOT NULL
            INSERT INTO AS_EBELGE_GUID (BELGE_UID, BELGENO, NERDEN, TARIH) VALUES (@GUID, @BELGENO, @NERDEN, GETDATE())
    END
    SELECT BELGENO FROM AS_EBELGE_GUID WHERE BELGE_UID = @GUID
END
GO

-- The shelf quantity of every barcode of the stocks published on the web (taskBurdanbiStok.GetStockList): the
-- stock's quantity in and out (despatches already invoiced left out) in the barcode's unit; DisSistemRef is the
-- stock, as ZenlenixStokServis sends it with the product.
CREATE PROCEDURE ZenlenixStokMiktar
AS
BEGIN
    SET NOCOUNT ON
    SELECT BAR.BARKOD AS Barkod, CAST(0 AS INT) AS EticaretSite,
        CAST(ISNULL(M.MIKTAR, 0) / (CASE WHEN ISNULL(SSB.CARPAN, 0) = 0 THEN 1 ELSE SSB.CARPAN END) AS FLOAT) AS Miktar,
        CAST(SSB.STOK AS NVARCHAR(20)) AS DisSistemRef
    FROM STOK_BARKOD BAR
    INNER JOIN STOK_STOK_BIRIM SSB ON SSB.ID = BAR.STOK_STOK_BIRIM
    INNER JOIN STOK ON STOK.ID = SSB.STOK
    LEFT JOIN (SELECT D.STOK, SUM(ISNULL(D.MIKTAR_GIRIS, 0) - ISNULL(D.MIKTAR_CIKIS, 0)) AS MIKTAR
               FROM FIS_DETAY D WHERE ISNULL(D.FATRALANDIRILMIS_IRSALIYEMI, 0) = 0 GROUP BY D.STOK) M ON M.STOK = SSB.STOK
    WHERE STOK.WEBDEYAYINLANIRMI = 1 AND ISNULL(BAR.BARKOD, N'') <> N''
    ORDER BY BAR.BARKOD
END
GO
