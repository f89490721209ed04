CREATE PROCEDURE usp_GetCodesNotUsed
    @idBudget INT
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isOutcome, BD.CumulateTo
    FROM tblBudgetDrawing BD
    WHERE BD.isCumulator = 0
        AND NOT EXISTS (SELECT 1 FROM tblBudgetCodes BC WHERE BC.idBudget = @idBudget AND BC.idDrawingBudget = BD.idDrawingBudget)
    ORDER BY BD.BudgetCode;
END
