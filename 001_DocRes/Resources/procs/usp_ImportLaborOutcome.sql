CREATE PROCEDURE usp_ImportLaborOutcome
    @idOutcome BIGINT,
    @idOfficial BIGINT = NULL,
    @idLabor INT,
    @idBudget INT,
    @idDrawingBudget INT = 0,
    @idOutcomeType INT = 0,
    @idInvoiceType INT = 0,
    @TaxPurpose INT = 0,
    @idUser INT = 0,
    @DateBill DATETIME = NULL,
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @TaxPercent FLOAT = 0,
    @StampPercent FLOAT = 0,
    @StampPercentTax FLOAT = 0,
    @StampPercentOGA FLOAT = 0,
    @isApproved BIT = NULL,
    @requestSatisfied BIT = NULL,
    @isDeleted BIT = NULL,
    @isRejected BIT = NULL,
    @isCancelled BIT = NULL,
    @MTPYPercent FLOAT = 0,
    @MTPYStampPercent FLOAT = 0,
    @MTPYOGAPercent FLOAT = 0,
    @IKAEmployerPercent FLOAT = 0,
    @IKAEmployeePercent FLOAT = 0,
    @SentStatus INT = 0,
    @SupAFM CHAR(9) = '',
    @Representative CHAR(100) = '',
    @Category CHAR(100) = '',
    @Supplier CHAR(100) = '',
    @Email CHAR(100) = '',
    @WebSite CHAR(150) = '',
    @Address CHAR(150) = '',
    @Comments CHAR(50) = '',
    @Receipt CHAR(50) = '',
    @DOY CHAR(50) = '',
    @CompanyType CHAR(50) = '',
    @Phone CHAR(50) = '',
    @Fax CHAR(50) = '',
    @Mobile CHAR(50) = ''
