CREATE TABLE ReceiptFields (
    idTemplate INT NOT NULL DEFAULT 0,
    FieldName NVARCHAR(10) NOT NULL DEFAULT '',
    Label NVARCHAR(50) NOT NULL DEFAULT '',
    defaultValue MONEY NOT NULL DEFAULT 0,
    allowValueChange BIT NOT NULL DEFAULT 1,
    fieldLength INT NOT NULL DEFAULT 0,
    isRequired BIT NOT NULL DEFAULT 0,
    idDrawingBudget INT NOT NULL DEFAULT 0,
    idIncomeType INT NOT NULL DEFAULT 0
);
