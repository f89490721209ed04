CREATE PROCEDURE usp_CreateBudget
    @BudgetYear INT,
    @UsedFunds MONEY = 0
AS
BEGIN
    DECLARE @idBudget INT;
    DECLARE @idPrev INT;
    IF EXISTS (SELECT 1 FROM tblBudgets WHERE BudgetYear = @BudgetYear)
    BEGIN
        SELECT 0 AS idBudget;
        RETURN;
    END
    SELECT @idPrev = MAX(idBudget) FROM tblBudgets
    WHERE BudgetYear = (SELECT MAX(BudgetYear) FROM tblBudgets WHERE BudgetYear < @BudgetYear);
    INSERT INTO tblBudgets (BudgetYear, UsedFunds, isActive, isClosed, IsModification)
    VALUES (@BudgetYear, ISNULL(@UsedFunds, 0), 0, 0, 0);
    SET @idBudget = SCOPE_IDENTITY();
    INSERT INTO tblBudgetCodes (idBudget, idDrawingBudget, AmountForecast)
    SELECT @idBudget, idDrawingBudget, 0 FROM tblBudgetCodes WHERE idBudget = @idPrev;
    IF EXISTS (SELECT 1 FROM LookupInOutGroups WHERE idBudget = @idPrev)
    BEGIN
        INSERT INTO LookupInOutGroups (idGroup, idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering)
        SELECT idGroup, @idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering
        FROM LookupInOutGroups WHERE idBudget = @idPrev;
        INSERT INTO tblInOutGroups (idBudget, idGroup, idDrawingBudget)
        SELECT @idBudget, idGroup, idDrawingBudget FROM tblInOutGroups WHERE idBudget = @idPrev;
    END
    ELSE
    BEGIN
        INSERT INTO LookupInOutGroups (idGroup, idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering)
        SELECT idGroup, @idBudget, idParent, Label, isGroup, isEditable, isOutcome, Numbering
        FROM LookupInOutGroups WHERE idBudget = 0;
    END
    SELECT @idBudget AS idBudget;
END
