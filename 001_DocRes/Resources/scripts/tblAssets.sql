CREATE TABLE tblAssets (
    idAsset INT PRIMARY KEY,
    idAssetState INT NOT NULL DEFAULT 0,
    idAssetSource INT NOT NULL DEFAULT 0,
    idAssetCategory INT NOT NULL DEFAULT 0,
    DateAcquisition DATETIME NOT NULL,
    Descr NVARCHAR(400) NOT NULL DEFAULT '',
    Comments NVARCHAR(100) NOT NULL DEFAULT ''
);
