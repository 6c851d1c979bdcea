-- Tables the ERP service (ERPServis) reads and writes that no P_POS area holds: the columns its
-- tasks name. Tables it creates for itself at run time (TABLO_DEGISIKLIK, B2B_MEVCUT, B2B_BARKOD_MIKTAR) are not here.

-- Document types: IADE marks a return, GIRIS the direction of the stock and turnover (1 in, -1 out); the costing
-- (StokMaliyetlendir) and the turnover (KC_OZET_LISTE_BUGUN) join every receipt to its type.
CREATE TABLE FIS_TURU (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL,
    IADE BIT NULL,
    GIRIS INT NULL
)
GO
-- FIFO costing: how much of each receipt line (FIS_DETAY_GIRIS) every issue line (FIS_DETAY_CIKIS) used.
CREATE TABLE FIS_DETAY_MALIYET (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    STOK BIGINT NULL,
    FIS_DETAY_GIRIS BIGINT NULL,
    FIS_DETAY_CIKIS BIGINT NULL,
    MIKTAR_GIRIS DECIMAL(18,8) NULL,
    MIKTAR_CIKIS DECIMAL(18,8) NULL,
    MIKTAR DECIMAL(18,8) NULL,
    MIKTAR_KALAN DECIMAL(18,8) NULL
)
GO
-- Queued jobs of the ERP (taskErpBasicTask): a MAILGONDER job mails the design BELGE_DIZAYN (a RAPOR_BELGE row) of
-- document ISLEM_ID to EMAIL ("[CARI]" = the e-mail of CARI) once BASLAMA_TARIHI has passed, then is closed with SONUC.
CREATE TABLE GOREVLER (
    ID BIGINT NOT NULL PRIMARY KEY,
    GOREV_TURU NVARCHAR(50) NULL,
    AKTIF BIT NULL,
    BASLAMA_TARIHI DATETIME NULL,
    BITIS_TARIH DATETIME NULL,
    EMAIL NVARCHAR(500) NULL,
    BELGE_DIZAYN BIGINT NULL,
    ISLEM_ID BIGINT NULL,
    CARI BIGINT NULL,
    SONUC NVARCHAR(MAX) NULL
)
GO
-- Finance operation types: BORCLU / ALACAKLI name the kind of card on each side ('C' a customer card).
CREATE TABLE FINANS_ISLEM_TURU (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL,
    BORCLU NVARCHAR(10) NULL,
    ALACAKLI NVARCHAR(10) NULL
)
GO
-- Sections of the tables (POS_MASA.USTID), named in the open receipts sent to Kasa Cepte.
CREATE TABLE POS_BOLUM (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL
)
GO
-- Registered e-invoice and e-despatch users (tax or identity number, title, mailbox alias).
CREATE TABLE E_FATURA_MUKELLEFLERI (
    TAXID_PERSONELID NVARCHAR(11) NOT NULL,
    NAME NVARCHAR(500) NULL,
    ALIAS NVARCHAR(250) NULL
)
GO
CREATE TABLE E_IRSALIYE_MUKELLEFLERI (
    TAXID_PERSONELID NVARCHAR(11) NOT NULL,
    NAME NVARCHAR(500) NULL,
    ALIAS NVARCHAR(250) NULL
)
GO
-- Final document numbers given to mobile documents by their temporary GUID (AS_E_BELGE_NO_VER).
CREATE TABLE AS_EBELGE_GUID (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    BELGE_UID NVARCHAR(50) NOT NULL,
    BELGENO NVARCHAR(16) NULL,
    NERDEN NVARCHAR(50) NULL,
    TARIH DATETIME NULL
)
GO
-- Stock units whose change is still to be sent to the marketplace (taskBurdanbiStok).
CREATE TABLE STOK_STOK_BIRIM_DEGISIM (
    ID BIGINT NOT NULL PRIMARY KEY DEFAULT (NEXT VALUE FOR [dbo].[ID]),
    STOK_STOK_BIRIM BIGINT NULL,
    GONDERILDI BIT NULL
)
GO
-- UBL unit codes of the stock units (STOK_BIRIM.FK_STOK_BRIM_EFATURA).
CREATE TABLE FK_STOK_BRIM_EFATURA (
    ID BIGINT NOT NULL PRIMARY KEY,
    KOD NVARCHAR(10) NULL,
    AD NVARCHAR(100) NULL
)
GO
-- Drops of the barcodes (STOK_BARKOD.STOK_DROP), beside their colours and sizes (STOK_RENK, STOK_BEDEN).
CREATE TABLE STOK_DROP (
    ID BIGINT NOT NULL PRIMARY KEY,
    AD NVARCHAR(100) NULL
)
GO
