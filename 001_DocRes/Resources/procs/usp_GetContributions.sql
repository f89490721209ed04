CREATE PROCEDURE usp_GetContributions
    @OrderByName BIT = 1,
    @forMems BIT = 1,
    @LastName NVARCHAR(30) = '%',
    @FirstName NVARCHAR(30) = '%',
    @idBudget INT = 0
AS
BEGIN
    -- the caller sends no year: without @idBudget the latest active year (else the latest year) is used
    IF ISNULL(@idBudget, 0) = 0
    BEGIN
        SET @idBudget = ISNULL((SELECT TOP 1 idBudget FROM tblBudgets WHERE isActive = 1 ORDER BY BudgetYear DESC),
            ISNULL((SELECT TOP 1 idBudget FROM tblBudgets ORDER BY BudgetYear DESC), 0));
    END
    -- pricelist: the year's fees of members (or friends)
    SELECT P.idPrice, P.idDrawingBudget, P.idIncomeType, P.Title, P.isUnpredict, P.DateStart, P.DateEnd, P.Period, P.Amount
    FROM PriceList AS P JOIN LookupIncomeTypes AS I ON P.idIncomeType = I.ID
    WHERE P.idBudget = @idBudget AND ((@forMems = 1 AND I.ReqMemberID = 1) OR (@forMems = 0 AND I.ReqFriendID = 1))
    ORDER BY P.Title;
    -- incomes: the listed persons' valid incomes of the year paid for one of those fees
    IF @forMems = 1
    BEGIN
        SELECT INC.idIncome, INC.Receipt, INC.Amount, INC.idMember, INC.idDrawingBudget, INC.idIncomeType, I.Title AS IncomeType, INC.DateIncome
        FROM tblIncomes AS INC JOIN tblMembers AS M ON INC.idMember = M.idMember
            JOIN PriceList AS P ON P.idBudget = INC.idBudget AND P.idDrawingBudget = INC.idDrawingBudget AND P.idIncomeType = INC.idIncomeType
            JOIN LookupIncomeTypes AS I ON INC.idIncomeType = I.ID
        WHERE INC.idBudget = @idBudget AND INC.isCancelled = 0 AND I.ReqMemberID = 1 AND M.LastName LIKE @LastName AND M.FirstName LIKE @FirstName
        ORDER BY INC.idMember, INC.DateIncome;
        -- members (AmountDue is worked out by the caller)
        SELECT idMember, DateInsert, isHonMember, FirstName, LastName, FatherName, Phone, Address, CAST(0 AS MONEY) AS AmountDue
        FROM tblMembers
        WHERE LastName LIKE @LastName AND FirstName LIKE @FirstName
        ORDER BY CASE WHEN @OrderByName = 1 THEN LastName ELSE '' END, CASE WHEN @OrderByName = 1 THEN FirstName ELSE '' END, idMember;
        -- memberprices
        SELECT MP.idMember, MP.idPrice, MP.DateStart, MP.DateEnd
        FROM MemberPrices AS MP JOIN PriceList AS P ON MP.idPrice = P.idPrice
        WHERE P.idBudget = @idBudget;
        -- charges
        SELECT C.idPrice, C.idMember, C.DateCharge, C.Amount AS Charge
        FROM Charges AS C JOIN PriceList AS P ON C.idPrice = P.idPrice
        WHERE P.idBudget = @idBudget AND C.isMember = 1;
    END
    ELSE
    BEGIN
        SELECT INC.idIncome, INC.Receipt, INC.Amount, INC.idFriend AS idMember, INC.idDrawingBudget, INC.idIncomeType, I.Title AS IncomeType, INC.DateIncome
        FROM tblIncomes AS INC JOIN tblFriends AS F ON INC.idFriend = F.idMember
            JOIN PriceList AS P ON P.idBudget = INC.idBudget AND P.idDrawingBudget = INC.idDrawingBudget AND P.idIncomeType = INC.idIncomeType
            JOIN LookupIncomeTypes AS I ON INC.idIncomeType = I.ID
        WHERE INC.idBudget = @idBudget AND INC.isCancelled = 0 AND I.ReqFriendID = 1 AND F.LastName LIKE @LastName AND F.FirstName LIKE @FirstName
        ORDER BY INC.idFriend, INC.DateIncome;
        SELECT idMember, DateInsert, CAST(0 AS BIT) AS isHonMember, FirstName, LastName, FatherName, Phone, Address, CAST(0 AS MONEY) AS AmountDue
        FROM tblFriends
        WHERE LastName LIKE @LastName AND FirstName LIKE @FirstName
        ORDER BY CASE WHEN @OrderByName = 1 THEN LastName ELSE '' END, CASE WHEN @OrderByName = 1 THEN FirstName ELSE '' END, idMember;
        SELECT FP.idMember, FP.idPrice, FP.DateStart, FP.DateEnd
        FROM FriendPrices AS FP JOIN PriceList AS P ON FP.idPrice = P.idPrice
        WHERE P.idBudget = @idBudget;
        SELECT C.idPrice, C.idMember, C.DateCharge, C.Amount AS Charge
        FROM Charges AS C JOIN PriceList AS P ON C.idPrice = P.idPrice
        WHERE P.idBudget = @idBudget AND C.isMember = 0;
    END
END
