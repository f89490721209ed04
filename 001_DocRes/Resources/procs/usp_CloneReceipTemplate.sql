CREATE PROCEDURE usp_CloneReceipTemplate
    @idTemplate INT
AS
BEGIN
    DECLARE @id INT;
    INSERT INTO ReceiptTemplates (idGroup, MainTitle, SubTitle, Descr, SumaryLabel, DateLabel, isActive, forMembers, resetNums, startNumber)
    SELECT idGroup, MainTitle, SubTitle, Descr, SumaryLabel, DateLabel, isActive, forMembers, resetNums, startNumber
    FROM ReceiptTemplates WHERE idTemplate = @idTemplate;
    SET @id = @@IDENTITY;
    INSERT INTO ReceiptFields (idTemplate, FieldName, Label, defaultValue, allowValueChange, fieldLength, isRequired, idDrawingBudget, idIncomeType)
    SELECT @id, FieldName, Label, defaultValue, allowValueChange, fieldLength, isRequired, idDrawingBudget, idIncomeType
    FROM ReceiptFields WHERE idTemplate = @idTemplate;
    INSERT INTO ReceiptMemberFields (idTemplate, FieldName, idOrder)
    SELECT @id, FieldName, idOrder FROM ReceiptMemberFields WHERE idTemplate = @idTemplate;
END
