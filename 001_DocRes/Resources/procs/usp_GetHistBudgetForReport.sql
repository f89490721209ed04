CREATE PROCEDURE usp_GetHistBudgetForReport
    @idHistory INT
AS
BEGIN
    DECLARE @idBudget INT;
    DECLARE @Year INT;
    DECLARE @UsedFunds MONEY;
    DECLARE @idPrev INT;
    DECLARE @UsedFundsPrev MONEY;
    SELECT @idBudget = idBudget, @UsedFunds = UsedFunds FROM BudgetsHistory WHERE idHistory = @idHistory;
    SELECT @Year = BudgetYear FROM tblBudgets WHERE idBudget = @idBudget;
    SELECT @idPrev = idBudget, @UsedFundsPrev = UsedFunds FROM tblBudgets WHERE BudgetYear = @Year - 1;
    SELECT TOP 1 O.Title, O.Address, O.City, O.AFM, O.DOY, O.Phone, O.Fax, O.Email, O.WebSite,
        CAST(@Year AS INT) AS BudgetYear,
        CAST(ISNULL(@UsedFunds, 0) AS MONEY) AS UsedFunds,
        CAST(ISNULL(@UsedFundsPrev, 0) AS MONEY) AS UsedFundsPrev,
        CAST(ISNULL(@UsedFunds, 0) + ISNULL((SELECT SUM(H.AmountForecast) FROM BudgetsHistoryDet H
            JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = H.idDrawingBudget
            WHERE H.idHistory = @idHistory AND BD.isOutcome = 0), 0) AS MONEY) AS SumIncomes,
        CAST(ISNULL(@UsedFundsPrev, 0) + ISNULL((SELECT SUM(C.AmountForecast) FROM tblBudgetCodes C
            JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = C.idDrawingBudget
            WHERE C.idBudget = @idPrev AND BD.isOutcome = 0), 0) AS MONEY) AS SumIncomesPrev
    FROM tblOrganization O;
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isCumulator, BD.CumulateTo,
        CAST(ISNULL((SELECT P.AmountForecast FROM tblBudgetCodes P WHERE P.idBudget = @idPrev
            AND P.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS ForecastPrev,
        CAST(ISNULL((SELECT H.AmountForecast FROM BudgetsHistoryDet H WHERE H.idHistory = @idHistory
            AND H.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS ForecastCurr
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 0
        AND (BD.idDrawingBudget IN (SELECT H.idDrawingBudget FROM BudgetsHistoryDet H WHERE H.idHistory = @idHistory)
            OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM BudgetsHistoryDet H
                JOIN tblBudgetDrawing K ON K.idDrawingBudget = H.idDrawingBudget WHERE H.idHistory = @idHistory))
    ORDER BY BD.BudgetCode;
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.isCumulator, BD.CumulateTo,
        CAST(ISNULL((SELECT P.AmountForecast FROM tblBudgetCodes P WHERE P.idBudget = @idPrev
            AND P.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS ForecastPrev,
        CAST(ISNULL((SELECT H.AmountForecast FROM BudgetsHistoryDet H WHERE H.idHistory = @idHistory
            AND H.idDrawingBudget = BD.idDrawingBudget), 0) AS MONEY) AS ForecastCurr
    FROM tblBudgetDrawing BD
    WHERE BD.isOutcome = 1
        AND (BD.idDrawingBudget IN (SELECT H.idDrawingBudget FROM BudgetsHistoryDet H WHERE H.idHistory = @idHistory)
            OR BD.idDrawingBudget IN (SELECT K.CumulateTo FROM BudgetsHistoryDet H
                JOIN tblBudgetDrawing K ON K.idDrawingBudget = H.idDrawingBudget WHERE H.idHistory = @idHistory))
    ORDER BY BD.BudgetCode;
END
