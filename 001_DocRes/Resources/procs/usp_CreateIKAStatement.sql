CREATE PROCEDURE usp_CreateIKAStatement
    @idBudget INT,
    @idOutcome BIGINT,
    @TaxPurpose INT = 0
AS
BEGIN
    DECLARE @id INT;
    DECLARE @DateStatement DATETIME;
    DECLARE @DateFrom DATETIME;
    DECLARE @DateTo DATETIME;
    SELECT @DateStatement = DateOutcome FROM tblOutcomes WHERE idOutcome = @idOutcome;
    IF @DateStatement IS NULL
    BEGIN
        SET @DateStatement = GETDATE();
    END
    SELECT @DateFrom = MIN(O.DateOutcome) FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.IKAEmployerAmount + O.IKAEmployeeAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM IKAStatementItems I JOIN IKAStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);
    SELECT @DateTo = MAX(O.DateOutcome) FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.IKAEmployerAmount + O.IKAEmployeeAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM IKAStatementItems I JOIN IKAStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);
    SET @DateFrom = ISNULL(@DateFrom, @DateStatement);
    SET @DateTo = ISNULL(@DateTo, @DateStatement);

    INSERT INTO IKAStatements (idBudget, idOutcome, DateStatement, DateFrom, DateTo, TaxPurpose)
    VALUES (@idBudget, @idOutcome, @DateStatement, @DateFrom, @DateTo, @TaxPurpose);
    SET @id = @@IDENTITY;

    INSERT INTO IKAStatementItems (idStatement, idOutcome)
    SELECT @id, O.idOutcome FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.IKAEmployerAmount + O.IKAEmployeeAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM IKAStatementItems I JOIN IKAStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);

    SELECT @id AS idStatement;
END
