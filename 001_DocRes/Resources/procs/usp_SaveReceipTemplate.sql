CREATE PROCEDURE usp_SaveReceipTemplate
    @idTemplate INT = 0,
    @MainTitle NVARCHAR(100) = '',
    @SubTitle NVARCHAR(100) = '',
    @Descr NVARCHAR(400) = '',
    @SumLabel NVARCHAR(50) = '',
    @DateLabel NVARCHAR(50) = '',
    @isActive BIT = 1,
    @forMembers BIT = 1,
    @resetNums BIT = 0,
    @startNumber INT = 1
AS
BEGIN
    DECLARE @id INT;
    IF ISNULL(@idTemplate, 0) = 0
    BEGIN
        INSERT INTO ReceiptTemplates (idGroup, MainTitle, SubTitle, Descr, SumaryLabel, DateLabel, isActive, forMembers, resetNums, startNumber)
        VALUES (ISNULL((SELECT MAX(idGroup) FROM ReceiptTemplates), 0) + 1, ISNULL(@MainTitle, ''), ISNULL(@SubTitle, ''), ISNULL(@Descr, ''),
            ISNULL(@SumLabel, ''), ISNULL(@DateLabel, ''), ISNULL(@isActive, 1), ISNULL(@forMembers, 1), ISNULL(@resetNums, 0), ISNULL(@startNumber, 1));
        SET @id = @@IDENTITY;
    END
    ELSE
    BEGIN
        SET @id = @idTemplate;
        UPDATE ReceiptTemplates SET MainTitle = ISNULL(@MainTitle, ''), SubTitle = ISNULL(@SubTitle, ''), Descr = ISNULL(@Descr, ''),
            SumaryLabel = ISNULL(@SumLabel, ''), DateLabel = ISNULL(@DateLabel, ''), isActive = ISNULL(@isActive, 1),
            forMembers = ISNULL(@forMembers, 1), resetNums = ISNULL(@resetNums, 0), startNumber = ISNULL(@startNumber, 1)
        WHERE idTemplate = @id;
    END
    SELECT @id AS idTemplate;
END
