CREATE PROCEDURE usp_GetAPDForReport
    @idAPD INT
AS
BEGIN
    SELECT A.idAPD, A.DateAPD, A.APDType, A.Reason, A.Amount, A.TaxPercent, A.TaxAmount, A.StampPercent, A.StampPercentTax, A.StampPercentOGA,
        A.StampAmountTax, A.StampAmountOGA, A.StampAmount, A.PureAmount, A.PureAmountText, A.PayAmountText, A.isPaid, A.isCancelled,
        CAST(ISNULL(S.Title, '') AS NVARCHAR(100)) AS Supplier, CAST(ISNULL(S.AFM, '') AS NVARCHAR(9)) AS AFM,
        CAST(ISNULL(S.DOY, '') AS NVARCHAR(50)) AS DOY, CAST(ISNULL(S.Address, '') AS NVARCHAR(150)) AS Address,
        CAST(ISNULL(C.Title, '') AS NVARCHAR(100)) AS Category,
        CAST(ISNULL((SELECT BudgetYear FROM tblBudgets WHERE idBudget = A.idBudget), 0) AS INT) AS BudgetYear
    FROM tblAPDs AS A
    LEFT JOIN LookupSuppliers AS S ON A.idSupplier = S.idSupplier
    LEFT JOIN LookupSupplierCategories AS C ON S.idCategory = C.ID
    WHERE A.idAPD = @idAPD;
END
