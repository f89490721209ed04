CREATE PROCEDURE usp_GetCharges
    @idBudget INT,
    @forMembers BIT = 1,
    @DateFrom DATETIME,
    @DateTo DATETIME
AS
BEGIN
    -- the year's charges of members (or friends) within the period (whole days)
    IF @forMembers = 1
    BEGIN
        SELECT C.idMember, M.LastName, M.FirstName, M.FatherName, C.idCharge, C.idPrice, P.Title, C.DateCharge, C.Amount
        FROM Charges AS C JOIN tblMembers AS M ON C.idMember = M.idMember LEFT JOIN PriceList AS P ON C.idPrice = P.idPrice
        WHERE C.isMember = 1 AND C.idBudget = @idBudget
            AND DATEDIFF(DAY, @DateFrom, C.DateCharge) >= 0 AND DATEDIFF(DAY, C.DateCharge, @DateTo) >= 0
        ORDER BY M.LastName, M.FirstName, C.idMember, C.DateCharge;
    END
    ELSE
    BEGIN
        SELECT C.idMember, F.LastName, F.FirstName, F.FatherName, C.idCharge, C.idPrice, P.Title, C.DateCharge, C.Amount
        FROM Charges AS C JOIN tblFriends AS F ON C.idMember = F.idMember LEFT JOIN PriceList AS P ON C.idPrice = P.idPrice
        WHERE C.isMember = 0 AND C.idBudget = @idBudget
            AND DATEDIFF(DAY, @DateFrom, C.DateCharge) >= 0 AND DATEDIFF(DAY, C.DateCharge, @DateTo) >= 0
        ORDER BY F.LastName, F.FirstName, C.idMember, C.DateCharge;
    END
END
