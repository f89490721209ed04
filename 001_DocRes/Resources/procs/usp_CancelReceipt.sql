CREATE PROCEDURE usp_CancelReceipt
    @idBudget INT,
    @idReceipt INT,
    @DateCancel DATETIME,
    @Reason NVARCHAR(250) = ''
AS
BEGIN
    DECLARE @idCancel BIGINT;
    DECLARE @idIncome BIGINT;
    INSERT INTO tblReceiptCancellations (idReceipt, idBudget, DateCancel, Reason) VALUES (@idReceipt, @idBudget, @DateCancel, ISNULL(@Reason, ''));
    SET @idCancel = @@IDENTITY;
    UPDATE tblReceipts SET isCancelled = 1 WHERE idReceipt = @idReceipt;
    -- every income voucher of the receipt gets its own cancellation
    SET @idIncome = (SELECT MIN(idIncome) FROM tblIncomes WHERE idReceipt = @idReceipt AND isCancelled = 0);
    WHILE @idIncome IS NOT NULL
    BEGIN
        INSERT INTO tblInvoiceCancellations (idBudget, idInvoice, isOutcome, DateCancel, Reason) VALUES (@idBudget, @idIncome, 0, @DateCancel, ISNULL(@Reason, ''));
        UPDATE tblIncomes SET isCancelled = 1 WHERE idIncome = @idIncome;
        SET @idIncome = (SELECT MIN(idIncome) FROM tblIncomes WHERE idReceipt = @idReceipt AND isCancelled = 0);
    END
    SELECT @idCancel AS ID;
    SELECT idIncome FROM tblIncomes WHERE idReceipt = @idReceipt;
END
