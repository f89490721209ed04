CREATE PROCEDURE usp_GetTaxStatement
    @idStatement INT
AS
BEGIN
    SELECT O.idOutcome, O.idSupplier, ISNULL(K.Title, '') AS Category, S.Title AS Company, S.AFM, S.DOY, S.Address,
        O.DateOutcome, O.DateBill, O.Receipt, O.Amount, O.FPA, O.TaxPercent, O.TaxAmount,
        CAST('' AS NVARCHAR(100)) AS TaxLabel, CAST(0 AS MONEY) AS PureAmount
    FROM tblStatementItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
        LEFT JOIN LookupSupplierCategories K ON K.ID = S.idCategory
    WHERE I.idStatement = @idStatement
    ORDER BY S.Title, O.idOutcome;
END
