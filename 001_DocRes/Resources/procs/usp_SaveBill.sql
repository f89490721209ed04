CREATE PROCEDURE usp_SaveBill
    @idBill BIGINT = 0,
    @idSupplier INT,
    @InvoiceType NVARCHAR(100) = '',
    @Receipt NVARCHAR(50) = '',
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @DateBill DATETIME,
    @isPaid BIT = 0,
    @TaxPercent DECIMAL(5,2) = 0,
    @TaxPurpose INT = 0,
    @MTPYPercent DECIMAL(5,2) = 0,
    @IKAEmployerPercent DECIMAL(5,2) = 0,
    @IKAEmployeePercent DECIMAL(5,2) = 0,
    @ToCustSup BIT = 0,
    @idDrawingBudget INT = 0,
    @OutcomeType NVARCHAR(100) = ''
AS
BEGIN
    DECLARE @idInvoiceType INT;
    DECLARE @idOutcomeType INT;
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
    -- the reason is resolved only when a budget code is given
    SET @idOutcomeType = 0;
    IF ISNULL(@idDrawingBudget, 0) > 0 AND LEN(LTRIM(RTRIM(ISNULL(@OutcomeType, '')))) > 0
    BEGIN
        SET @idOutcomeType = (SELECT TOP 1 ID FROM LookupOutcomeTypes WHERE Title = LTRIM(RTRIM(@OutcomeType)) AND idDrawingBudget = @idDrawingBudget);
        IF @idOutcomeType IS NULL
        BEGIN
            INSERT INTO LookupOutcomeTypes (Title, idDrawingBudget, isForAPD) VALUES (LTRIM(RTRIM(@OutcomeType)), @idDrawingBudget, 0);
            SET @idOutcomeType = @@IDENTITY;
        END
    END
    IF ISNULL(@idBill, 0) > 0
    BEGIN
        UPDATE tblBills SET idSupplier = @idSupplier, idInvoiceType = @idInvoiceType, Receipt = ISNULL(@Receipt, ''), Amount = ISNULL(@Amount, 0),
            FPA = ISNULL(@FPA, 0), DateBill = @DateBill, isPaid = ISNULL(@isPaid, 0), TaxPercent = ISNULL(@TaxPercent, 0), TaxPurpose = ISNULL(@TaxPurpose, 0),
            MTPYPercent = ISNULL(@MTPYPercent, 0), IKAEmployerPercent = ISNULL(@IKAEmployerPercent, 0), IKAEmployeePercent = ISNULL(@IKAEmployeePercent, 0),
            ToCustSup = ISNULL(@ToCustSup, 0), idDrawingBudget = ISNULL(@idDrawingBudget, 0), idOutcomeType = @idOutcomeType
        WHERE idBill = @idBill;
    END
    ELSE
    BEGIN
        INSERT INTO tblBills (idSupplier, idInvoiceType, Receipt, Amount, FPA, DateBill, isPaid, isLocked, TaxPercent, TaxPurpose,
            MTPYPercent, IKAEmployerPercent, IKAEmployeePercent, ToCustSup, idDrawingBudget, idOutcomeType)
        VALUES (@idSupplier, @idInvoiceType, ISNULL(@Receipt, ''), ISNULL(@Amount, 0), ISNULL(@FPA, 0), @DateBill, ISNULL(@isPaid, 0), 0,
            ISNULL(@TaxPercent, 0), ISNULL(@TaxPurpose, 0), ISNULL(@MTPYPercent, 0), ISNULL(@IKAEmployerPercent, 0), ISNULL(@IKAEmployeePercent, 0),
            ISNULL(@ToCustSup, 0), ISNULL(@idDrawingBudget, 0), @idOutcomeType);
        SET @idBill = @@IDENTITY;
    END
    SELECT @idBill AS idBill;
END
