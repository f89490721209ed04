CREATE PROCEDURE usp_GetPriceList
    @forMems BIT = 1,
    @idBudget INT
AS
BEGIN
    -- the year's fees whose income type asks for a member (or for a friend)
    SELECT P.idPrice, P.Title AS PriceTitle, P.isUnpredict, P.Amount, P.Period, P.DateStart, P.DateEnd,
        ISNULL(D.BudgetCode, '') AS BudgetCode, ISNULL(D.Title, '') AS CodeTitle
    FROM PriceList AS P JOIN LookupIncomeTypes AS I ON P.idIncomeType = I.ID
        LEFT JOIN tblBudgetDrawing AS D ON P.idDrawingBudget = D.idDrawingBudget
    WHERE P.idBudget = @idBudget AND ((@forMems = 1 AND I.ReqMemberID = 1) OR (@forMems = 0 AND I.ReqFriendID = 1))
    ORDER BY P.Title;
END
