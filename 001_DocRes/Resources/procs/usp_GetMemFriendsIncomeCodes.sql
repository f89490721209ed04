CREATE PROCEDURE usp_GetMemFriendsIncomeCodes
AS
BEGIN
    -- income types that ask for a member or a friend, with their budget code
    SELECT D.idDrawingBudget, I.ID AS idIncomeType, D.BudgetCode, D.Title AS BudgetTitle, I.Title AS IncomeType, I.ReqMemberID, I.ReqFriendID
    FROM LookupIncomeTypes AS I JOIN tblBudgetDrawing AS D ON I.idDrawingBudget = D.idDrawingBudget
    WHERE I.ReqMemberID = 1 OR I.ReqFriendID = 1
    ORDER BY D.BudgetCode, I.Title;
END
