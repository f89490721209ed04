CREATE PROCEDURE usp_GetReceiptTemplates
AS
BEGIN
    SELECT T.idTemplate, T.idGroup, T.MainTitle, T.SubTitle, T.isActive,
        CAST((SELECT COUNT(R.idReceipt) FROM tblReceipts R WHERE R.idTemplate = T.idTemplate) AS INT) AS UsedBy
    FROM ReceiptTemplates T
    ORDER BY T.idGroup, T.idTemplate;
END
