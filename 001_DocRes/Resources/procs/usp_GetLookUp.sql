CREATE PROCEDURE usp_GetLookUp
    @LookupUse INT
AS
BEGIN
    IF @LookupUse = 0
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM LookupSuppliers U WHERE U.idCategory = L.ID)
            + (SELECT COUNT(*) FROM tblMembers U WHERE U.INT001 = L.ID)
            + (SELECT COUNT(*) FROM tblFriends U WHERE U.INT001 = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupSupplierCategories L
        ORDER BY L.Title;
    END
    IF @LookupUse = 1
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM tblRestAnalysis U WHERE U.idFundSource = L.ID)
            + (SELECT COUNT(*) FROM tblFundSources U WHERE U.idFundSource = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, L.isForFirstBudget AS isForFirstBudget
        FROM LookupFundSources L
        ORDER BY L.Title;
    END
    IF @LookupUse = 2
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM tblIncomes U WHERE U.idIncomeSource = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupIncomeSources L
        ORDER BY L.Title;
    END
    IF @LookupUse = 3
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM tblIncomes U WHERE U.idIncomeType = L.ID)
            + (SELECT COUNT(*) FROM ReceiptFields U WHERE U.idIncomeType = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, L.isForCashier AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget,
            CAST((SELECT COUNT(*) FROM PriceList P WHERE P.idIncomeType = L.ID) AS INT) AS InPriceLists,
            L.ReqMemberID, L.ReqFriendID, L.ReqSupplierID
        FROM LookupIncomeTypes L
        ORDER BY L.Title;
    END
    IF @LookupUse = 4
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM tblOutcomes U WHERE U.idOutcomeType = L.ID)
            + (SELECT COUNT(*) FROM tblBills U WHERE U.idOutcomeType = L.ID) AS INT) AS Used,
            L.isForAPD AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupOutcomeTypes L
        ORDER BY L.Title;
    END
    IF @LookupUse = 5
    BEGIN
        SELECT L.ID AS ID, L.Title AS Title,
            CAST((SELECT COUNT(*) FROM tblOutcomes U WHERE U.idInvoiceType = L.ID)
            + (SELECT COUNT(*) FROM tblBills U WHERE U.idInvoiceType = L.ID) AS INT) AS Used,
            L.isForAPD AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupInvoiceTypes L
        ORDER BY L.Title;
    END
    IF @LookupUse = 6
    BEGIN
        SELECT L.idAccount AS ID, L.BankAccount AS Title,
            CAST((SELECT COUNT(*) FROM Deposits U WHERE U.idAccount = L.idAccount)
            + (SELECT COUNT(*) FROM WithDrawals U WHERE U.idAccount = L.idAccount) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM BankAccounts L
        ORDER BY L.BankAccount;
    END
    IF @LookupUse = 7
    BEGIN
        SELECT L.ID AS ID, L.Label AS Title,
            CAST((SELECT COUNT(*) FROM tblAssets U WHERE U.idAssetState = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupAssetStates L
        ORDER BY L.Label;
    END
    IF @LookupUse = 8
    BEGIN
        SELECT L.ID AS ID, L.Label AS Title,
            CAST((SELECT COUNT(*) FROM tblAssets U WHERE U.idAssetSource = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupAssetSources L
        ORDER BY L.Label;
    END
    IF @LookupUse = 9
    BEGIN
        SELECT L.ID AS ID, L.Label AS Title,
            CAST((SELECT COUNT(*) FROM tblAssets U WHERE U.idAssetCategory = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupAssetCategory L
        ORDER BY L.Label;
    END
    IF @LookupUse = 10
    BEGIN
        SELECT L.ID AS ID, L.Label AS Title,
            CAST((SELECT COUNT(*) FROM BookAuthors U WHERE U.idAuthor = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupAuthors L
        ORDER BY L.Label;
    END
    IF @LookupUse = 11
    BEGIN
        SELECT L.ID AS ID, L.Label AS Title,
            CAST((SELECT COUNT(*) FROM BookTags U WHERE U.idTag = L.ID) AS INT) AS Used,
            CAST(0 AS BIT) AS isForAPD, CAST(0 AS BIT) AS isForCashier, CAST(0 AS BIT) AS isForFirstBudget
        FROM LookupBookTags L
        ORDER BY L.Label;
    END
END
