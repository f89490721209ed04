CREATE PROCEDURE usp_GetAsseLookups
AS
BEGIN
    SELECT ID, Label FROM LookupAssetStates ORDER BY Label;

    SELECT ID, Label FROM LookupAssetSources ORDER BY Label;

    SELECT ID, Label FROM LookupAssetCategory ORDER BY Label;
END
