CREATE PROCEDURE usp_UpdateOutcomeInvoice
    @idBudget INT,
    @idBill BIGINT = 0,
    @idOutcome BIGINT,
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
    DECLARE @idOutcomeType INT;
    DECLARE @idInvoiceType INT;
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
    UPDATE tblOutcomes SET idBudget = @idBudget, idBill = ISNULL(@idBill, 0), idOutcomeType = @idOutcomeType, idDrawingBudget = @idDrawingBudget,
        idSupplier = ISNULL(@idSupplier, 0), idInvoiceType = @idInvoiceType, Receipt = ISNULL(@Receipt, ''), Amount = ISNULL(@Amount, 0),
        FPA = ISNULL(@FPA, 0), idUser = ISNULL(@idUser, 0), AmountText = ISNULL(@AmountText, ''), DateOutcome = @DateOutcome, DateBill = @DateBill,
        Comments = ISNULL(@Comments, ''), TaxPurpose = ISNULL(@TaxPurpose, 0), TaxPercent = ISNULL(@TaxPercent, 0), TaxAmount = ISNULL(@TaxAmount, 0),
        TaxComments = ISNULL(@TaxComments, ''), MTPYPercent = ISNULL(@MTPYPercent, 0), MTPYStampPercent = ISNULL(@MTPYStampPercent, 0),
        MTPYOGAPercent = ISNULL(@MTPYOGAPercent, 0), IKAEmployerPercent = ISNULL(@IKAEmployerPercent, 0), IKAEmployeePercent = ISNULL(@IKAEmployeePercent, 0),
        MTPYAmount = ISNULL(@MTPYAmount, 0), MTPYStampAmount = ISNULL(@MTPYStampAmount, 0), MTPYOGAAmount = ISNULL(@MTPYOGAAmount, 0),
        IKAEmployerAmount = ISNULL(@IKAEmployerAmount, 0), IKAEmployeeAmount = ISNULL(@IKAEmployeeAmount, 0), ToCustSup = ISNULL(@ToCustSup, 0)
    WHERE idOutcome = @idOutcome;
    SELECT @idOutcome AS idOutcome;
END
