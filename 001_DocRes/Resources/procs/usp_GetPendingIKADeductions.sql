CREATE PROCEDURE usp_GetPendingIKADeductions
    @idBudget INT
AS
BEGIN
    SELECT O.idOutcome, O.DateOutcome, O.Amount, S.Title AS Supplier, O.Receipt, S.AFM, O.FPA, O.DateBill,
        O.IKAEmployerPercent, O.IKAEmployeePercent, O.IKAEmployerAmount, O.IKAEmployeeAmount,
        CAST(O.IKAEmployerAmount + O.IKAEmployeeAmount AS MONEY) AS IKASum
    FROM tblOutcomes O LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.IKAEmployerAmount + O.IKAEmployeeAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM IKAStatementItems I JOIN IKAStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget)
    ORDER BY O.idOutcome;
END
