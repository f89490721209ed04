CREATE PROCEDURE usp_GetOutcomeBudgetCodes
    @idBudget INT
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo, BC.AmountForecast
    FROM tblBudgetCodes BC JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = BC.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isOutcome = 1 AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
END
