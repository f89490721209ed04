CREATE PROCEDURE usp_CreateIncomeInvoice
    @idBudget INT,
    @idIncomeType INT,
    @idDrawingBudget INT,
    @idSupplier INT = 0,
    @Receipt NVARCHAR(100) = '',
    @idMember INT = 0,
    @idFriend INT = 0,
    @IncomeSource NVARCHAR(100) = '',
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @idUser INT = 0,
    @AmountText NVARCHAR(150) = '',
    @Comments NVARCHAR(100) = '',
    @DateIncome DATETIME
AS
BEGIN
    DECLARE @idIncome BIGINT;
    DECLARE @idIncomeSource INT;
    -- a typed income source becomes a LookupIncomeSources row (found by title or created)
    SET @idIncomeSource = 0;
    IF LEN(LTRIM(RTRIM(ISNULL(@IncomeSource, '')))) > 0
    BEGIN
        SET @idIncomeSource = (SELECT TOP 1 ID FROM LookupIncomeSources WHERE Title = LTRIM(RTRIM(@IncomeSource)));
        IF @idIncomeSource IS NULL
        BEGIN
            INSERT INTO LookupIncomeSources (Title) VALUES (LTRIM(RTRIM(@IncomeSource)));
            SET @idIncomeSource = @@IDENTITY;
        END
    END
    -- the first voucher takes tblOrganization.idIncomeStart, the next ones MAX + 1
    SET @idIncome = ISNULL((SELECT MAX(idIncome) FROM tblIncomes) + 1, ISNULL((SELECT TOP 1 idIncomeStart FROM tblOrganization), 1));
    INSERT INTO tblIncomes (idIncome, idBudget, idIncomeType, idDrawingBudget, idSupplier, Receipt, idMember, idFriend, idIncomeSource,
        Amount, FPA, idUser, AmountText, Comments, DateIncome, isCancelled, idReceipt, ReceptField)
    VALUES (@idIncome, @idBudget, @idIncomeType, @idDrawingBudget, ISNULL(@idSupplier, 0), ISNULL(@Receipt, ''), ISNULL(@idMember, 0), ISNULL(@idFriend, 0), @idIncomeSource,
        ISNULL(@Amount, 0), ISNULL(@FPA, 0), ISNULL(@idUser, 0), ISNULL(@AmountText, ''), ISNULL(@Comments, ''), @DateIncome, 0, 0, '');
    SELECT @idIncome AS idIncome;
END
