CREATE PROCEDURE usp_GetBudgetInOut
    @idBudget INT
AS
BEGIN
    DECLARE @Year INT;
    DECLARE @Funds MONEY;
    SELECT @Year = BudgetYear FROM tblBudgets WHERE idBudget = @idBudget;
    IF EXISTS (SELECT 1 FROM tblBudgets WHERE BudgetYear < @Year)
    BEGIN
        SELECT @Funds = SUM(R.Amount) FROM tblRestAnalysis R JOIN tblBudgets P ON P.idBudget = R.idBudget
        WHERE P.BudgetYear = @Year - 1;
    END
    ELSE
    BEGIN
        SELECT @Funds = SUM(Fund) FROM tblFundSources WHERE idBudget = @idBudget;
    END
    SELECT CAST(ISNULL((SELECT SUM(I.Amount) FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0), 0) AS MONEY) AS Incomes,
        CAST(ISNULL((SELECT SUM(O.Amount) FROM tblOutcomes O WHERE O.idBudget = @idBudget AND O.isCancelled = 0), 0) AS MONEY) AS Outcomes,
        CAST(ISNULL(@Funds, 0) AS MONEY) AS Funds;
    SELECT R.idFundSource, L.Title AS FundSource, R.Amount
    FROM tblRestAnalysis R JOIN LookupFundSources L ON L.ID = R.idFundSource
    WHERE R.idBudget = @idBudget
    ORDER BY L.Title;
END
