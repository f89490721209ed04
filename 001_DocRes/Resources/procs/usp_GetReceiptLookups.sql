CREATE PROCEDURE usp_GetReceiptLookups
    @forMembers BIT = 1
AS
BEGIN
    IF @forMembers = 1
    BEGIN
        SELECT FieldName, Label FROM MemberFields ORDER BY idOrder;
    END
    ELSE
    BEGIN
        SELECT FieldName, Label FROM FriendFields ORDER BY idOrder;
    END

    SELECT D.BudgetCode, D.Title AS BudgetTitle, I.Title AS IncomeType, I.idDrawingBudget, I.ID AS idIncomeType
    FROM LookupIncomeTypes I JOIN tblBudgetDrawing D ON D.idDrawingBudget = I.idDrawingBudget
    WHERE I.ReqMemberID = 1 OR I.ReqFriendID = 1
    ORDER BY D.BudgetCode, I.Title;
END
