CREATE PROCEDURE usp_GetBudgetModHistory
    @idBudget INT
AS
BEGIN
    SELECT D.idDecision, D.idBudget, D.DecisionDate, D.Decision, D.idUser, ISNULL(U.FullName, '') AS FullName
    FROM tblBudgetModificationDecisions D LEFT JOIN tblUsers U ON U.idUser = D.idUser
    WHERE D.idBudget = @idBudget
    ORDER BY D.DecisionDate, D.idDecision;
    SELECT M.idModif, M.idDecision, M.idBudget, M.idDrawingBudget, M.ModifType, M.AmountForecast, M.Reason,
        CAST('' AS NVARCHAR(500)) AS Comments
    FROM tblBudgetModifications M
    WHERE M.idBudget = @idBudget
    ORDER BY M.idDecision, M.idModif;
END
