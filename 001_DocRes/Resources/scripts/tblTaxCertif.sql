CREATE TABLE tblTaxCertif (
    idCertif INT IDENTITY(1,1) PRIMARY KEY,
    idBudget INT NOT NULL DEFAULT 0,
    idSupplier INT NOT NULL DEFAULT 0,
    DateCertif DATETIME NULL
);