AS
BEGIN
    DECLARE @AFM VARCHAR(9);
    DECLARE @idCategory INT;
    SET @AFM = LTRIM(RTRIM(ISNULL(@SupAFM, '')));
    -- (1) the supplier of the request: found by AFM, created when missing (its profession found by title or created)
    IF NOT EXISTS (SELECT 1 FROM LookupSuppliers WHERE AFM = @AFM)
    BEGIN
        SET @idCategory = 0;
        IF LEN(LTRIM(RTRIM(ISNULL(@Category, '')))) > 0
        BEGIN
            SET @idCategory = (SELECT TOP 1 ID FROM LookupSupplierCategories WHERE Title = LTRIM(RTRIM(@Category)));
            IF @idCategory IS NULL
            BEGIN
                INSERT INTO LookupSupplierCategories (Title) VALUES (LTRIM(RTRIM(@Category)));
                SET @idCategory = @@IDENTITY;
            END
        END
        INSERT INTO LookupSuppliers (idCategory, Title, Address, AFM, DOY, Phone, Fax, Email, isActive, CompanyType, Representative, Mobile, WebSite, hasInvoices)
        VALUES (@idCategory, LTRIM(RTRIM(ISNULL(@Supplier, ''))), LTRIM(RTRIM(ISNULL(@Address, ''))), @AFM, LTRIM(RTRIM(ISNULL(@DOY, ''))),
            LTRIM(RTRIM(ISNULL(@Phone, ''))), LTRIM(RTRIM(ISNULL(@Fax, ''))), LTRIM(RTRIM(ISNULL(@Email, ''))), 1,
            LTRIM(RTRIM(ISNULL(@CompanyType, ''))), LTRIM(RTRIM(ISNULL(@Representative, ''))), LTRIM(RTRIM(ISNULL(@Mobile, ''))),
            LTRIM(RTRIM(ISNULL(@WebSite, ''))), 1);
    END
    -- (2) the request, keyed by unit, budget and the unit's own id; state flags not sent keep their value
    IF EXISTS (SELECT 1 FROM LaborOutcomes WHERE idOutcome = @idOutcome AND idLabor = @idLabor AND idBudget = @idBudget)
    BEGIN
        UPDATE LaborOutcomes SET idOfficial = ISNULL(@idOfficial, idOfficial), idDrawingBudget = ISNULL(@idDrawingBudget, 0),
            idOutcomeType = ISNULL(@idOutcomeType, 0), idInvoiceType = ISNULL(@idInvoiceType, 0), TaxPurpose = ISNULL(@TaxPurpose, 0),
            idUser = ISNULL(@idUser, 0), DateBill = @DateBill, Amount = ISNULL(@Amount, 0), FPA = ISNULL(@FPA, 0),
            TaxPercent = ISNULL(@TaxPercent, 0), StampPercent = ISNULL(@StampPercent, 0), StampPercentTax = ISNULL(@StampPercentTax, 0),
            StampPercentOGA = ISNULL(@StampPercentOGA, 0), MTPYPercent = ISNULL(@MTPYPercent, 0), MTPYStampPercent = ISNULL(@MTPYStampPercent, 0),
            MTPYOGAPercent = ISNULL(@MTPYOGAPercent, 0), IKAEmployerPercent = ISNULL(@IKAEmployerPercent, 0), IKAEmployeePercent = ISNULL(@IKAEmployeePercent, 0),
            isApproved = ISNULL(@isApproved, isApproved), requestSatisfied = ISNULL(@requestSatisfied, requestSatisfied),
            isDeleted = ISNULL(@isDeleted, isDeleted), isRejected = ISNULL(@isRejected, isRejected), isCancelled = ISNULL(@isCancelled, isCancelled),
            SentStatus = ISNULL(@SentStatus, 0), SupAFM = @AFM, Comments = LTRIM(RTRIM(ISNULL(@Comments, ''))), Receipt = LTRIM(RTRIM(ISNULL(@Receipt, ''))),
            hasChanges = 0
        WHERE idOutcome = @idOutcome AND idLabor = @idLabor AND idBudget = @idBudget;
    END
    ELSE
    BEGIN
        INSERT INTO LaborOutcomes (idOutcome, idOfficial, idLabor, idBudget, idDrawingBudget, idOutcomeType, idInvoiceType, TaxPurpose, idUser, DateBill,
            Amount, FPA, TaxPercent, StampPercent, StampPercentTax, StampPercentOGA, MTPYPercent, MTPYStampPercent, MTPYOGAPercent,
            IKAEmployerPercent, IKAEmployeePercent, isApproved, requestSatisfied, isDeleted, isRejected, isCancelled, SentStatus,
            SupAFM, Comments, Receipt, hasChanges, RejectReason, DateUPD)
        VALUES (@idOutcome, ISNULL(@idOfficial, 0), @idLabor, @idBudget, ISNULL(@idDrawingBudget, 0), ISNULL(@idOutcomeType, 0), ISNULL(@idInvoiceType, 0),
            ISNULL(@TaxPurpose, 0), ISNULL(@idUser, 0), @DateBill, ISNULL(@Amount, 0), ISNULL(@FPA, 0), ISNULL(@TaxPercent, 0), ISNULL(@StampPercent, 0),
            ISNULL(@StampPercentTax, 0), ISNULL(@StampPercentOGA, 0), ISNULL(@MTPYPercent, 0), ISNULL(@MTPYStampPercent, 0), ISNULL(@MTPYOGAPercent, 0),
            ISNULL(@IKAEmployerPercent, 0), ISNULL(@IKAEmployeePercent, 0), ISNULL(@isApproved, 0), ISNULL(@requestSatisfied, 0), ISNULL(@isDeleted, 0),
            ISNULL(@isRejected, 0), ISNULL(@isCancelled, 0), ISNULL(@SentStatus, 0), @AFM, LTRIM(RTRIM(ISNULL(@Comments, ''))),
            LTRIM(RTRIM(ISNULL(@Receipt, ''))), 0, '', 0);
    END
END
