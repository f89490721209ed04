CREATE PROCEDURE usp_SaveReceiptIncome
    @idDrawingBudget INT,
    @idBudget INT,
    @idIncomeType INT,
    @idReceipt INT,
    @idMember INT = 0,
    @Amount MONEY = 0,
    @AmountText NVARCHAR(150) = '',
    @Comments NVARCHAR(100) = '',
    @DateIncome DATETIME,
    @Receipt NVARCHAR(100) = '',
    @idUser INT = 0,
    @ReceptField VARCHAR(10) = '',
    @forMembers BIT = 1
AS
BEGIN
    DECLARE @idIncome BIGINT;
    DECLARE @idMem INT;
    DECLARE @idFrn INT;
    SET @idMem = 0;
    SET @idFrn = 0;
    IF @forMembers = 1
    BEGIN
        SET @idMem = @idMember;
    END
    ELSE
    BEGIN
        SET @idFrn = @idMember;
    END
    SET @idIncome = ISNULL((SELECT MAX(idIncome) FROM tblIncomes) + 1, ISNULL((SELECT TOP 1 idIncomeStart FROM tblOrganization), 1));
    INSERT INTO tblIncomes (idIncome, idBudget, idIncomeType, idDrawingBudget, idSupplier, Receipt, idMember, idFriend, idIncomeSource,
        Amount, FPA, idUser, AmountText, Comments, DateIncome, isCancelled, idReceipt, ReceptField)
    VALUES (@idIncome, @idBudget, @idIncomeType, @idDrawingBudget, 0, ISNULL(@Receipt, ''), @idMem, @idFrn, 0,
        CAST(@Amount AS MONEY), 0, ISNULL(@idUser, 0), ISNULL(@AmountText, ''), ISNULL(@Comments, ''), @DateIncome, 0, @idReceipt, RTRIM(@ReceptField));
END
