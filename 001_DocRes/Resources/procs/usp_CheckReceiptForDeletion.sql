CREATE PROCEDURE usp_CheckReceiptForDeletion
    @idReceipt INT
AS
BEGIN
    DECLARE @idGroup INT;
    DECLARE @ReceiptNum INT;
    DECLARE @MaxIncome BIGINT;
    SELECT @idGroup = idGroup FROM tblReceipts WHERE idReceipt = @idReceipt;
    SELECT @ReceiptNum = ReceiptNum FROM tblReceipts WHERE idReceipt = @idReceipt;
    SET @MaxIncome = ISNULL((SELECT MAX(idIncome) FROM tblIncomes WHERE idReceipt = @idReceipt), 0);
    IF @MaxIncome = 0
    BEGIN
        SET @MaxIncome = ISNULL((SELECT MAX(idIncome) FROM tblIncomes), 0);
    END

    SELECT
        CAST((SELECT COUNT(idReceipt) FROM tblReceipts WHERE idGroup = @idGroup AND (ReceiptNum > @ReceiptNum OR idReceipt > @idReceipt)) AS INT) AS LaterReceipts,
        CAST((SELECT COUNT(idIncome) FROM tblIncomes WHERE idIncome > @MaxIncome AND idReceipt > 0 AND idReceipt <> @idReceipt) AS INT) AS LaterReceiptIncomes,
        CAST((SELECT COUNT(idIncome) FROM tblIncomes WHERE idIncome > @MaxIncome AND idReceipt = 0) AS INT) AS LaterIncomes;
END
