CREATE PROCEDURE usp_GetPaidMTPYDeductions
    @idBudget INT
AS
BEGIN
    SELECT T.idStatement, T.DateStatement, O.idOutcome, O.DateOutcome, O.Amount, S.Title AS Supplier, O.Receipt, S.AFM, O.FPA, O.DateBill,
        O.MTPYPercent, O.MTPYStampPercent, O.MTPYOGAPercent, O.MTPYAmount, O.MTPYStampAmount, O.MTPYOGAAmount,
        CAST(O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount AS MONEY) AS MTPYSum
    FROM MTPYStatements T JOIN MTPYStatementItems I ON I.idStatement = T.idStatement
        JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE T.idBudget = @idBudget
    ORDER BY T.idStatement, O.idOutcome;
END
