CREATE PROCEDURE usp_GetOutcomesTemp
AS
BEGIN
    -- the callers renumber idOutcome 1..n and fill OutcomeAmount, Deductions and BudgetCodeTitle; the row order is the posting order
    SELECT T.idOutcome, T.DateOutcome, CAST('' AS NVARCHAR(300)) AS BudgetCodeTitle, T.OutcomeType, T.InvoiceType, T.Receipt, T.DateBill,
        T.Amount, T.TaxAmount, CAST(0 AS MONEY) AS Deductions, CAST(0 AS MONEY) AS OutcomeAmount,
        T.idBill, T.idDrawingBudget, T.idOutcomeType, T.idSupplier, T.idInvoiceType, T.FPA, T.Comments, T.TaxPercent, T.TaxComments,
        T.MTPYPercent, T.IKAEmployerPercent, T.IKAEmployeePercent, T.ToCustSup,
        CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
        CAST(ISNULL(BD.CumulateTo, 0) AS INT) AS CumulateTo
    FROM OutcomesTemp AS T
    LEFT JOIN tblBudgetDrawing AS BD ON T.idDrawingBudget = BD.idDrawingBudget
    ORDER BY T.DateOutcome, T.idOutcome;
END
