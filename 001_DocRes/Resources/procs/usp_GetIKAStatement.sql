CREATE PROCEDURE usp_GetIKAStatement
    @idSatetement INT
AS
BEGIN
    SELECT T.idStatement, T.idBudget, T.idOutcome, T.DateStatement, T.DateFrom, T.DateTo,
        O.Amount AS OutcomeAmount, O.DateOutcome
    FROM IKAStatements T LEFT JOIN tblOutcomes O ON O.idOutcome = T.idOutcome
    WHERE T.idStatement = @idSatetement;

    SELECT CAST(0 AS INT) AS ID, O.idOutcome, O.DateOutcome, O.DateBill, O.Receipt, S.Title AS Supplier, S.AFM, S.DOY, S.Address,
        O.Amount, O.FPA, CAST(0 AS MONEY) AS PureAmount,
        O.IKAEmployerPercent, O.IKAEmployeePercent, O.IKAEmployerAmount, O.IKAEmployeeAmount,
        CAST(0 AS MONEY) AS IKASum
    FROM IKAStatementItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE I.idStatement = @idSatetement
    ORDER BY O.idOutcome;
END
