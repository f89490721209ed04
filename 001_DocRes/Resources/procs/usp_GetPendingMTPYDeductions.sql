CREATE PROCEDURE usp_GetPendingMTPYDeductions
    @idBudget INT
AS
BEGIN
    SELECT O.idOutcome, O.DateOutcome, O.Amount, S.Title AS Supplier, O.Receipt, S.AFM, O.FPA, O.DateBill,
        O.MTPYPercent, O.MTPYStampPercent, O.MTPYOGAPercent, O.MTPYAmount, O.MTPYStampAmount, O.MTPYOGAAmount,
        CAST(O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount AS MONEY) AS MTPYSum
    FROM tblOutcomes O LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM MTPYStatementItems I JOIN MTPYStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget)
    ORDER BY O.idOutcome;
END
