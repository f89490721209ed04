CREATE PROCEDURE usp_CancelInvoice
    @idBudget INT,
    @idItem BIGINT,
    @isOutcome BIT,
    @DateCancel DATETIME,
    @Reason NVARCHAR(250) = '',
    @idReceipt INT = 0
AS
BEGIN
    DECLARE @idCancel BIGINT;
    INSERT INTO tblInvoiceCancellations (idBudget, idInvoice, isOutcome, DateCancel, Reason)
    VALUES (@idBudget, @idItem, @isOutcome, @DateCancel, ISNULL(@Reason, ''));
    SET @idCancel = @@IDENTITY;
    IF @isOutcome = 1
    BEGIN
        UPDATE tblOutcomes SET isCancelled = 1 WHERE idOutcome = @idItem;
        -- its bill is no longer paid (as when a voucher is deleted); a paid expense receipt is cancelled with its voucher
        UPDATE tblBills SET isPaid = 0 WHERE idBill > 0 AND idBill = (SELECT idBill FROM tblOutcomes WHERE idOutcome = @idItem);
        UPDATE tblAPDs SET isCancelled = 1 WHERE idAPD > 0 AND idAPD = (SELECT idAPD FROM tblOutcomes WHERE idOutcome = @idItem);
    END
    ELSE
    BEGIN
        UPDATE tblIncomes SET isCancelled = 1 WHERE idIncome = @idItem;
    END
    SELECT @idCancel AS idCancel;
END
