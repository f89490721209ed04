CREATE PROCEDURE usp_CreateOutcomeFromBill
    @idBudget INT,
    @idBill BIGINT,
    @idOutcomeType BIGINT = 0,
    @idDrawingBudget INT,
    @idSupplier INT = 0,
    @idInvoiceType INT = 0,
    @Receipt NVARCHAR(50) = '',
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @idUser INT = 0,
    @AmountText NVARCHAR(150) = '',
    @DateOutcome DATETIME,
    @DateBill DATETIME = NULL,
    @TaxPurpose INT = 0,
    @TaxPercent DECIMAL(5,2) = 0,
    @TaxAmount MONEY = 0,
    @TaxComments NVARCHAR(150) = '',
    @MTPYPercent DECIMAL(5,2) = 0,
    @MTPYStampPercent DECIMAL(5,2) = 0,
    @MTPYOGAPercent DECIMAL(5,2) = 0,
    @IKAEmployerPercent DECIMAL(5,2) = 0,
    @IKAEmployeePercent DECIMAL(5,2) = 0,
    @MTPYAmount MONEY = 0,
    @MTPYStampAmount MONEY = 0,
    @MTPYOGAAmount MONEY = 0,
    @IKAEmployerAmount MONEY = 0,
    @IKAEmployeeAmount MONEY = 0,
    @ToCustSup BIT = 0
AS
BEGIN
    DECLARE @idOutcome BIGINT;
    SET @idOutcome = ISNULL((SELECT MAX(idOutcome) FROM tblOutcomes) + 1, ISNULL((SELECT TOP 1 idOutcomeStart FROM tblOrganization), 1));
    INSERT INTO tblOutcomes (idOutcome, idBudget, idBill, idAPD, idOutcomeType, idDrawingBudget, idSupplier, idInvoiceType, Receipt, Amount, FPA,
        idUser, AmountText, DateOutcome, DateBill, Comments, TaxPurpose, TaxPercent, TaxAmount, TaxComments, StampAmount,
        MTPYPercent, MTPYStampPercent, MTPYOGAPercent, IKAEmployerPercent, IKAEmployeePercent,
        MTPYAmount, MTPYStampAmount, MTPYOGAAmount, IKAEmployerAmount, IKAEmployeeAmount, ToCustSup, isCancelled)
    VALUES (@idOutcome, @idBudget, @idBill, 0, ISNULL(@idOutcomeType, 0), @idDrawingBudget, ISNULL(@idSupplier, 0), ISNULL(@idInvoiceType, 0), ISNULL(@Receipt, ''),
        ISNULL(@Amount, 0), ISNULL(@FPA, 0), ISNULL(@idUser, 0), ISNULL(@AmountText, ''), @DateOutcome, @DateBill, '',
        ISNULL(@TaxPurpose, 0), ISNULL(@TaxPercent, 0), ISNULL(@TaxAmount, 0), ISNULL(@TaxComments, ''), 0,
        ISNULL(@MTPYPercent, 0), ISNULL(@MTPYStampPercent, 0), ISNULL(@MTPYOGAPercent, 0), ISNULL(@IKAEmployerPercent, 0), ISNULL(@IKAEmployeePercent, 0),
        ISNULL(@MTPYAmount, 0), ISNULL(@MTPYStampAmount, 0), ISNULL(@MTPYOGAAmount, 0), ISNULL(@IKAEmployerAmount, 0), ISNULL(@IKAEmployeeAmount, 0),
        ISNULL(@ToCustSup, 0), 0);
    -- the whole bill is paid by this voucher
    UPDATE tblBills SET isPaid = 1, isLocked = 1 WHERE idBill = @idBill;
END
