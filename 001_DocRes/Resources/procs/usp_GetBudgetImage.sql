CREATE PROCEDURE usp_GetBudgetImage
    @idBudget INT,
    @DateFrom DATETIME,
    @DateTo DATETIME,
    @RemFrom DECIMAL(18,2) = 0,
    @RemTo DECIMAL(18,2) = 0,
    @BudgetCodes NVARCHAR(100) = ''
AS
BEGIN
    SET @BudgetCodes = ISNULL(LTRIM(RTRIM(@BudgetCodes)), '');
    SET @RemFrom = ISNULL(@RemFrom, 0);
    SET @RemTo = ISNULL(@RemTo, 0);
    SELECT X.idDrawingBudget, X.BudgetCode, X.Title, X.isCumulator, X.CumulateTo,
        CAST(X.AmountForecast AS MONEY) AS AmountForecast, CAST(X.AmountDone AS MONEY) AS AmountDone,
        CAST(X.AmountForecast - X.AmountDone AS MONEY) AS AmountRest
    FROM (SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isCumulator, BD.CumulateTo,
            CAST(ISNULL((SELECT SUM(C.AmountForecast) FROM tblBudgetCodes C WHERE C.idBudget = @idBudget
                AND C.idDrawingBudget IN (SELECT K.idDrawingBudget FROM tblBudgetDrawing K
                    WHERE K.idDrawingBudget = BD.idDrawingBudget OR K.CumulateTo = BD.idDrawingBudget)), 0) AS MONEY) AS AmountForecast,
            CAST(ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget AND O.isCancelled = 0
                AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0
                AND O.idDrawingBudget IN (SELECT K.idDrawingBudget FROM tblBudgetDrawing K
                    WHERE K.idDrawingBudget = BD.idDrawingBudget OR K.CumulateTo = BD.idDrawingBudget)), 0) AS MONEY) AS AmountDone
        FROM tblBudgetDrawing BD
        WHERE BD.isOutcome = 1
            AND (BD.idDrawingBudget IN (SELECT C.idDrawingBudget FROM tblBudgetCodes C WHERE C.idBudget = @idBudget)
                OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM tblBudgetCodes C
                    JOIN tblBudgetDrawing K ON K.idDrawingBudget = C.idDrawingBudget WHERE C.idBudget = @idBudget))
            AND (@BudgetCodes = '' OR BD.BudgetCode LIKE @BudgetCodes + '%'
                OR CHARINDEX(',' + LEFT(BD.BudgetCode, 1) + ',', ',' + REPLACE(@BudgetCodes, ' ', '') + ',') > 0)) X
    WHERE (@RemFrom = 0 AND @RemTo = 0) OR (X.AmountForecast - X.AmountDone BETWEEN @RemFrom AND @RemTo)
    ORDER BY X.BudgetCode;
    SELECT O.idOutcome, O.DateOutcome, BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo,
        ISNULL(T.Title, '') AS OutcomeType, ISNULL(S.Title, '') AS Supplier, O.Comments, O.Amount
    FROM tblOutcomes O JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = O.idDrawingBudget
        LEFT JOIN LookupOutcomeTypes T ON T.ID = O.idOutcomeType
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0
        AND DATEDIFF(DAY, @DateFrom, O.DateOutcome) >= 0 AND DATEDIFF(DAY, O.DateOutcome, @DateTo) >= 0
        AND (@BudgetCodes = '' OR BD.BudgetCode LIKE @BudgetCodes + '%'
            OR CHARINDEX(',' + LEFT(BD.BudgetCode, 1) + ',', ',' + REPLACE(@BudgetCodes, ' ', '') + ',') > 0)
    ORDER BY BD.BudgetCode, O.DateOutcome, O.idOutcome;
    SELECT X.idDrawingBudget, X.BudgetCode, X.Title, X.isCumulator, X.CumulateTo,
        CAST(X.AmountForecast AS MONEY) AS AmountForecast, CAST(X.AmountDone AS MONEY) AS AmountDone,
        CAST(X.AmountForecast - X.AmountDone AS MONEY) AS AmountRest
    FROM (SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isCumulator, BD.CumulateTo,
            CAST(ISNULL((SELECT SUM(C.AmountForecast) FROM tblBudgetCodes C WHERE C.idBudget = @idBudget
                AND C.idDrawingBudget IN (SELECT K.idDrawingBudget FROM tblBudgetDrawing K
                    WHERE K.idDrawingBudget = BD.idDrawingBudget OR K.CumulateTo = BD.idDrawingBudget)), 0) AS MONEY) AS AmountForecast,
            CAST(ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0
                AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0
                AND I.idDrawingBudget IN (SELECT K.idDrawingBudget FROM tblBudgetDrawing K
                    WHERE K.idDrawingBudget = BD.idDrawingBudget OR K.CumulateTo = BD.idDrawingBudget)), 0) AS MONEY) AS AmountDone
        FROM tblBudgetDrawing BD
        WHERE BD.isOutcome = 0
            AND (BD.idDrawingBudget IN (SELECT C.idDrawingBudget FROM tblBudgetCodes C WHERE C.idBudget = @idBudget)
                OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM tblBudgetCodes C
                    JOIN tblBudgetDrawing K ON K.idDrawingBudget = C.idDrawingBudget WHERE C.idBudget = @idBudget))
            AND (@BudgetCodes = '' OR BD.BudgetCode LIKE @BudgetCodes + '%'
                OR CHARINDEX(',' + LEFT(BD.BudgetCode, 1) + ',', ',' + REPLACE(@BudgetCodes, ' ', '') + ',') > 0)) X
    WHERE (@RemFrom = 0 AND @RemTo = 0) OR (X.AmountForecast - X.AmountDone BETWEEN @RemFrom AND @RemTo)
    ORDER BY X.BudgetCode;
    SELECT I.idIncome, I.DateIncome, BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo,
        ISNULL(T.Title, '') AS IncomeType, ISNULL(S.Title, '') AS Supplier, I.Comments, I.Amount
    FROM tblIncomes I JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = I.idDrawingBudget
        LEFT JOIN LookupIncomeTypes T ON T.ID = I.idIncomeType
        LEFT JOIN LookupSuppliers S ON S.idSupplier = I.idSupplier
    WHERE I.idBudget = @idBudget AND I.isCancelled = 0
        AND DATEDIFF(DAY, @DateFrom, I.DateIncome) >= 0 AND DATEDIFF(DAY, I.DateIncome, @DateTo) >= 0
        AND (@BudgetCodes = '' OR BD.BudgetCode LIKE @BudgetCodes + '%'
            OR CHARINDEX(',' + LEFT(BD.BudgetCode, 1) + ',', ',' + REPLACE(@BudgetCodes, ' ', '') + ',') > 0)
    ORDER BY BD.BudgetCode, I.DateIncome, I.idIncome;
END
