CREATE PROCEDURE usp_GetOutcomeLaborLookups
    @idBudget INT
AS
BEGIN
    -- Codes: the budget's outcome codes (not the cumulators)
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo
    FROM tblBudgetCodes AS BC JOIN tblBudgetDrawing AS BD ON BC.idDrawingBudget = BD.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isOutcome = 1 AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
    -- InvoiceTypes, OutcomeTypes
    SELECT ID, Title FROM LookupInvoiceTypes ORDER BY Title;
    SELECT ID, Title, idDrawingBudget FROM LookupOutcomeTypes ORDER BY Title;
    -- Cumulators: parents of the codes above
    SELECT idDrawingBudget, Title
    FROM tblBudgetDrawing
    WHERE isOutcome = 1 AND isCumulator = 1
    ORDER BY Title;
    -- Labors
    SELECT idLabor, Title FROM WorkFlowLabors ORDER BY Title;
END
