CREATE PROCEDURE usp_CreateIncomeTemp
    @idDrawingBudget INT,
    @idIncomeType INT,
    @idMember INT = 0,
    @idFriend INT = 0,
    @idSupplier INT = 0,
    @idIncomeSource INT = 0,
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @DateIncome DATETIME,
    @IncomeSource NVARCHAR(100) = '',
    @Receipt NVARCHAR(100) = '',
    @Comments NVARCHAR(100) = ''
AS
BEGIN
    INSERT INTO IncomesTemp (idDrawingBudget, idIncomeType, idMember, idFriend, idSupplier, idIncomeSource, Amount, FPA, DateIncome, IncomeSource, Receipt, Comments)
    VALUES (@idDrawingBudget, @idIncomeType, ISNULL(@idMember, 0), ISNULL(@idFriend, 0), ISNULL(@idSupplier, 0), ISNULL(@idIncomeSource, 0),
        ISNULL(@Amount, 0), ISNULL(@FPA, 0), @DateIncome, ISNULL(@IncomeSource, ''), ISNULL(@Receipt, ''), ISNULL(@Comments, ''));
END
