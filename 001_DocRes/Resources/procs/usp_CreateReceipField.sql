CREATE PROCEDURE usp_CreateReceipField
    @idTemplate INT,
    @FieldName NVARCHAR(10),
    @Label NVARCHAR(50) = '',
    @defaultValue MONEY = 0,
    @allowChange BIT = 0,
    @fieldLength INT = 0,
    @isRequired BIT = 0,
    @idDrawingBudget INT = 0,
    @idIncomeType INT = 0
AS
BEGIN
    INSERT INTO ReceiptFields (idTemplate, FieldName, Label, defaultValue, allowValueChange, fieldLength, isRequired, idDrawingBudget, idIncomeType)
    VALUES (@idTemplate, RTRIM(@FieldName), ISNULL(@Label, ''), ISNULL(@defaultValue, 0), ISNULL(@allowChange, 0), ISNULL(@fieldLength, 0),
        ISNULL(@isRequired, 0), ISNULL(@idDrawingBudget, 0),
        CASE WHEN ISNULL(@idDrawingBudget, 0) = 0 THEN 0 ELSE ISNULL(@idIncomeType, 0) END);
END
