CREATE PROCEDURE usp_GetMovements
    @idBudget INT
AS
BEGIN
    SELECT X.AmountMonth, CAST('' AS NVARCHAR(20)) AS MonthName, X.isOutcome, X.BudgetCode, X.Title, CAST(X.Amounts AS MONEY) AS Amounts
    FROM (SELECT CAST(MONTH(I.DateIncome) AS INT) AS AmountMonth, CAST(0 AS BIT) AS isOutcome, BD.BudgetCode, BD.Title,
                CAST(SUM(I.Amount) AS MONEY) AS Amounts
            FROM tblIncomes I JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = I.idDrawingBudget
            WHERE I.idBudget = @idBudget AND I.isCancelled = 0
            GROUP BY MONTH(I.DateIncome), BD.BudgetCode, BD.Title
        UNION ALL
        SELECT CAST(MONTH(O.DateOutcome) AS INT) AS AmountMonth, CAST(1 AS BIT) AS isOutcome, BD.BudgetCode, BD.Title,
                CAST(SUM(O.Amount) AS MONEY) AS Amounts
            FROM tblOutcomes O JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = O.idDrawingBudget
            WHERE O.idBudget = @idBudget AND O.isCancelled = 0
            GROUP BY MONTH(O.DateOutcome), BD.BudgetCode, BD.Title) X
    ORDER BY X.AmountMonth, X.isOutcome, X.BudgetCode;
END
