CREATE PROCEDURE usp_SetLookUpTitle
    @LookupUse INT,
    @ID INT,
    @Title NVARCHAR(100)
AS
BEGIN
    IF @LookupUse = 0
    BEGIN
        UPDATE LookupSupplierCategories SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 1
    BEGIN
        UPDATE LookupFundSources SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 2
    BEGIN
        UPDATE LookupIncomeSources SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 3
    BEGIN
        UPDATE LookupIncomeTypes SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 4
    BEGIN
        UPDATE LookupOutcomeTypes SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 5
    BEGIN
        UPDATE LookupInvoiceTypes SET Title = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 6
    BEGIN
        UPDATE BankAccounts SET BankAccount = @Title WHERE idAccount = @ID;
    END
    IF @LookupUse = 7
    BEGIN
        UPDATE LookupAssetStates SET Label = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 8
    BEGIN
        UPDATE LookupAssetSources SET Label = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 9
    BEGIN
        UPDATE LookupAssetCategory SET Label = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 10
    BEGIN
        UPDATE LookupAuthors SET Label = @Title WHERE ID = @ID;
    END
    IF @LookupUse = 11
    BEGIN
        UPDATE LookupBookTags SET Label = @Title WHERE ID = @ID;
    END
END
