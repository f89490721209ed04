CREATE PROCEDURE usp_GetTaxStatements
    @idBudget INT,
    @TaxPurpose INT = 0,
    @Month INT = 0
AS
BEGIN
    SELECT idDrawingBudget, BudgetCode, Title FROM tblBudgetDrawing;

    SELECT O.idOutcome, O.idDrawingBudget, D.CumulateTo, O.Amount
    FROM tblOutcomes O JOIN tblBudgetDrawing D ON D.idDrawingBudget = O.idDrawingBudget
    WHERE O.isCancelled = 0 AND O.idOutcome IN (SELECT idOutcome FROM tblTaxStatements WHERE idBudget = @idBudget);

    SELECT idStatement, idOutcome, StatmentMonth, DateStatement,
        CAST('' AS NVARCHAR(50)) AS MonthName, CAST('' AS NVARCHAR(250)) AS Outcome,
        CAST(0 AS INT) AS OutcomeExist, CAST(0 AS MONEY) AS Amount
    FROM tblTaxStatements WHERE idBudget = @idBudget AND TaxPurpose = @TaxPurpose
    ORDER BY StatmentMonth DESC, idStatement DESC;

    SELECT O.idSupplier, ISNULL(K.Title, '') AS Category, S.Title AS Company, S.AFM, S.DOY, S.Address, O.DateBill,
        O.Amount, O.FPA, O.TaxPercent, O.TaxAmount,
        CAST('' AS NVARCHAR(100)) AS TaxLabel, CAST(0 AS MONEY) AS PureAmount, O.idOutcome
    FROM tblOutcomes O LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
        LEFT JOIN LookupSupplierCategories K ON K.ID = S.idCategory
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.idAPD = 0 AND O.TaxPurpose = @TaxPurpose AND O.TaxAmount > 0
      AND MONTH(O.DateOutcome) = @Month
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM tblStatementItems I JOIN tblTaxStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget)
    ORDER BY S.Title, O.idOutcome;
END
