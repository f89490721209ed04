CREATE PROCEDURE usp_CreateOutcomeInvoice
    @idBudget INT,
    @idBill BIGINT = 0,
    @OutcomeType NVARCHAR(100) = '',
    @idDrawingBudget INT,
    @idSupplier INT = 0,
    @InvoiceType NVARCHAR(100) = '',
    @Receipt NVARCHAR(50) = '',
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @idUser INT = 0,
    @AmountText NVARCHAR(150) = '',
    @DateOutcome DATETIME,
    @DateBill DATETIME = NULL,
    @Comments NVARCHAR(150) = '',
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
    DECLARE @idOutcomeType INT;
    DECLARE @idInvoiceType INT;
    -- the typed reason becomes a LookupOutcomeTypes row of the code (found by title or created)
    SET @idOutcomeType = 0;
    IF LEN(LTRIM(RTRIM(ISNULL(@OutcomeType, '')))) > 0
    BEGIN
        SET @idOutcomeType = (SELECT TOP 1 ID FROM LookupOutcomeTypes WHERE Title = LTRIM(RTRIM(@OutcomeType)) AND idDrawingBudget = @idDrawingBudget);
        IF @idOutcomeType IS NULL
        BEGIN
            INSERT INTO LookupOutcomeTypes (Title, idDrawingBudget, isForAPD) VALUES (LTRIM(RTRIM(@OutcomeType)), @idDrawingBudget, 0);
            SET @idOutcomeType = @@IDENTITY;
        END
    END
    -- the typed invoice type becomes a LookupInvoiceTypes row (found by title or created)
    SET @idInvoiceType = 0;
    IF LEN(LTRIM(RTRIM(ISNULL(@InvoiceType, '')))) > 0
    BEGIN
        SET @idInvoiceType = (SELECT TOP 1 ID FROM LookupInvoiceTypes WHERE Title = LTRIM(RTRIM(@InvoiceType)));
        IF @idInvoiceType IS NULL
        BEGIN
            INSERT INTO LookupInvoiceTypes (Title, isForAPD) VALUES (LTRIM(RTRIM(@InvoiceType)), 0);
            SET @idInvoiceType = @@IDENTITY;
        END
    END
    -- the first voucher takes tblOrganization.idOutcomeStart, the next ones MAX + 1
    SET @idOutcome = ISNULL((SELECT MAX(idOutcome) FROM tblOutcomes) + 1, ISNULL((SELECT TOP 1 idOutcomeStart FROM tblOrganization), 1));
    INSERT INTO tblOutcomes (idOutcome, idBudget, idBill, idAPD, idOutcomeType, idDrawingBudget, idSupplier, idInvoiceType, Receipt, Amount, FPA,
        idUser, AmountText, DateOutcome, DateBill, Comments, TaxPurpose, TaxPercent, TaxAmount, TaxComments, StampAmount,
        MTPYPercent, MTPYStampPercent, MTPYOGAPercent, IKAEmployerPercent, IKAEmployeePercent,
        MTPYAmount, MTPYStampAmount, MTPYOGAAmount, IKAEmployerAmount, IKAEmployeeAmount, ToCustSup, isCancelled)
    VALUES (@idOutcome, @idBudget, ISNULL(@idBill, 0), 0, @idOutcomeType, @idDrawingBudget, ISNULL(@idSupplier, 0), @idInvoiceType, ISNULL(@Receipt, ''),
        ISNULL(@Amount, 0), ISNULL(@FPA, 0), ISNULL(@idUser, 0), ISNULL(@AmountText, ''), @DateOutcome, @DateBill, ISNULL(@Comments, ''),
        ISNULL(@TaxPurpose, 0), ISNULL(@TaxPercent, 0), ISNULL(@TaxAmount, 0), ISNULL(@TaxComments, ''), 0,
        ISNULL(@MTPYPercent, 0), ISNULL(@MTPYStampPercent, 0), ISNULL(@MTPYOGAPercent, 0), ISNULL(@IKAEmployerPercent, 0), ISNULL(@IKAEmployeePercent, 0),
        ISNULL(@MTPYAmount, 0), ISNULL(@MTPYStampAmount, 0), ISNULL(@MTPYOGAAmount, 0), ISNULL(@IKAEmployerAmount, 0), ISNULL(@IKAEmployeeAmount, 0),
        ISNULL(@ToCustSup, 0), 0);
    SELECT @idOutcome AS idOutcome;
END
