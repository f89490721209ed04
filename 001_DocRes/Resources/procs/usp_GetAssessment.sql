CREATE PROCEDURE usp_GetAssessment
    @idBudget INT
AS
BEGIN
    DECLARE @Year INT;
    DECLARE @UsedFunds MONEY;
    DECLARE @Funds MONEY;
    DECLARE @Incomes MONEY;
    DECLARE @Outcomes MONEY;
    SELECT @Year = BudgetYear, @UsedFunds = UsedFunds FROM tblBudgets WHERE idBudget = @idBudget;
    IF EXISTS (SELECT 1 FROM tblBudgets WHERE BudgetYear < @Year)
    BEGIN
        SELECT @Funds = SUM(R.Amount) FROM tblRestAnalysis R JOIN tblBudgets P ON P.idBudget = R.idBudget
        WHERE P.BudgetYear = @Year - 1;
    END
    ELSE
    BEGIN
        SELECT @Funds = SUM(Fund) FROM tblFundSources WHERE idBudget = @idBudget;
    END
    SELECT @Incomes = SUM(Amount) FROM tblIncomes WHERE idBudget = @idBudget AND isCancelled = 0;
    SELECT @Outcomes = SUM(Amount) FROM tblOutcomes WHERE idBudget = @idBudget AND isCancelled = 0;
    SET @Funds = ISNULL(@Funds, 0);
    SET @Incomes = ISNULL(@Incomes, 0);
    SET @Outcomes = ISNULL(@Outcomes, 0);
    SELECT TOP 1 O.Title, O.Address, O.City, O.AFM, O.DOY, O.Phone, O.Fax, O.Email, O.WebSite,
        CAST(@Year AS INT) AS BudgetYear, CAST(ISNULL(@UsedFunds, 0) AS MONEY) AS UsedFunds,
        CAST(@Funds AS MONEY) AS Funds, CAST(@Incomes AS MONEY) AS Incomes, CAST(@Outcomes AS MONEY) AS Outcomes,
        CAST(@Funds + @Incomes - @Outcomes AS MONEY) AS Rest
    FROM tblOrganization O;
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title,
        CAST(ISNULL((SELECT C.AmountForecast FROM tblBudgetCodes C WHERE C.idBudget = @idBudget
            AND C.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS AmountForecast,
        CAST(ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget
            AND I.idDrawingBudget = BD.idDrawingBudget AND I.isCancelled = 0), 0) AS MONEY) AS AmountDone,
        BD.isCumulator, BD.CumulateTo
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 0
        AND (BD.idDrawingBudget IN (SELECT C.idDrawingBudget FROM tblBudgetCodes C WHERE C.idBudget = @idBudget)
            OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM tblBudgetCodes C
                JOIN tblBudgetDrawing K ON K.idDrawingBudget = C.idDrawingBudget WHERE C.idBudget = @idBudget))
    ORDER BY BD.BudgetCode;
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title,
        CAST(ISNULL((SELECT C.AmountForecast FROM tblBudgetCodes C WHERE C.idBudget = @idBudget
            AND C.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS AmountForecast,
        CAST(ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget
            AND O.idDrawingBudget = BD.idDrawingBudget AND O.isCancelled = 0), 0) AS MONEY) AS AmountDone,
        BD.isCumulator, BD.CumulateTo
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 1
        AND (BD.idDrawingBudget IN (SELECT C.idDrawingBudget FROM tblBudgetCodes C WHERE C.idBudget = @idBudget)
            OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM tblBudgetCodes C
                JOIN tblBudgetDrawing K ON K.idDrawingBudget = C.idDrawingBudget WHERE C.idBudget = @idBudget))
    ORDER BY BD.BudgetCode;
    SELECT R.idFundSource, L.Title AS FundSource, R.Amount
    FROM tblRestAnalysis R JOIN LookupFundSources L ON L.ID = R.idFundSource
    WHERE R.idBudget = @idBudget
    ORDER BY L.Title;
END
