CREATE PROCEDURE usp_GetInOutGroups
    @idBudget INT
AS
BEGIN
    IF NOT EXISTS (SELECT 1 FROM LookupInOutGroups WHERE idBudget = @idBudget)
    BEGIN
        INSERT INTO LookupInOutGroups (idGroup, idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering)
        SELECT idGroup, @idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering
        FROM LookupInOutGroups WHERE idBudget = 0;
    END
    SELECT G.idGroup, G.idParent, G.Label, G.isGroup, G.isEditable, G.isOutcome, G.Numbering
    FROM LookupInOutGroups G
    WHERE G.idBudget = @idBudget
    ORDER BY G.isOutcome, G.idGroup;
    SELECT IG.idGroup, IG.idDrawingBudget
    FROM tblInOutGroups IG
    WHERE IG.idBudget = @idBudget;
    SELECT BD.idDrawingBudget, BD.isOutcome, BD.BudgetCode, BD.Title, BD.CumulateTo
    FROM tblBudgetCodes BC JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = BC.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
    SELECT BD.idDrawingBudget, BD.Title
    FROM tblBudgetDrawing BD
    WHERE BD.isCumulator = 1
    ORDER BY BD.BudgetCode;
END
