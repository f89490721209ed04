CREATE PROCEDURE usp_CreateMTPYStatement
    @idBudget INT,
    @idOutcome BIGINT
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
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM MTPYStatementItems I JOIN MTPYStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);
    SELECT @DateTo = MAX(O.DateOutcome) FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM MTPYStatementItems I JOIN MTPYStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);
    SET @DateFrom = ISNULL(@DateFrom, @DateStatement);
    SET @DateTo = ISNULL(@DateTo, @DateStatement);

    INSERT INTO MTPYStatements (idBudget, idOutcome, DateStatement, DateFrom, DateTo)
    VALUES (@idBudget, @idOutcome, @DateStatement, @DateFrom, @DateTo);
    SET @id = @@IDENTITY;

    INSERT INTO MTPYStatementItems (idStatement, idOutcome)
    SELECT @id, O.idOutcome FROM tblOutcomes O
    WHERE O.idBudget = @idBudget AND O.isCancelled = 0 AND O.MTPYAmount + O.MTPYStampAmount + O.MTPYOGAAmount > 0
      AND O.idOutcome NOT IN (SELECT I.idOutcome FROM MTPYStatementItems I JOIN MTPYStatements T ON T.idStatement = I.idStatement WHERE T.idBudget = @idBudget);

    SELECT @id AS idStatement;
END
