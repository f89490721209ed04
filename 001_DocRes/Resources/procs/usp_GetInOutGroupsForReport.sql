CREATE PROCEDURE usp_GetInOutGroupsForReport
    @idBudget INT
AS
BEGIN
    DECLARE @idSource INT;
    SET @idSource = @idBudget;
    IF NOT EXISTS (SELECT 1 FROM LookupInOutGroups WHERE idBudget = @idBudget)
    BEGIN
        SET @idSource = 0;
    END
    SELECT G.isGroup, G.isOutcome, G.idGroup, CAST(0 AS MONEY) AS Sumary, G.Numbering, G.Label, G.idParent
    FROM LookupInOutGroups G
    WHERE G.idBudget = @idSource
    ORDER BY G.isOutcome, G.idGroup;
    SELECT IG.idGroup, IG.idDrawingBudget,
        CAST(ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget
            AND I.idDrawingBudget = IG.idDrawingBudget AND I.isCancelled = 0), 0) AS MONEY) AS Incomes
    FROM tblInOutGroups IG JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = IG.idDrawingBudget
    WHERE IG.idBudget = @idBudget AND BD.isOutcome = 0;
    SELECT IG.idGroup, IG.idDrawingBudget,
        CAST(ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget
            AND O.idDrawingBudget = IG.idDrawingBudget AND O.isCancelled = 0), 0) AS MONEY) AS Outcomes
    FROM tblInOutGroups IG JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = IG.idDrawingBudget
    WHERE IG.idBudget = @idBudget AND BD.isOutcome = 1;
END
