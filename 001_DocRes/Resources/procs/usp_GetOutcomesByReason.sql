CREATE PROCEDURE usp_GetOutcomesByReason
    @idBudget INT,
    @DateStart DATETIME,
    @DateEnd DATETIME
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 1 AND BD.isCumulator = 1
    ORDER BY BD.BudgetCode;
    SELECT X.ID, X.idDrawingBudget, ISNULL(T.Title, '') AS Title, BD.BudgetCode, BD.Title AS CodeTitle, BD.CumulateTo
    FROM (SELECT DISTINCT O.idOutcomeType AS ID, O.idDrawingBudget FROM tblOutcomes O
            WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND DATEDIFF(DAY, @DateStart, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateEnd) >= 0) X
        JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = X.idDrawingBudget
        LEFT JOIN LookupOutcomeTypes T ON T.ID = X.ID
    ORDER BY BD.BudgetCode, T.Title;
    SELECT O.idOutcomeType, O.idDrawingBudget, BD.CumulateTo, CAST(SUM(O.Amount) AS MONEY) AS SumPaid
    FROM tblOutcomes O JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = O.idDrawingBudget
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND DATEDIFF(DAY, @DateStart, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateEnd) >= 0
    GROUP BY O.idOutcomeType, O.idDrawingBudget, BD.CumulateTo;
END
