CREATE PROCEDURE usp_GetCashBook
    @idBudget INT
AS
BEGIN
    SELECT CAST(MONTH(O.DateOutcome) AS INT) AS OMonth, CAST('' AS NVARCHAR(20)) AS OutcomeMonth,
        O.idOutcome, O.DateOutcome, BD.BudgetCode, BD.Title AS CodeTitle,
        CAST(ISNULL(T.Title, '') AS NVARCHAR(300)) AS OutcomeType, ISNULL(S.Title, '') AS Supplier,
        O.Receipt, ISNULL(O.Comments, '') AS Comments, O.Amount
    FROM tblOutcomes O JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = O.idDrawingBudget
        LEFT JOIN LookupOutcomeTypes T ON T.ID = O.idOutcomeType
        LEFT JOIN LookupSuppliers S ON S.idSupplier = O.idSupplier
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0
    ORDER BY O.DateOutcome, O.idOutcome;
    SELECT CAST(MONTH(I.DateIncome) AS INT) AS IMonth, CAST('' AS NVARCHAR(20)) AS IncomeMonth,
        I.idIncome, I.DateIncome, BD.BudgetCode, BD.Title AS CodeTitle,
        CAST(ISNULL(T.Title, '') AS NVARCHAR(300)) AS IncomeType, I.idMember, CAST('' AS NVARCHAR(200)) AS Member,
        I.Receipt, ISNULL(I.Comments, '') AS Comments, I.Amount
    FROM tblIncomes I JOIN tblBudgetDrawing BD ON BD.idDrawingBudget = I.idDrawingBudget
        LEFT JOIN LookupIncomeTypes T ON T.ID = I.idIncomeType
    WHERE I.idBudget = @idBudget AND I.isCancelled = 0
    ORDER BY I.DateIncome, I.idIncome;
    SELECT M.idMember, M.FirstName, M.LastName, M.FatherName
    FROM tblMembers M
    WHERE M.idMember IN (SELECT I.idMember FROM tblIncomes I WHERE I.idBudget = @idBudget AND I.isCancelled = 0)
    ORDER BY M.idMember;
END
