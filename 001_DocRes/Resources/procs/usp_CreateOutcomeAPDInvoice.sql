CREATE PROCEDURE usp_CreateOutcomeAPDInvoice
    @idBudget INT,
    @idAPD INT,
    @idSupplier INT,
    @idDrawingBudget INT,
    @idUser INT = 0,
    @Amount MONEY,
    @TaxSum MONEY = 0,
    @TaxSumText NVARCHAR(150) = '',
    @AmountText NVARCHAR(150) = '',
    @DateOutcome DATETIME
AS
BEGIN
    DECLARE @idOutcome BIGINT;
    DECLARE @idOutcomeType INT;
    DECLARE @idInvoiceType INT;
    DECLARE @TaxPercent REAL;
    DECLARE @TaxAmount MONEY;
    DECLARE @StampAmount MONEY;
    DECLARE @DateAPD DATETIME;
    DECLARE @Reason NVARCHAR(150);
    -- payments of expense receipts use the reserved isForAPD reason and invoice type
    SET @idOutcomeType = (SELECT TOP 1 ID FROM LookupOutcomeTypes WHERE isForAPD = 1);
    IF @idOutcomeType IS NULL
    BEGIN
        INSERT INTO LookupOutcomeTypes (Title, idDrawingBudget, isForAPD) VALUES ('Εξόφληση απόδειξης δαπανών', 0, 1);
        SET @idOutcomeType = @@IDENTITY;
    END
    SET @idInvoiceType = (SELECT TOP 1 ID FROM LookupInvoiceTypes WHERE isForAPD = 1);
    IF @idInvoiceType IS NULL
    BEGIN
        INSERT INTO LookupInvoiceTypes (Title, isForAPD) VALUES ('Απόδειξη δαπανών', 1);
        SET @idInvoiceType = @@IDENTITY;
    END
    SET @idOutcome = ISNULL((SELECT MAX(idOutcome) FROM tblOutcomes) + 1, ISNULL((SELECT TOP 1 idOutcomeStart FROM tblOrganization), 1));
    -- the withheld tax and stamp are the expense receipt's own
    SELECT @TaxPercent = TaxPercent, @TaxAmount = TaxAmount, @StampAmount = StampAmount, @DateAPD = DateAPD, @Reason = LEFT(Reason, 150)
    FROM tblAPDs WHERE idAPD = @idAPD;
    INSERT INTO tblOutcomes (idOutcome, idBudget, idBill, idAPD, idOutcomeType, idDrawingBudget, idSupplier, idInvoiceType, Receipt, Amount, FPA,
        idUser, AmountText, TaxSumText, DateOutcome, DateBill, Comments, TaxPurpose, TaxPercent, TaxAmount, TaxComments, StampAmount,
        MTPYPercent, MTPYStampPercent, MTPYOGAPercent, IKAEmployerPercent, IKAEmployeePercent,
        MTPYAmount, MTPYStampAmount, MTPYOGAAmount, IKAEmployerAmount, IKAEmployeeAmount, ToCustSup, isCancelled)
    VALUES (@idOutcome, @idBudget, 0, @idAPD, @idOutcomeType, @idDrawingBudget, @idSupplier, @idInvoiceType, CAST(@idAPD AS NVARCHAR(20)), @Amount, 0,
        ISNULL(@idUser, 0), ISNULL(@AmountText, ''), ISNULL(@TaxSumText, ''), @DateOutcome, @DateAPD, ISNULL(@Reason, ''), 0, ISNULL(@TaxPercent, 0),
        ISNULL(@TaxAmount, 0), '', ISNULL(@StampAmount, 0), 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
    UPDATE tblAPDs SET isPaid = 1 WHERE idAPD = @idAPD;
    SELECT @idOutcome AS idOutcome;
END
