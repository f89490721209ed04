CREATE PROCEDURE usp_GetTaxCertificate
    @idCertif INT
AS
BEGIN
    SELECT S.idSupplier, S.Title, S.Address, S.AFM, S.DOY, S.CompanyType, S.Representative, S.Phone, S.Fax, S.Mobile, S.Email,
        ISNULL(K.Title, '') AS Category
    FROM tblTaxCertif C JOIN LookupSuppliers S ON S.idSupplier = C.idSupplier
        LEFT JOIN LookupSupplierCategories K ON K.ID = S.idCategory
    WHERE C.idCertif = @idCertif;

    SELECT C.idCertif, C.idBudget, C.idSupplier, C.DateCertif, B.BudgetYear,
        CAST(ISNULL((SELECT SUM(O.Amount) FROM tblTaxCertifItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome WHERE I.idCertif = C.idCertif), 0) AS MONEY) AS Amount,
        CAST(ISNULL((SELECT SUM(O.TaxAmount) FROM tblTaxCertifItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome WHERE I.idCertif = C.idCertif), 0) AS MONEY) AS TaxAmount
    FROM tblTaxCertif C LEFT JOIN tblBudgets B ON B.idBudget = C.idBudget
    WHERE C.idCertif = @idCertif;

    SELECT O.idOutcome, O.DateOutcome, O.DateBill, O.Receipt, O.Amount, O.FPA,
        CAST(O.Amount - O.FPA AS MONEY) AS PureAmount, O.TaxPercent, O.TaxAmount,
        CAST('' AS NVARCHAR(100)) AS TaxLabel
    FROM tblTaxCertifItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
    WHERE I.idCertif = @idCertif
    ORDER BY O.idOutcome;
END
