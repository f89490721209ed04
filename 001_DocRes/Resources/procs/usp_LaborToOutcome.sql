CREATE PROCEDURE usp_LaborToOutcome
    @idBudget BIGINT,
    @idOutcome BIGINT,
    @idLabor INT,
    @idDrawingBudget INT,
    @idOutcomeType INT,
    @idInvoiceType INT,
    @idUser INT = 0,
    @AmountText NVARCHAR(150) = '',
    @TaxComments NVARCHAR(150) = '',
    @DateOutcome DATETIME,
    @TaxAmount MONEY = 0,
    @MTPYAmount MONEY = 0,
    @MTPYStampAmount MONEY = 0,
    @MTPYOGAAmount MONEY = 0,
    @IKAEmployerAmount MONEY = 0,
    @IKAEmployeeAmount MONEY = 0
AS
BEGIN
    DECLARE @idOfficial BIGINT;
    DECLARE @idSupplier INT;
    DECLARE @SupAFM VARCHAR(9);
    SELECT @idOfficial = idOfficial, @SupAFM = LTRIM(RTRIM(SupAFM)) FROM LaborOutcomes
    WHERE idOutcome = @idOutcome AND idLabor = @idLabor AND idBudget = @idBudget;
    IF @SupAFM IS NULL
    BEGIN
        SELECT 0 AS idOutcome;
        RETURN;
    END
    SET @idSupplier = ISNULL((SELECT TOP 1 idSupplier FROM LookupSuppliers WHERE AFM = @SupAFM), 0);
    IF ISNULL(@idOfficial, 0) = 0 OR NOT EXISTS (SELECT 1 FROM tblOutcomes WHERE idOutcome = @idOfficial)
    BEGIN
        -- a new payment voucher: the first takes tblOrganization.idOutcomeStart, the next ones MAX + 1
        SET @idOfficial = ISNULL((SELECT MAX(idOutcome) FROM tblOutcomes) + 1, ISNULL((SELECT TOP 1 idOutcomeStart FROM tblOrganization), 1));
        INSERT INTO tblOutcomes (idOutcome, idBudget, idBill, idAPD, idOutcomeType, idDrawingBudget, idSupplier, idInvoiceType, Receipt, Amount, FPA,
            idUser, AmountText, DateOutcome, DateBill, Comments, TaxPurpose, TaxPercent, TaxAmount, TaxComments, StampAmount,
            MTPYPercent, MTPYStampPercent, MTPYOGAPercent, IKAEmployerPercent, IKAEmployeePercent,
            MTPYAmount, MTPYStampAmount, MTPYOGAAmount, IKAEmployerAmount, IKAEmployeeAmount, ToCustSup, isCancelled)
        SELECT @idOfficial, @idBudget, 0, 0, @idOutcomeType, @idDrawingBudget, @idSupplier, @idInvoiceType, LO.Receipt, LO.Amount, LO.FPA,
            ISNULL(@idUser, 0), ISNULL(@AmountText, ''), @DateOutcome, LO.DateBill, LO.Comments, LO.TaxPurpose, LO.TaxPercent, ISNULL(@TaxAmount, 0),
            ISNULL(@TaxComments, ''), 0,
            LO.MTPYPercent, LO.MTPYStampPercent, LO.MTPYOGAPercent, LO.IKAEmployerPercent, LO.IKAEmployeePercent,
            ISNULL(@MTPYAmount, 0), ISNULL(@MTPYStampAmount, 0), ISNULL(@MTPYOGAAmount, 0), ISNULL(@IKAEmployerAmount, 0), ISNULL(@IKAEmployeeAmount, 0), 0, 0
        FROM LaborOutcomes AS LO
        WHERE LO.idOutcome = @idOutcome AND LO.idLabor = @idLabor AND LO.idBudget = @idBudget;
    END
    ELSE
    BEGIN
        -- correction of the voucher already made from this request
        UPDATE tblOutcomes SET idOutcomeType = @idOutcomeType, idDrawingBudget = @idDrawingBudget, idSupplier = @idSupplier, idInvoiceType = @idInvoiceType,
            idUser = ISNULL(@idUser, 0), AmountText = ISNULL(@AmountText, ''), DateOutcome = @DateOutcome, TaxAmount = ISNULL(@TaxAmount, 0),
            TaxComments = ISNULL(@TaxComments, ''), MTPYAmount = ISNULL(@MTPYAmount, 0), MTPYStampAmount = ISNULL(@MTPYStampAmount, 0),
            MTPYOGAAmount = ISNULL(@MTPYOGAAmount, 0), IKAEmployerAmount = ISNULL(@IKAEmployerAmount, 0), IKAEmployeeAmount = ISNULL(@IKAEmployeeAmount, 0)
        WHERE idOutcome = @idOfficial;
    END
    UPDATE LaborOutcomes SET idOfficial = @idOfficial, isApproved = 1, hasChanges = 1, SentStatus = 0,
        idDrawingBudget = @idDrawingBudget, idOutcomeType = @idOutcomeType, idInvoiceType = @idInvoiceType
    WHERE idOutcome = @idOutcome AND idLabor = @idLabor AND idBudget = @idBudget;
    SELECT @idOfficial AS idOutcome;
END
