CREATE PROCEDURE usp_CreateBudgetHistory
    @idBudget INT
AS
BEGIN
    DECLARE @idChange INT;
    DECLARE @idHistory INT;
    DECLARE @UsedFunds MONEY;
    SELECT @idChange = MAX(idChange) FROM BudgetsHistory WHERE idBudget = @idBudget;
    SET @idChange = ISNULL(@idChange, 0) + 1;
    SELECT @UsedFunds = UsedFunds FROM tblBudgets WHERE idBudget = @idBudget;
    INSERT INTO BudgetsHistory (idBudget, idChange, DateCreated, UsedFunds)
    VALUES (@idBudget, @idChange, GETDATE(), ISNULL(@UsedFunds, 0));
    SET @idHistory = SCOPE_IDENTITY();
    INSERT INTO BudgetsHistoryDet (idHistory, idDrawingBudget, AmountForecast)
    SELECT @idHistory, idDrawingBudget, AmountForecast FROM tblBudgetCodes WHERE idBudget = @idBudget;
END
