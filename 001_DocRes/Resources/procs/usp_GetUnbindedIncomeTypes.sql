CREATE PROCEDURE usp_GetUnbindedIncomeTypes
AS
BEGIN
    SELECT T.ID, T.Title, T.ReqMemberID, T.ReqFriendID, T.ReqSupplierID
    FROM LookupIncomeTypes T
    WHERE NOT EXISTS (SELECT 1 FROM tblBudgetDrawing BD WHERE BD.idDrawingBudget = T.idDrawingBudget)
    ORDER BY T.Title;
END
