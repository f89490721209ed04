CREATE PROCEDURE usp_GetSuppliers
AS
BEGIN
    -- Used = vouchers, expense receipts and bills that name the supplier (a used supplier is not deleted)
    SELECT S.idSupplier, S.idCategory, C.Title AS Category, S.Title, S.Address, S.AFM, S.DOY, S.isActive,
        CAST((SELECT COUNT(O.idOutcome) FROM tblOutcomes AS O WHERE O.idSupplier = S.idSupplier)
            + (SELECT COUNT(A.idAPD) FROM tblAPDs AS A WHERE A.idSupplier = S.idSupplier)
            + (SELECT COUNT(B.idBill) FROM tblBills AS B WHERE B.idSupplier = S.idSupplier)
            + (SELECT COUNT(I.idIncome) FROM tblIncomes AS I WHERE I.idSupplier = S.idSupplier) AS INT) AS Used
    FROM LookupSuppliers AS S
    LEFT JOIN LookupSupplierCategories AS C ON S.idCategory = C.ID
    ORDER BY S.Title;
END
