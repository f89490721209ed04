CREATE PROCEDURE usp_GetAllMemsRecords
    @idBudget INT,
    @forMembers BIT = 1
AS
BEGIN
    -- Charges of every member (or friend) in the year
    SELECT C.idMember, C.idCharge, C.idPrice, P.Title, C.DateCharge, C.Amount
    FROM Charges AS C JOIN PriceList AS P ON C.idPrice = P.idPrice
    WHERE C.idBudget = @idBudget AND C.isMember = @forMembers
    ORDER BY C.idMember, C.DateCharge, C.idCharge;
    -- Credits: valid incomes of the year paid for a fee, by member (or friend)
    SELECT CASE WHEN @forMembers = 1 THEN INC.idMember ELSE INC.idFriend END AS idMember, INC.idIncome, P.idPrice, P.Title, INC.DateIncome, INC.Amount
    FROM tblIncomes AS INC JOIN PriceList AS P ON P.idBudget = INC.idBudget AND P.idDrawingBudget = INC.idDrawingBudget AND P.idIncomeType = INC.idIncomeType
    WHERE INC.idBudget = @idBudget AND INC.isCancelled = 0
        AND ((@forMembers = 1 AND INC.idMember > 0) OR (@forMembers = 0 AND INC.idFriend > 0))
    ORDER BY idMember, INC.DateIncome, INC.idIncome;
END
