CREATE PROCEDURE usp_GetReceipTemplate
    @idTemplate INT
AS
BEGIN
    SELECT T.idTemplate, T.idGroup, T.forMembers, T.SumaryLabel, T.MainTitle, T.SubTitle, T.Descr, T.startNumber,
        CAST((SELECT COUNT(R.idReceipt) FROM tblReceipts R WHERE R.idTemplate = T.idTemplate) AS INT) AS UsedBy,
        T.DateLabel, T.isActive, T.resetNums
    FROM ReceiptTemplates T
    WHERE T.idTemplate = @idTemplate;

    SELECT FieldName, idOrder FROM ReceiptMemberFields WHERE idTemplate = @idTemplate ORDER BY idOrder;

    SELECT FieldName, Label, fieldLength, isRequired, defaultValue, idDrawingBudget, idIncomeType, allowValueChange
    FROM ReceiptFields
    WHERE idTemplate = @idTemplate
    ORDER BY CASE LEFT(FieldName, 3) WHEN 'TXT' THEN 1 WHEN 'DAT' THEN 2 WHEN 'BOL' THEN 3 ELSE 4 END, FieldName;
END
