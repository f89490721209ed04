CREATE PROCEDURE usp_GetInOutStatistics
    @idBudget INT,
    @DateFrom DATETIME,
    @DateTo DATETIME,
    @IsOutcome BIT = 0
AS
BEGIN
    SELECT CAST(X.GroupSum AS MONEY) AS GroupSum, CAST(0 AS DECIMAL(18,6)) AS GroupPercent, X.idGroup, X.ItemOrder, X.GroupOrder, X.idDrawingBudget,
        X.GroupTitle, X.BudgetCode, X.Title
    FROM (SELECT CAST(CASE WHEN @IsOutcome = 1
                THEN ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget AND O.isCancelled = 0
                    AND O.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0), 0)
                ELSE ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0
                    AND I.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0), 0) END AS MONEY) AS GroupSum,
            G.idGroup, GI.idOrder AS ItemOrder, G.idOrder AS GroupOrder, GI.idDrawingBudget, G.Title AS GroupTitle,
            BD.BudgetCode, BD.Title
        FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup = G.idGroup
            JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = GI.idDrawingBudget
        WHERE G.isOutcome = @IsOutcome) X
    ORDER BY X.GroupOrder, X.ItemOrder;
    SELECT CAST(X.GroupSum AS MONEY) AS GroupSum, CAST(0 AS DECIMAL(18,6)) AS GroupPercent, X.idGroup, X.ItemOrder, X.GroupOrder, X.idDrawingBudget,
        X.GroupTitle, X.BudgetCode, X.Title
    FROM (SELECT CAST(CASE WHEN @IsOutcome = 1
                THEN ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget AND O.isCancelled = 0
                    AND O.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0), 0)
                ELSE ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0
                    AND I.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0), 0) END AS MONEY) AS GroupSum,
            G.idGroup, GI.idOrder AS ItemOrder, G.idOrder AS GroupOrder, GI.idDrawingBudget, G.Title AS GroupTitle,
            BD.BudgetCode, BD.Title
        FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup = G.idGroup
            JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = GI.idDrawingBudget
        WHERE G.isOutcome = @IsOutcome) X
    WHERE X.GroupSum <> 0
    ORDER BY X.GroupOrder, X.ItemOrder;
    SELECT CAST(SUM(X.GroupSum) AS MONEY) AS GroupSum, CAST(0 AS DECIMAL(18,6)) AS GroupPercent, X.idGroup, X.GroupTitle AS Title
    FROM (SELECT CAST(CASE WHEN @IsOutcome = 1
                THEN ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget AND O.isCancelled = 0
                    AND O.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0), 0)
                ELSE ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0
                    AND I.idDrawingBudget = GI.idDrawingBudget
                    AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0), 0) END AS MONEY) AS GroupSum,
            G.idGroup, GI.idOrder AS ItemOrder, G.idOrder AS GroupOrder, GI.idDrawingBudget, G.Title AS GroupTitle,
            BD.BudgetCode, BD.Title
        FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup = G.idGroup
            JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = GI.idDrawingBudget
        WHERE G.isOutcome = @IsOutcome) X
    GROUP BY X.idGroup, X.GroupTitle, X.GroupOrder
    HAVING SUM(X.GroupSum) <> 0
    ORDER BY X.GroupOrder;
    SELECT CAST(SUM(V.Amount) AS MONEY) AS GroupSum, CAST(0 AS DECIMAL(18,6)) AS GroupPercent, V.GroupMonth, G.idGroup, G.Title,
        CAST('' AS NVARCHAR(20)) AS MonthName
    FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup = G.idGroup
        JOIN (SELECT I.idDrawingBudget, CAST(MONTH(I.DateIncome) AS INT) AS GroupMonth, I.Amount FROM tblIncomes I
                WHERE @IsOutcome = 0 AND I.idBudget = @idBudget AND I.isCancelled = 0
                    AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0
            UNION ALL
            SELECT O.idDrawingBudget, CAST(MONTH(O.DateOutcome) AS INT) AS GroupMonth, O.Amount FROM tblOutcomes O
                WHERE @IsOutcome = 1 AND O.idBudget = @idBudget AND O.isCancelled = 0
                    AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0) V
            ON V.idDrawingBudget = GI.idDrawingBudget
    WHERE G.isOutcome = @IsOutcome
    GROUP BY V.GroupMonth, G.idGroup, G.Title, G.idOrder
    ORDER BY G.idOrder, V.GroupMonth;
END
