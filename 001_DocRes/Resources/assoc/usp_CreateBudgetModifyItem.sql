CREATE PROCEDURE usp_CreateBudgetModifyItem
    @idDecision INT,
    @idBudget INT,
    @idDrawingBudget INT = 0,
    @ModifType TINYINT,
    @AmountForecast MONEY = 0,
    @Reason NVARCHAR(800) = '',
    @idUser INT = 0
AS
BEGIN
    INSERT INTO tblBudgetModifications (idDecision, idBudget, idDrawingBudget, ModifType, AmountForecast, Reason, idUser)
    VALUES (@idDecision, @idBudget, ISNULL(@idDrawingBudget, 0), @ModifType, ISNULL(@AmountForecast, 0), ISNULL(@Reason, ''), ISNULL(@idUser, 0));
END
