-- Tables of area A13 (Infrastructure (data layer, ids, schema, maintenance)): the columns the code names.
CREATE TABLE DOVIZ_KUR_SON (
    DOVIZ_AD BIGINT NULL,
    SATIS DECIMAL(18,4) NULL
)
GO
