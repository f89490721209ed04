CREATE PROCEDURE usp_CreateTaxStatement
    @idBudget INT,
    @idOutcome BIGINT,
    @Month INT,
    @TaxPurpose INT = 0
AS
BEGIN
    DECLARE @id INT;
    DECLARE @DateStatement DATETIME;
    SELECT @DateStatement = DateOutcome FROM tblOutcomes WHERE idOutcome = @idOutcome;
    IF @DateStatement IS NULL
    BEGIN
        SET @DateStatement = GETDATE();
    END
    INSERT INTO tblTaxStatements (idBudget, idOutcome, StatmentMonth, TaxPurpose, DateStatement)
    VALUES (@idBudget, @idOutcome, @Month, @TaxPurpose, @DateStatement);
    SET @id = @@IDENTITY;

    INSERT INTO tblStatementItems (idStatement, idOutcome)
    SELECT @id, O.idOutcome FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.idAPD = 0 AND O.TaxPurpose = @TaxPurpose AND O.TaxAmount > 0
      AND MONTH(O.DateOutcome) = @Month AND O.idOutcome <> @idOutcome
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM tblStatementItems I JOIN tblTaxStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);

    SELECT @id AS idStatement;
END
