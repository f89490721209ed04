CREATE PROCEDURE usp_GetChargesCredits
    @idBudget INT,
    @idMember INT,
    @idPrice INT = 0,
    @isMember BIT = 1,
    @DateFrom DATETIME,
    @DateTo DATETIME
AS
BEGIN
    -- Charges: the person's charges of the year in the period (@idPrice 0 = every fee)
    SELECT C.idCharge, C.idPrice, P.Title, C.DateCharge, C.Amount
    FROM Charges AS C JOIN PriceList AS P ON C.idPrice = P.idPrice
    WHERE C.idBudget = @idBudget AND C.idMember = @idMember AND C.isMember = @isMember
        AND (ISNULL(@idPrice, 0) = 0 OR C.idPrice = @idPrice)
        AND C.DateCharge >= @DateFrom AND C.DateCharge <= @DateTo
    ORDER BY C.DateCharge, C.idCharge;
    -- Credits: the person's valid incomes of the year whose code and income type are those of a fee
    SELECT INC.idIncome, P.idPrice, P.Title, INC.DateIncome, INC.Amount
    FROM tblIncomes AS INC JOIN PriceList AS P ON P.idBudget = INC.idBudget AND P.idDrawingBudget = INC.idDrawingBudget AND P.idIncomeType = INC.idIncomeType
    WHERE INC.idBudget = @idBudget AND INC.isCancelled = 0
        AND ((@isMember = 1 AND INC.idMember = @idMember) OR (@isMember = 0 AND INC.idFriend = @idMember))
        AND (ISNULL(@idPrice, 0) = 0 OR P.idPrice = @idPrice)
        AND INC.DateIncome >= @DateFrom AND INC.DateIncome <= @DateTo
    ORDER BY INC.DateIncome, INC.idIncome;
END
