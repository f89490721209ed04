CREATE PROCEDURE usp_GetIncomesTemp
    @idBudget INT = 0
AS
BEGIN
    -- the callers renumber idIncome 1..n and fill BudgetCodeTitle; the row order is the posting order
    SELECT IT.idIncome, IT.DateIncome, IT.Amount, CAST(ISNULL(LIT.Title, '') AS NVARCHAR(100)) AS IncomeType,
        CAST('' AS NVARCHAR(300)) AS BudgetCodeTitle, IT.IncomeSource, IT.idDrawingBudget, IT.idIncomeType, IT.idIncomeSource,
        IT.idMember, IT.idFriend, IT.idSupplier, IT.FPA, IT.Receipt, IT.Comments,
        CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
        CAST(ISNULL(BD.CumulateTo, 0) AS INT) AS CumulateTo
    FROM IncomesTemp AS IT
    LEFT JOIN tblBudgetDrawing AS BD ON IT.idDrawingBudget = BD.idDrawingBudget
    LEFT JOIN LookupIncomeTypes AS LIT ON IT.idIncomeType = LIT.ID
    ORDER BY IT.DateIncome, IT.idIncome;
END
