CREATE PROCEDURE usp_GetOrganizationDetails
AS
BEGIN
    SELECT TOP 1 ISNULL(Title, '') AS Title, ISNULL(Address, '') AS Address, ISNULL(City, '') AS City,
        ISNULL(AFM, '') AS AFM, ISNULL(DOY, '') AS DOY, ISNULL(Phone, '') AS Phone, ISNULL(Fax, '') AS Fax,
        ISNULL(Email, '') AS Email, ISNULL(WebSite, '') AS WebSite, ISNULL(WFAccessCode, '') AS WFAccessCode,
        ISNULL(TaxPercent, 0) AS TaxPercent, ISNULL(StampPercent, 0) AS StampPercent,
        ISNULL(APDServicesLimit, 0) AS APDServicesLimit, ISNULL(APDSalesLimit, 0) AS APDSalesLimit,
        ISNULL(APDTotLimit, 0) AS APDTotLimit, ISNULL(AggregateAmount, 0) AS AggregateAmount,
        ISNULL(idIncomeStart, 1) AS idIncomeStart, ISNULL(idOutcomeStart, 1) AS idOutcomeStart,
        ISNULL(idAPDStart, 1) AS idAPDStart, ISNULL(idMemberStart, 1) AS idMemberStart,
        ISNULL(idAssetStart, 1) AS idAssetStart,
        ISNULL(RepName, '') AS RepName, ISNULL(RepFName, '') AS RepFName, ISNULL(RepProfession, '') AS RepProfession,
        ISNULL(RepAFM, '') AS RepAFM, ISNULL(RepAddress, '') AS RepAddress, ISNULL(RepPhones, '') AS RepPhones,
        ISNULL(LogoImage, '') AS LogoImage,
        CAST((SELECT COUNT(*) FROM tblBudgetDrawing) AS INT) AS Records,
        CAST(ISNULL((SELECT SUM(TaxAmount) FROM tblTAX WHERE DatePaid IS NULL), 0) AS MONEY) AS Tax,
        CAST((SELECT COUNT(*) FROM tblOutcomes) AS BIGINT) AS Outcomes,
        CAST((SELECT COUNT(*) FROM tblIncomes) AS BIGINT) AS Incomes,
        CAST((SELECT COUNT(*) FROM tblAPDs) AS BIGINT) AS APDs,
        CAST((SELECT COUNT(*) FROM tblMembers) AS INT) AS Members,
        CAST((SELECT COUNT(*) FROM tblAssets) AS INT) AS Assets
    FROM tblOrganization;
END
