CREATE PROCEDURE usp_UpdateIncomeInvoice
    @idBudget INT,
    @idIncome BIGINT,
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
    DECLARE @idIncomeSource INT;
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
    UPDATE tblIncomes SET idBudget = @idBudget, idIncomeType = @idIncomeType, idDrawingBudget = @idDrawingBudget,
        idSupplier = ISNULL(@idSupplier, 0), Receipt = ISNULL(@Receipt, ''), idMember = ISNULL(@idMember, 0), idFriend = ISNULL(@idFriend, 0),
        idIncomeSource = @idIncomeSource, Amount = ISNULL(@Amount, 0), FPA = ISNULL(@FPA, 0), idUser = ISNULL(@idUser, 0),
        AmountText = ISNULL(@AmountText, ''), Comments = ISNULL(@Comments, ''), DateIncome = @DateIncome
    WHERE idIncome = @idIncome;
    SELECT @idIncome AS idIncome;
END
