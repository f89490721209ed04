CREATE PROCEDURE usp_CreateBudgetModifyDecision
    @idUser INT = 0,
    @idBudget INT,
    @DecisionDate DATETIME,
    @Decision NVARCHAR(100)
AS
BEGIN
    DECLARE @idDecision INT;
    INSERT INTO tblBudgetModificationDecisions (idBudget, idUser, DecisionDate, Decision)
    VALUES (@idBudget, ISNULL(@idUser, 0), @DecisionDate, @Decision);
    SET @idDecision = SCOPE_IDENTITY();
    SELECT @idDecision AS idDecision;
END
