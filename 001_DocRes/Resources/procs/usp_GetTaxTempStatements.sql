CREATE PROCEDURE usp_GetTaxTempStatements
    @idBudget INT
AS
BEGIN
    SELECT idDrawingBudget, BudgetCode, Title FROM tblBudgetDrawing;

    SELECT O.idOutcome, O.idDrawingBudget, D.CumulateTo, O.Amount
    FROM tblOutcomes O JOIN tblBudgetDrawing D ON D.idDrawingBudget = O.idDrawingBudget
    WHERE O.isCancelled = 0 AND O.idOutcome IN (SELECT idOutcome FROM tblTaxTempStatements WHERE idBudget = @idBudget);

    SELECT idStatement, idOutcome, BiMonth, DateFrom, DateTo, DateStatement,
        CAST('' AS NVARCHAR(100)) AS BiMonthName, CAST('' AS NVARCHAR(250)) AS Outcome,
        CAST(0 AS INT) AS OutcomeExist, CAST(0 AS MONEY) AS Amount
    FROM tblTaxTempStatements WHERE idBudget = @idBudget
    ORDER BY DateFrom DESC, idStatement DESC;
END
