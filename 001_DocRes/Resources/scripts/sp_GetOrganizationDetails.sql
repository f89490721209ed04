CREATE PROCEDURE sp_GetOrganizationDetails
AS
BEGIN
    SELECT TOP 1 Title, Address, City, AFM, DOY, Phone, Fax, Email, WebSite, TaxPercent, StampPercent,
        APDServicesLimit, APDSalesLimit, APDTotLimit, idIncomeStart, idOutcomeStart, idAPDStart, idMemberStart
    FROM tblOrganization;
END
