CREATE PROCEDURE usp_GetBudgetCodesFUT
    @idBudget INT
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.isOutcome, BD.CumulateTo, BD.BudgetCode, BD.Title, BC.AmountForecast,
        CAST(0 AS MONEY) AS NewForeCast,
        CAST(CASE WHEN BD.isOutcome = 1 THEN 'Δαπάνη' ELSE 'Έσοδο' END AS NVARCHAR(10)) AS CodeUse
    FROM tblBudgetCodes BC JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = BC.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
END
