CREATE PROCEDURE usp_GetIncomesByReason
    @idBudget INT,
    @DateStart DATETIME,
    @DateEnd DATETIME
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 0 AND BD.isCumulator = 1
    ORDER BY BD.BudgetCode;
    SELECT X.ID, X.idDrawingBudget, ISNULL(T.Title, '') AS Title, BD.BudgetCode, BD.Title AS CodeTitle, BD.CumulateTo
    FROM (SELECT DISTINCT I.idIncomeType AS ID, I.idDrawingBudget FROM tblIncomes I
            WHERE I.idBudget = @idBudget AND I.isCancelled = 0 AND DATEDIFF(DAY, @DateStart, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateEnd) >= 0) X
        JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = X.idDrawingBudget
        LEFT JOIN LookupIncomeTypes T ON T.ID = X.ID
    ORDER BY BD.BudgetCode, T.Title;
    SELECT I.idIncomeType, I.idDrawingBudget, BD.CumulateTo, CAST(SUM(I.Amount) AS MONEY) AS SumPaid
    FROM tblIncomes I JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = I.idDrawingBudget
    WHERE I.idBudget = @idBudget AND I.isCancelled = 0 AND DATEDIFF(DAY, @DateStart, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateEnd) >= 0
    GROUP BY I.idIncomeType, I.idDrawingBudget, BD.CumulateTo;
END
