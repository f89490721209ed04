CREATE PROCEDURE usp_GetInvoiceCancellation
    @idCancel BIGINT
AS
BEGIN
    -- the cancellation with the cancelled voucher; Reason is rewritten by the caller
    IF (SELECT isOutcome FROM tblInvoiceCancellations WHERE idCancel = @idCancel) = 1
    BEGIN
        SELECT IC.idCancel, IC.DateCancel, CAST(IC.Reason AS NVARCHAR(2000)) AS Reason, IC.isOutcome, IC.idInvoice, O.DateOutcome AS DateInvoice,
            O.Amount, CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
            CAST(ISNULL(OT.Title, '') AS NVARCHAR(100)) AS InvoiceTitle, CAST(ISNULL(S.Title, '') AS NVARCHAR(200)) AS Supplier,
            CAST('ΕΝΤΑΛΜΑ ΠΛΗΡΩΜΗΣ' AS NVARCHAR(50)) AS VoucherKind, B.BudgetYear
        FROM tblInvoiceCancellations AS IC
        JOIN tblOutcomes AS O ON IC.idInvoice = O.idOutcome
        LEFT JOIN tblBudgets AS B ON O.idBudget = B.idBudget
        LEFT JOIN tblBudgetDrawing AS BD ON O.idDrawingBudget = BD.idDrawingBudget
        LEFT JOIN LookupOutcomeTypes AS OT ON O.idOutcomeType = OT.ID
        LEFT JOIN LookupSuppliers AS S ON O.idSupplier = S.idSupplier
        WHERE IC.idCancel = @idCancel;
    END
    ELSE
    BEGIN
        SELECT IC.idCancel, IC.DateCancel, CAST(IC.Reason AS NVARCHAR(2000)) AS Reason, IC.isOutcome, IC.idInvoice, I.DateIncome AS DateInvoice,
            I.Amount, CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
            CAST(ISNULL(LIT.Title, '') AS NVARCHAR(100)) AS InvoiceTitle, CAST(ISNULL(S.Title, '') AS NVARCHAR(200)) AS Supplier,
            CAST('ΕΝΤΑΛΜΑ ΕΙΣΠΡΑΞΗΣ' AS NVARCHAR(50)) AS VoucherKind, B.BudgetYear
        FROM tblInvoiceCancellations AS IC
        JOIN tblIncomes AS I ON IC.idInvoice = I.idIncome
        LEFT JOIN tblBudgets AS B ON I.idBudget = B.idBudget
        LEFT JOIN tblBudgetDrawing AS BD ON I.idDrawingBudget = BD.idDrawingBudget
        LEFT JOIN LookupIncomeTypes AS LIT ON I.idIncomeType = LIT.ID
        LEFT JOIN LookupSuppliers AS S ON I.idSupplier = S.idSupplier
        WHERE IC.idCancel = @idCancel;
    END
END
