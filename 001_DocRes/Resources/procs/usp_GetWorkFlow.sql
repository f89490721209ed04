CREATE PROCEDURE usp_GetWorkFlow
AS
BEGIN
    -- 0: the outcome codes a unit may be given (cumulators only group them)
    SELECT idDrawingBudget, BudgetCode, Title, isOutcome
    FROM tblBudgetDrawing
    WHERE isOutcome = 1 AND isCumulator = 0
    ORDER BY BudgetCode;
    -- 1: the units
    SELECT idLabor, Code, Title, isActive, isUploaded, hasChanges
    FROM WorkFlowLabors
    ORDER BY Title;
    -- 2: the codes assigned to the units
    SELECT idItem, idLabor, idDrawingBudget, isActive, isUploaded, toMonitor, hasChanges
    FROM WorkFlowItems
    ORDER BY idLabor, idItem;
END
