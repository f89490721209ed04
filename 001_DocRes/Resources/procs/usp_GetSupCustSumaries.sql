CREATE PROCEDURE usp_GetSupCustSumaries
    @idBudget INT
AS
BEGIN
    -- Suppliers: the year's payment vouchers marked for the report, per supplier and bill, net of VAT (no ID column: the caller adds it)
    SELECT O.idBill, O.idSupplier, CAST(SUM(O.Amount - O.FPA) AS MONEY) AS Sumary, CAST(COUNT(O.idOutcome) AS INT) AS Invoices, S.AFM, S.Title, S.Address
    FROM tblOutcomes AS O JOIN LookupSuppliers AS S ON O.idSupplier = S.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.ToCustSup = 1
    GROUP BY O.idBill, O.idSupplier, S.AFM, S.Title, S.Address
    ORDER BY S.Title;
    -- Customers: the year's income vouchers with a customer; ID is numbered by the caller
    SELECT CAST(0 AS INT) AS ID, I.idSupplier, CAST(SUM(I.Amount - I.FPA) AS MONEY) AS Sumary, CAST(COUNT(I.idIncome) AS INT) AS Invoices, S.AFM, S.Title, S.Address
    FROM tblIncomes AS I JOIN LookupSuppliers AS S ON I.idSupplier = S.idSupplier
    WHERE I.idBudget = @idBudget AND I.isCancelled = 0 AND I.idSupplier > 0
    GROUP BY I.idSupplier, S.AFM, S.Title, S.Address
    ORDER BY S.Title;
    -- PartBills: bills paid by several vouchers count once, with the bill's net value
    SELECT B.idBill, B.idSupplier, CAST(B.Amount - B.FPA AS MONEY) AS Sumary
    FROM tblBills AS B
    WHERE (SELECT COUNT(O.idOutcome) FROM tblOutcomes AS O WHERE O.idBill = B.idBill AND O.idBudget = @idBudget AND O.isCancelled = 0 AND O.ToCustSup = 1) > 1;
    -- LockedBills: finalised bills of the year's vouchers
    SELECT B.idBill, B.idSupplier, B.Amount, B.FPA, S.AFM, S.Title, S.Address
    FROM tblBills AS B JOIN LookupSuppliers AS S ON B.idSupplier = S.idSupplier
    WHERE B.isLocked = 1 AND B.ToCustSup = 1
        AND B.idBill IN (SELECT O.idBill FROM tblOutcomes AS O WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.ToCustSup = 1);
END
