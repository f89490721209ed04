CREATE PROCEDURE usp_GetOutcomeLookups
    @idBudget INT
AS
BEGIN
    -- ForecastRest = forecast minus the non-cancelled payments of the code in this budget
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo,
        CAST(BC.AmountForecast - ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes AS O
            WHERE O.isCancelled = 0 AND O.idBudget = @idBudget AND O.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS ForecastRest
    FROM tblBudgetCodes AS BC JOIN tblBudgetDrawing AS BD ON BC.idDrawingBudget = BD.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isOutcome = 1 AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
    SELECT ID, Title, isForAPD FROM LookupInvoiceTypes ORDER BY Title;
    SELECT ID, Title, idDrawingBudget FROM LookupOutcomeTypes ORDER BY Title;
    SELECT idDrawingBudget, BudgetCode, Title
    FROM tblBudgetDrawing
    WHERE isOutcome = 1 AND isCumulator = 1
        AND (idDrawingBudget IN (SELECT idDrawingBudget FROM tblBudgetCodes WHERE idBudget = @idBudget)
          OR idDrawingBudget IN (SELECT D.CumulateTo FROM tblBudgetCodes AS C JOIN tblBudgetDrawing AS D ON C.idDrawingBudget = D.idDrawingBudget WHERE C.idBudget = @idBudget))
    ORDER BY Title;
END
