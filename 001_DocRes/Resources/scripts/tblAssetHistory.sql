CREATE TABLE tblAssetHistory (
    idHistory INT IDENTITY(1,1) PRIMARY KEY,
    idAsset INT NOT NULL DEFAULT 0,
    DateChange DATETIME NOT NULL,
    Comments NVARCHAR(100) NOT NULL DEFAULT '',
    idAssetState INT NOT NULL DEFAULT 0,
    idAssetCategory INT NOT NULL DEFAULT 0,
    idAssetSource INT NOT NULL DEFAULT 0
);
