CREATE TABLE tblTaxStatements (
    idStatement INT IDENTITY(1,1) PRIMARY KEY,
    idBudget INT NOT NULL DEFAULT 0,
    idOutcome BIGINT NOT NULL DEFAULT 0,
    StatmentMonth INT NOT NULL DEFAULT 0,
    DateStatement DATETIME NULL,
    TaxPurpose INT NOT NULL DEFAULT 0
);
