CREATE PROCEDURE usp_GetBudget
    @idBudget INT
AS
BEGIN
    SELECT B.idBudget, B.BudgetYear, B.UsedFunds, B.IsModification, B.isActive AS IsActive, B.isClosed,
        CAST(CASE WHEN EXISTS (SELECT 1 FROM tblBudgets P WHERE P.BudgetYear < B.BudgetYear)
            THEN ISNULL((SELECT SUM(R.Amount) FROM tblRestAnalysis R JOIN tblBudgets P ON P.idBudget = R.idBudget
                         WHERE P.BudgetYear = B.BudgetYear - 1), 0)
            ELSE ISNULL((SELECT SUM(F.Fund) FROM tblFundSources F WHERE F.idBudget = B.idBudget), 0) END AS MONEY) AS Funds,
        CAST(ISNULL((SELECT SUM(F.Fund) FROM tblFundSources F WHERE F.idBudget = B.idBudget), 0) AS MONEY) AS InitialFunds,
        CAST(ISNULL((SELECT SUM(R.Amount) FROM tblRestAnalysis R WHERE R.idBudget = B.idBudget), 0) AS MONEY) AS Rest,
        CAST((SELECT COUNT(*) FROM tblIncomes I WHERE I.idBudget = B.idBudget)
            + (SELECT COUNT(*) FROM tblOutcomes O WHERE O.idBudget = B.idBudget)
            + (SELECT COUNT(*) FROM tblAPDs A WHERE A.idBudget = B.idBudget) AS INT) AS Movements,
        CAST((SELECT COUNT(*) FROM tblIncomes I WHERE I.idBudget = B.idBudget)
            + (SELECT COUNT(*) FROM tblOutcomes O WHERE O.idBudget = B.idBudget) AS INT) AS Vouchers
    FROM tblBudgets B
    WHERE B.idBudget = @idBudget;
END
