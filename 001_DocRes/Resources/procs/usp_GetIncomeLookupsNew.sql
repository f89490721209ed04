CREATE PROCEDURE usp_GetIncomeLookupsNew
    @idBudget INT
AS
BEGIN
    SELECT BD.idDrawingBudget, BD.BudgetCode, BD.Title, BD.CumulateTo, CAST(ISNULL(BD.UsedInSums, 0) AS BIT) AS UsedInSums
    FROM tblBudgetCodes AS BC JOIN tblBudgetDrawing AS BD ON BC.idDrawingBudget = BD.idDrawingBudget
    WHERE BC.idBudget = @idBudget AND BD.isOutcome = 0 AND BD.isCumulator = 0
    ORDER BY BD.BudgetCode;
    SELECT idDrawingBudget, BudgetCode, Title
    FROM tblBudgetDrawing
    WHERE isOutcome = 0 AND isCumulator = 1
        AND (idDrawingBudget IN (SELECT idDrawingBudget FROM tblBudgetCodes WHERE idBudget = @idBudget)
          OR idDrawingBudget IN (SELECT D.CumulateTo FROM tblBudgetCodes AS C JOIN tblBudgetDrawing AS D ON C.idDrawingBudget = D.idDrawingBudget WHERE C.idBudget = @idBudget))
    ORDER BY Title;
    SELECT ID, Title, idDrawingBudget, ReqMemberID, ReqFriendID, ReqSupplierID FROM LookupIncomeTypes ORDER BY Title;
    SELECT ID, Title FROM LookupIncomeSources ORDER BY Title;
END
