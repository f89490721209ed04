CREATE PROCEDURE usp_SaveReceipt
    @idReceipt INT = 0,
    @idMember INT = 0,
    @idTemplate INT,
    @DateReceipt DATETIME,
    @idBudget INT,
    @forMembers BIT = 1,
    @TXT001 NVARCHAR(100) = '',
    @TXT002 NVARCHAR(100) = '',
    @TXT003 NVARCHAR(100) = '',
    @TXT004 NVARCHAR(100) = '',
    @TXT005 NVARCHAR(100) = '',
    @DAT001 DATETIME = NULL,
    @DAT002 DATETIME = NULL,
    @DAT003 DATETIME = NULL,
    @BOL001 BIT = 0,
    @BOL002 BIT = 0,
    @BOL003 BIT = 0,
    @AMT001 MONEY = 0,
    @AMT002 MONEY = 0,
    @AMT003 MONEY = 0,
    @AMT004 MONEY = 0,
    @AMT005 MONEY = 0,
    @AMT006 MONEY = 0,
    @AMT007 MONEY = 0,
    @AMT008 MONEY = 0,
    @AMT009 MONEY = 0,
    @AMT010 MONEY = 0,
    @AMT011 MONEY = 0,
    @AMT012 MONEY = 0,
    @AMT013 MONEY = 0,
    @AMT014 MONEY = 0,
    @AMT015 MONEY = 0,
    @AMT016 MONEY = 0
AS
BEGIN
    DECLARE @id INT;
    DECLARE @idGroup INT;
    DECLARE @ReceiptNum INT;
    DECLARE @idMem INT;
    DECLARE @idFrn INT;
    SET @idMem = 0;
    SET @idFrn = 0;
    IF @forMembers = 1
    BEGIN
        SET @idMem = @idMember;
    END
    ELSE
    BEGIN
        SET @idFrn = @idMember;
    END
    IF ISNULL(@idReceipt, 0) = 0
    BEGIN
        SELECT @idGroup = idGroup FROM ReceiptTemplates WHERE idTemplate = @idTemplate;
        IF (SELECT resetNums FROM ReceiptTemplates WHERE idTemplate = @idTemplate) = 1
        BEGIN
            SET @ReceiptNum = (SELECT MAX(ReceiptNum) FROM tblReceipts WHERE idGroup = @idGroup AND idBudget = @idBudget);
        END
        ELSE
        BEGIN
            SET @ReceiptNum = (SELECT MAX(ReceiptNum) FROM tblReceipts WHERE idGroup = @idGroup);
        END
        IF @ReceiptNum IS NULL
        BEGIN
            SET @ReceiptNum = ISNULL((SELECT startNumber FROM ReceiptTemplates WHERE idTemplate = @idTemplate), 1);
        END
        ELSE
        BEGIN
            SET @ReceiptNum = @ReceiptNum + 1;
        END
        INSERT INTO tblReceipts (idBudget, idTemplate, idGroup, ReceiptNum, DateReceipt, idMember, idFriend, isCancelled,
            TXT001, TXT002, TXT003, TXT004, TXT005, DAT001, DAT002, DAT003, BOL001, BOL002, BOL003, AMT001, AMT002, AMT003, AMT004, AMT005, AMT006, AMT007, AMT008, AMT009, AMT010, AMT011, AMT012, AMT013, AMT014, AMT015, AMT016)
        VALUES (@idBudget, @idTemplate, @idGroup, @ReceiptNum, @DateReceipt, @idMem, @idFrn, 0,
            ISNULL(@TXT001, ''), ISNULL(@TXT002, ''), ISNULL(@TXT003, ''), ISNULL(@TXT004, ''), ISNULL(@TXT005, ''), @DAT001, @DAT002, @DAT003, ISNULL(@BOL001, 0), ISNULL(@BOL002, 0), ISNULL(@BOL003, 0), ISNULL(@AMT001, 0), ISNULL(@AMT002, 0), ISNULL(@AMT003, 0), ISNULL(@AMT004, 0), ISNULL(@AMT005, 0), ISNULL(@AMT006, 0), ISNULL(@AMT007, 0), ISNULL(@AMT008, 0), ISNULL(@AMT009, 0), ISNULL(@AMT010, 0), ISNULL(@AMT011, 0), ISNULL(@AMT012, 0), ISNULL(@AMT013, 0), ISNULL(@AMT014, 0), ISNULL(@AMT015, 0), ISNULL(@AMT016, 0));
        SET @id = @@IDENTITY;
    END
    ELSE
    BEGIN
        SET @id = @idReceipt;
        UPDATE tblReceipts SET idMember = @idMem, idFriend = @idFrn,
            TXT001 = ISNULL(@TXT001, ''), TXT002 = ISNULL(@TXT002, ''), TXT003 = ISNULL(@TXT003, ''), TXT004 = ISNULL(@TXT004, ''), TXT005 = ISNULL(@TXT005, ''), DAT001 = @DAT001, DAT002 = @DAT002, DAT003 = @DAT003, BOL001 = ISNULL(@BOL001, 0), BOL002 = ISNULL(@BOL002, 0), BOL003 = ISNULL(@BOL003, 0), AMT001 = ISNULL(@AMT001, 0), AMT002 = ISNULL(@AMT002, 0), AMT003 = ISNULL(@AMT003, 0), AMT004 = ISNULL(@AMT004, 0), AMT005 = ISNULL(@AMT005, 0), AMT006 = ISNULL(@AMT006, 0), AMT007 = ISNULL(@AMT007, 0), AMT008 = ISNULL(@AMT008, 0), AMT009 = ISNULL(@AMT009, 0), AMT010 = ISNULL(@AMT010, 0), AMT011 = ISNULL(@AMT011, 0), AMT012 = ISNULL(@AMT012, 0), AMT013 = ISNULL(@AMT013, 0), AMT014 = ISNULL(@AMT014, 0), AMT015 = ISNULL(@AMT015, 0), AMT016 = ISNULL(@AMT016, 0)
        WHERE idReceipt = @id;
    END
    SELECT idReceipt, ReceiptNum FROM tblReceipts WHERE idReceipt = @id;
END
