CREATE PROCEDURE usp_GetAPD
    @idAPD INT
AS
BEGIN
    SELECT A.idAPD, A.idSupplier, A.Amount, A.TaxAmount, A.StampAmount, A.Reason, A.DateAPD, A.isPaid,
        CAST(ISNULL(S.Title, '') AS NVARCHAR(100)) AS Supplier, CAST(ISNULL(S.AFM, '') AS NVARCHAR(9)) AS AFM,
        CAST(ISNULL(S.DOY, '') AS NVARCHAR(50)) AS DOY, CAST(ISNULL(S.Address, '') AS NVARCHAR(150)) AS Address,
        CAST(ISNULL(C.Title, '') AS NVARCHAR(100)) AS Category
    FROM tblAPDs AS A
    LEFT JOIN LookupSuppliers AS S ON A.idSupplier = S.idSupplier
    LEFT JOIN LookupSupplierCategories AS C ON S.idCategory = C.ID
    WHERE A.idAPD = @idAPD;
END
