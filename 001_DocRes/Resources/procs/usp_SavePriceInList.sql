CREATE PROCEDURE usp_SavePriceInList
    @idBudget INT,
    @idPrice INT = 0,
    @idDrawingBudget INT,
    @idIncomeType INT,
    @Period INT = 0,
    @Amount MONEY = 0,
    @Title NVARCHAR(100) = '',
    @DateStart DATETIME,
    @DateEnd DATETIME = NULL,
    @isUnpredict BIT = 0
AS
BEGIN
    IF ISNULL(@idPrice, 0) = 0
    BEGIN
        INSERT INTO PriceList (idBudget, Title, Amount, Period, idDrawingBudget, idIncomeType, DateStart, DateEnd, isUnpredict)
        VALUES (@idBudget, ISNULL(@Title, ''), ISNULL(@Amount, 0), ISNULL(@Period, 0), @idDrawingBudget, @idIncomeType, @DateStart, @DateEnd, ISNULL(@isUnpredict, 0));
    END
    ELSE
    BEGIN
        UPDATE PriceList SET Title = ISNULL(@Title, ''), Amount = ISNULL(@Amount, 0), Period = ISNULL(@Period, 0), idDrawingBudget = @idDrawingBudget,
            idIncomeType = @idIncomeType, DateStart = @DateStart, DateEnd = @DateEnd, isUnpredict = ISNULL(@isUnpredict, 0)
        WHERE idPrice = @idPrice;
    END
END
