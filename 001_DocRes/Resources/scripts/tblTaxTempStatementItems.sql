CREATE TABLE tblTaxTempStatementItems (
    idStatement INT NOT NULL DEFAULT 0,
    idOutcome BIGINT NOT NULL DEFAULT 0,
    idAPD INT NOT NULL DEFAULT 0
);
