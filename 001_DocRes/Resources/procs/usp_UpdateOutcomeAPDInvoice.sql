CREATE PROCEDURE usp_UpdateOutcomeAPDInvoice
    @idOutcome BIGINT,
    @idDrawingBudget INT
AS
BEGIN
    UPDATE tblOutcomes SET idDrawingBudget = @idDrawingBudget WHERE idOutcome = @idOutcome;
    SELECT @idOutcome AS idOutcome;
END
