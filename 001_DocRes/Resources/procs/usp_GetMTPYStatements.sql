CREATE PROCEDURE usp_GetMTPYStatements
    @idBudget INT
AS
BEGIN
    SELECT idDrawingBudget, BudgetCode, Title FROM tblBudgetDrawing;

    SELECT O.idOutcome, O.idDrawingBudget, D.CumulateTo, O.Amount
    FROM tblOutcomes O JOIN tblBudgetDrawing D ON D.idDrawingBudget = O.idDrawingBudget
    WHERE O.isCancelled = 0 AND O.idOutcome IN (SELECT idOutcome FROM MTPYStatements WHERE idBudget = @idBudget);

    SELECT idStatement, idOutcome, DateStatement, DateFrom, DateTo,
        CAST('' AS NVARCHAR(100)) AS TimeFrame, CAST('' AS NVARCHAR(250)) AS Outcome,
        CAST(0 AS INT) AS OutcomeExist, CAST(0 AS MONEY) AS Amount
    FROM MTPYStatements WHERE idBudget = @idBudget
    ORDER BY DateStatement DESC, idStatement DESC;

    SELECT O.idOutcome, O.DateOutcome, O.Amount, S.Title AS Supplier, O.Receipt, S.AFM, O.FPA, O.DateBill,
        O.MTPYPercent, O.MTPYStampPercent, O.MTPYOGAPercent, O.MTPYAmount, O.MTPYStampAmount, O.MTPYOGAAmount,
        CAST(O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount AS MONEY) AS MTPYSum
    FROM tblOutcomes O LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM MTPYStatementItems I JOIN MTPYStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget)
    ORDER BY O.idOutcome;
END
