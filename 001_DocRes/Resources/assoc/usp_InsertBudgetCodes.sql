CREATE PROCEDURE usp_InsertBudgetCodes
    @idBudget INT,
    @idDrawingBudget INT,
    @AmountForecast MONEY = 0,
    @idUser INT = 0
AS
BEGIN
    IF NOT EXISTS (SELECT 1 FROM tblBudgetCodes WHERE idBudget = @idBudget AND idDrawingBudget = @idDrawingBudget)
    BEGIN
        INSERT INTO tblBudgetCodes (idBudget, idDrawingBudget, AmountForecast)
        VALUES (@idBudget, @idDrawingBudget, ISNULL(@AmountForecast, 0));
    END
END
