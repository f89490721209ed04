CREATE TABLE tblConfig (
    enableLog BIT NOT NULL DEFAULT 0
);
INSERT INTO tblConfig (enableLog) VALUES (0);
