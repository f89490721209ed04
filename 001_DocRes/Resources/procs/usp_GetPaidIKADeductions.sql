CREATE PROCEDURE usp_GetPaidIKADeductions
    @idBudget INT
AS
BEGIN
    SELECT T.idStatement, T.DateStatement, O.idOutcome, O.DateOutcome, O.Amount, S.Title AS Supplier, O.Receipt, S.AFM, O.FPA, O.DateBill,
        O.IKAEmployerPercent, O.IKAEmployeePercent, O.IKAEmployerAmount, O.IKAEmployeeAmount,
        CAST(O.IKAEmployerAmount + O.IKAEmployeeAmount AS MONEY) AS IKASum
    FROM IKAStatements T JOIN IKAStatementItems I ON I.idStatement = T.idStatement
        JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE T.idBudget = @idBudget
    ORDER BY T.idStatement, O.idOutcome;
END
