-- Functions of the product's schema that several programs use. Plain T-SQL, batches separated by GO.

-- The bigints of a separated list, one row each (column deger), blank items skipped: ERPServis's e-document lists
-- E_FATURA_MOBIL_GONDERILMEMIS, E_IRSALIYE_MOBIL_GONDERILMEMIS and E_MUSTAHSIL_MOBIL_GONDERILMEMIS leave out the
-- receipts of @IDLER ('101,205') with FIS.ID NOT IN (SELECT deger FROM dbo.fn_Split_bigint(@IDLER, ',')).
CREATE FUNCTION dbo.fn_Split_bigint (@list NVARCHAR(MAX), @sep NVARCHAR(10))
RETURNS @t TABLE (deger BIGINT)
AS
BEGIN
    DECLARE @pos INT, @item NVARCHAR(MAX), @seplen INT = LEN(@sep + N'x') - 1
    WHILE LEN(@list) > 0
    BEGIN
        SET @pos = CHARINDEX(@sep, @list)
        IF @pos = 0 SET @pos = LEN(@list) + 1
        SET @item = LTRIM(RTRIM(SUBSTRING(@list, 1, @pos - 1)))
        IF @item <> N'' INSERT INTO @t (deger) VALUES (CAST(@item AS BIGINT))
        SET @list = SUBSTRING(@list, @pos + @seplen, LEN(@list))
    END
    RETURN
END
GO
