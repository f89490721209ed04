CREATE PROCEDURE usp_DeleteLookupItem
    @ID INT,
    @LookupUse INT
AS
BEGIN
    IF @LookupUse = 0
    BEGIN
        DELETE FROM LookupSupplierCategories WHERE ID = @ID;
    END
    IF @LookupUse = 1
    BEGIN
        DELETE FROM LookupFundSources WHERE ID = @ID;
    END
    IF @LookupUse = 2
    BEGIN
        DELETE FROM LookupIncomeSources WHERE ID = @ID;
    END
    IF @LookupUse = 3
    BEGIN
        DELETE FROM LookupIncomeTypes WHERE ID = @ID;
    END
    IF @LookupUse = 4
    BEGIN
        DELETE FROM LookupOutcomeTypes WHERE ID = @ID;
    END
    IF @LookupUse = 5
    BEGIN
        DELETE FROM LookupInvoiceTypes WHERE ID = @ID;
    END
    IF @LookupUse = 6
    BEGIN
        DELETE FROM BankAccounts WHERE idAccount = @ID;
    END
    IF @LookupUse = 7
    BEGIN
        DELETE FROM LookupAssetStates WHERE ID = @ID;
    END
    IF @LookupUse = 8
    BEGIN
        DELETE FROM LookupAssetSources WHERE ID = @ID;
    END
    IF @LookupUse = 9
    BEGIN
        DELETE FROM LookupAssetCategory WHERE ID = @ID;
    END
    IF @LookupUse = 10
    BEGIN
        DELETE FROM LookupAuthors WHERE ID = @ID;
    END
    IF @LookupUse = 11
    BEGIN
        DELETE FROM LookupBookTags WHERE ID = @ID;
    END
END
