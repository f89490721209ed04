CREATE PROCEDURE usp_GetBudgetCodes
    @idBudget INT,
    @AmountForecast MONEY = NULL
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BC.AmountForecast,
        CAST(CASE WHEN BD.isOutcome = 1
            THEN ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = BC.idBudget
                         AND O.idDrawingBudget = BD.idDrawingBudget AND O.isCancelled = 0), 0)
            ELSE ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = BC.idBudget
                         AND I.idDrawingBudget = BD.idDrawingBudget AND I.isCancelled = 0), 0) END AS MONEY) AS AmountDone,
        CAST(CASE WHEN BD.isOutcome = 1 THEN 'Δαπάνη' ELSE 'Έσοδο' END AS NVARCHAR(10)) AS CodeUse,
        BD.isOutcome, BD.CumulateTo
    FROM tblBudgetCodes BC JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = BC.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
END
