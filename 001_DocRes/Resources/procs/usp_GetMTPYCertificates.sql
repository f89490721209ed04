CREATE PROCEDURE usp_GetMTPYCertificates
    @idBudget INT,
    @Title NVARCHAR(50) = '%',
    @AFM NVARCHAR(10) = '%',
    @DOY NVARCHAR(30) = '%'
AS
BEGIN
    SELECT S.idSupplier, S.Title, S.AFM, S.Address, S.DOY,
        CAST(SUM(O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount) AS MONEY) AS TaxSum
    FROM tblOutcomes O JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND S.idSupplier NOT IN (SELECT idSupplier FROM MTPYCertif WHERE idBudget = @idBudget)
      AND S.Title LIKE @Title AND S.AFM LIKE @AFM AND S.DOY LIKE @DOY
    GROUP BY S.idSupplier, S.Title, S.AFM, S.Address, S.DOY
    ORDER BY S.Title;

    SELECT C.idCertif, C.idSupplier, C.DateCertif, S.Title, S.AFM, S.Address, S.DOY,
        CAST(ISNULL((SELECT SUM(O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount) FROM MTPYCertifItems I JOIN tblOutcomes O ON O.idOutcome = I.idOutcome
                     WHERE I.idCertif = C.idCertif), 0) AS MONEY) AS TaxAmount
    FROM MTPYCertif C JOIN LookupSuppliers S ON S.idSupplier = C.idSupplier
    WHERE C.idBudget = @idBudget AND S.Title LIKE @Title AND S.AFM LIKE @AFM AND S.DOY LIKE @DOY
    ORDER BY C.DateCertif DESC, C.idCertif DESC;
END
