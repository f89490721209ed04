CREATE PROCEDURE usp_GetDeductions
    @idBudget INT
AS
BEGIN
    SELECT O.idOutcome, O.DateOutcome, O.DateBill, O.Receipt, S.Title AS Supplier, S.AFM, O.Amount, O.FPA,
        O.TaxPercent, O.TaxAmount, O.MTPYAmount, O.MTPYStampAmount, O.MTPYOGAAmount, O.IKAEmployerAmount, O.IKAEmployeeAmount
    FROM tblOutcomes O LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0
      AND O.TaxAmount + O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount + O.IKAEmployerAmount + O.IKAEmployeeAmount > 0
    ORDER BY O.idOutcome;
END
