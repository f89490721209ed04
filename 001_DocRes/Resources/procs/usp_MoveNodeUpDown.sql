CREATE PROCEDURE usp_MoveNodeUpDown
    @ID INT,
    @MoveUp BIT = 1,
    @IsGroup BIT = 0
AS
BEGIN
    DECLARE @Order INT;
    DECLARE @Other INT;
    DECLARE @OtherOrder INT;
    DECLARE @Parent INT;
    IF @IsGroup = 1
    BEGIN
        SELECT @Order = idOrder, @Parent = isOutcome FROM InOutGroups WHERE idGroup = @ID;
        IF @MoveUp = 1
        BEGIN
            SELECT @OtherOrder = MAX(idOrder) FROM InOutGroups WHERE isOutcome = @Parent AND idOrder < @Order;
        END
        ELSE
        BEGIN
            SELECT @OtherOrder = MIN(idOrder) FROM InOutGroups WHERE isOutcome = @Parent AND idOrder > @Order;
        END
        IF @OtherOrder IS NOT NULL
        BEGIN
            SELECT @Other = MIN(idGroup) FROM InOutGroups WHERE isOutcome = @Parent AND idOrder = @OtherOrder;
            UPDATE InOutGroups SET idOrder = @Order WHERE idGroup = @Other;
            UPDATE InOutGroups SET idOrder = @OtherOrder WHERE idGroup = @ID;
        END
    END
    ELSE
    BEGIN
        SELECT @Order = idOrder, @Parent = idGroup FROM InOutGroupItems WHERE idItem = @ID;
        IF @MoveUp = 1
        BEGIN
            SELECT @OtherOrder = MAX(idOrder) FROM InOutGroupItems WHERE idGroup = @Parent AND idOrder < @Order;
        END
        ELSE
        BEGIN
            SELECT @OtherOrder = MIN(idOrder) FROM InOutGroupItems WHERE idGroup = @Parent AND idOrder > @Order;
        END
        IF @OtherOrder IS NOT NULL
        BEGIN
            SELECT @Other = MIN(idItem) FROM InOutGroupItems WHERE idGroup = @Parent AND idOrder = @OtherOrder;
            UPDATE InOutGroupItems SET idOrder = @Order WHERE idItem = @Other;
            UPDATE InOutGroupItems SET idOrder = @OtherOrder WHERE idItem = @ID;
        END
    END
END
