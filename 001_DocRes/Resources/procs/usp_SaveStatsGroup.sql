CREATE PROCEDURE usp_SaveStatsGroup
    @idGroup INT = 0,
    @Title NVARCHAR(50),
    @isOutcome BIT = 0
AS
BEGIN
    DECLARE @idOrder INT;
    IF ISNULL(@idGroup, 0) = 0
    BEGIN
        SELECT @idOrder = MAX(idOrder) FROM InOutGroups WHERE isOutcome = @isOutcome;
        SET @idOrder = ISNULL(@idOrder, 0) + 1;
        INSERT INTO InOutGroups (Title, isOutcome, idOrder) VALUES (@Title, @isOutcome, @idOrder);
        SET @idGroup = SCOPE_IDENTITY();
    END
    ELSE
    BEGIN
        UPDATE InOutGroups SET Title = @Title WHERE idGroup = @idGroup;
    END
    SELECT idGroup AS IdGroup, idOrder AS IdOrder FROM InOutGroups WHERE idGroup = @idGroup;
END
