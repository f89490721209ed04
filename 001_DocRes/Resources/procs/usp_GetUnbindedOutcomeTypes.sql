CREATE PROCEDURE usp_GetUnbindedOutcomeTypes
AS
BEGIN
    SELECT T.ID, T.Title
    FROM LookupOutcomeTypes T
    WHERE NOT EXISTS (SELECT 1 FROM tblBudgetDrawing BD WHERE BD.idDrawingBudget = T.idDrawingBudget)
    ORDER BY T.Title;
END
