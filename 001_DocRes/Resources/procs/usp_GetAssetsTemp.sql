CREATE PROCEDURE usp_GetAssetsTemp
AS
BEGIN
    SELECT idAsset, idAssetState, idAssetSource, idAssetCategory, AssetState, AssetSource, AssetCategory, DateAcquisition, Descr, Comments
    FROM AssetsTemp
    ORDER BY DateAcquisition, idAsset;
END
