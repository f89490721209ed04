CREATE PROCEDURE usp_GetBudgetDrawing
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.isOutcome,
        CAST(CASE WHEN BD.isCumulator = 1 THEN 0 ELSE 1 END AS BIT) AS UsedInBudgets,
        BD.isCumulator, BD.CumulateTo, BD.Title,
        CAST((SELECT COUNT(*) FROM tblBudgetCodes C WHERE C.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM tblIncomes I WHERE I.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM tblOutcomes O WHERE O.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM tblBills B WHERE B.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM LookupIncomeTypes IT WHERE IT.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM LookupOutcomeTypes OT WHERE OT.idDrawingBudget = BD.idDrawingBudget)
            + (SELECT COUNT(*) FROM tblBudgetDrawing K WHERE K.CumulateTo = BD.idDrawingBudget) AS INT) AS UsedBy,
        ISNULL((SELECT P.BudgetCode FROM tblBudgetDrawing P WHERE P.idDrawingBudget = BD.CumulateTo), '') AS CumulateCode
    FROM tblBudgetDrawing BD
    ORDER BY BD.BudgetCode;
END
