CREATE TABLE ReceiptMemberFields (
    idTemplate INT NOT NULL DEFAULT 0,
    FieldName NVARCHAR(50) NOT NULL DEFAULT '',
    idOrder INT NOT NULL DEFAULT 0
);
