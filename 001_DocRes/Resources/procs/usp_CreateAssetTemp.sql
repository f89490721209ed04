CREATE PROCEDURE usp_CreateAssetTemp
    @idAssetState INT = 0,
    @idAssetSource INT = 0,
    @idAssetCategory INT = 0,
    @AssetState NVARCHAR(50) = '',
    @AssetSource NVARCHAR(50) = '',
    @AssetCategory NVARCHAR(50) = '',
    @DateAcquisition DATETIME,
    @Descr NVARCHAR(400) = '',
    @Comments NVARCHAR(100) = ''
AS
BEGIN
    INSERT INTO AssetsTemp (idAssetState, idAssetSource, idAssetCategory, AssetState, AssetSource, AssetCategory, DateAcquisition, Descr, Comments)
    VALUES (ISNULL(@idAssetState, 0), ISNULL(@idAssetSource, 0), ISNULL(@idAssetCategory, 0),
        LTRIM(RTRIM(ISNULL(@AssetState, ''))), LTRIM(RTRIM(ISNULL(@AssetSource, ''))), LTRIM(RTRIM(ISNULL(@AssetCategory, ''))),
        @DateAcquisition, LTRIM(RTRIM(ISNULL(@Descr, ''))), LTRIM(RTRIM(ISNULL(@Comments, ''))));
END
