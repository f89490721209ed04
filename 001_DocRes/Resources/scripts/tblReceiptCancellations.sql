CREATE TABLE tblReceiptCancellations (
    idCancel BIGINT IDENTITY(1,1) PRIMARY KEY,
    idReceipt INT NOT NULL DEFAULT 0,
    idBudget INT NOT NULL DEFAULT 0,
    DateCancel DATETIME NOT NULL,
    Reason NVARCHAR(250) NOT NULL DEFAULT ''
);
