CREATE PROCEDURE usp_GetSupplierSumary
    @idBudget INT,
    @idSupplier INT
AS
BEGIN
    -- always one row: the year's expense receipts of the supplier for services (1) and sales of goods (2)
    SELECT CAST(ISNULL((SELECT SUM(Amount) FROM tblAPDs WHERE APDType = 1 AND idSupplier = @idSupplier AND idBudget = @idBudget), 0) AS MONEY) AS APDTotalServices,
        CAST(ISNULL((SELECT SUM(Amount) FROM tblAPDs WHERE APDType = 2 AND idSupplier = @idSupplier AND idBudget = @idBudget), 0) AS MONEY) AS APDTotalSales;
END
