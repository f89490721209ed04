CREATE PROCEDURE usp_ImportAsset
    @idAsset INT,
    @AssetState NVARCHAR(50) = '',
    @AssetSource NVARCHAR(50) = '',
    @AssetCategory NVARCHAR(50) = '',
    @DateAcquisition DATETIME,
    @Descr NVARCHAR(400) = '',
    @Comments NVARCHAR(100) = ''
AS
BEGIN
    DECLARE @id INT;
    DECLARE @idState INT;
    DECLARE @idSource INT;
    DECLARE @idCategory INT;
    SET @idState = (SELECT TOP 1 ID FROM LookupAssetStates WHERE Label = LTRIM(RTRIM(ISNULL(@AssetState, ''))));
    IF @idState IS NULL
    BEGIN
        INSERT INTO LookupAssetStates (Label) VALUES (LTRIM(RTRIM(ISNULL(@AssetState, ''))));
        SET @idState = @@IDENTITY;
    END
    SET @idSource = (SELECT TOP 1 ID FROM LookupAssetSources WHERE Label = LTRIM(RTRIM(ISNULL(@AssetSource, ''))));
    IF @idSource IS NULL
    BEGIN
        INSERT INTO LookupAssetSources (Label) VALUES (LTRIM(RTRIM(ISNULL(@AssetSource, ''))));
        SET @idSource = @@IDENTITY;
    END
    SET @idCategory = (SELECT TOP 1 ID FROM LookupAssetCategory WHERE Label = LTRIM(RTRIM(ISNULL(@AssetCategory, ''))));
    IF @idCategory IS NULL
    BEGIN
        INSERT INTO LookupAssetCategory (Label) VALUES (LTRIM(RTRIM(ISNULL(@AssetCategory, ''))));
        SET @idCategory = @@IDENTITY;
    END
    IF EXISTS (SELECT 1 FROM tblAssets WHERE idAsset = @idAsset)
    BEGIN
        UPDATE tblAssets SET idAssetState = @idState, idAssetSource = @idSource, idAssetCategory = @idCategory,
            DateAcquisition = @DateAcquisition, Descr = LTRIM(RTRIM(ISNULL(@Descr, ''))), Comments = LTRIM(RTRIM(ISNULL(@Comments, '')))
        WHERE idAsset = @idAsset;
    END
    ELSE
    BEGIN
        INSERT INTO tblAssets (idAsset, idAssetState, idAssetSource, idAssetCategory, DateAcquisition, Descr, Comments)
        VALUES (@idAsset, @idState, @idSource, @idCategory, @DateAcquisition, LTRIM(RTRIM(ISNULL(@Descr, ''))), LTRIM(RTRIM(ISNULL(@Comments, ''))));
        INSERT INTO tblAssetHistory (idAsset, DateChange, Comments, idAssetState, idAssetCategory, idAssetSource)
        VALUES (@idAsset, @DateAcquisition, LTRIM(RTRIM(ISNULL(@Comments, ''))), @idState, @idCategory, @idSource);
    END
END
