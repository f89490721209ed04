CREATE PROCEDURE usp_CreateStatsItem
    @idGroup INT,
    @idDrawingBudget INT
AS
BEGIN
    DECLARE @idOrder INT;
    DECLARE @idItem INT;
    SELECT @idOrder = MAX(idOrder) FROM InOutGroupItems WHERE idGroup = @idGroup;
    SET @idOrder = ISNULL(@idOrder, 0) + 1;
    INSERT INTO InOutGroupItems (idGroup, idDrawingBudget, idOrder) VALUES (@idGroup, @idDrawingBudget, @idOrder);
    SET @idItem = SCOPE_IDENTITY();
    SELECT idItem AS IdItem, idOrder AS IdOrder FROM InOutGroupItems WHERE idItem = @idItem;
END
