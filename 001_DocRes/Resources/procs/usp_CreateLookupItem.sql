CREATE PROCEDURE usp_CreateLookupItem
    @LookupUse INT,
    @Title NVARCHAR(100),
    @idDrawingBudget INT = 0,
    @ReqMemberID BIT = 0,
    @ReqFriendID BIT = 0,
    @ReqSupplierID BIT = 0
AS
BEGIN
    DECLARE @ID INT;
    IF @LookupUse = 0
    BEGIN
        INSERT INTO LookupSupplierCategories (Title) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 1
    BEGIN
        INSERT INTO LookupFundSources (Title) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 2
    BEGIN
        INSERT INTO LookupIncomeSources (Title) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 3
    BEGIN
        INSERT INTO LookupIncomeTypes (Title, idDrawingBudget, ReqMemberID, ReqFriendID, ReqSupplierID)
        VALUES (@Title, ISNULL(@idDrawingBudget, 0), ISNULL(@ReqMemberID, 0), ISNULL(@ReqFriendID, 0), ISNULL(@ReqSupplierID, 0));
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 4
    BEGIN
        INSERT INTO LookupOutcomeTypes (Title, idDrawingBudget) VALUES (@Title, ISNULL(@idDrawingBudget, 0));
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 5
    BEGIN
        INSERT INTO LookupInvoiceTypes (Title) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 6
    BEGIN
        INSERT INTO BankAccounts (BankAccount) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 7
    BEGIN
        INSERT INTO LookupAssetStates (Label) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 8
    BEGIN
        INSERT INTO LookupAssetSources (Label) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 9
    BEGIN
        INSERT INTO LookupAssetCategory (Label) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 10
    BEGIN
        INSERT INTO LookupAuthors (Label) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    IF @LookupUse = 11
    BEGIN
        INSERT INTO LookupBookTags (Label) VALUES (@Title);
        SET @ID = SCOPE_IDENTITY();
    END
    SELECT @ID AS ID;
END
