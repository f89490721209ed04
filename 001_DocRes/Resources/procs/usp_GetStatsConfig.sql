CREATE PROCEDURE usp_GetStatsConfig
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isOutcome
    FROM tblBudgetDrawing BD
    WHERE BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
    SELECT G.idGroup, G.Title, G.isOutcome, G.idOrder
    FROM InOutGroups G
    ORDER BY G.isOutcome, G.idOrder;
    SELECT GI.idItem, GI.idGroup, GI.idDrawingBudget, GI.idOrder
    FROM InOutGroupItems GI
    ORDER BY GI.idGroup, GI.idOrder;
END
