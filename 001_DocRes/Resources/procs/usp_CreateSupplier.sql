CREATE PROCEDURE usp_CreateSupplier
    @Category NVARCHAR(100) = '',
    @Title NVARCHAR(100),
    @Address NVARCHAR(150) = '',
    @AFM VARCHAR(9) = '',
    @DOY NVARCHAR(50) = '',
    @isActive BIT = 1,
    @hasInvoices BIT = 1,
    @CompanyType NVARCHAR(50) = '',
    @Representative NVARCHAR(100) = '',
    @Phone NVARCHAR(50) = '',
    @Fax NVARCHAR(50) = '',
    @Mobile NVARCHAR(50) = '',
    @Email NVARCHAR(100) = '',
    @WebSite NVARCHAR(100) = ''
AS
BEGIN
    DECLARE @idCategory INT;
    -- an AFM may be registered once
    IF LEN(LTRIM(RTRIM(ISNULL(@AFM, '')))) > 0 AND EXISTS (SELECT 1 FROM LookupSuppliers WHERE AFM = LTRIM(RTRIM(@AFM)))
    BEGIN
        SELECT -1 AS idSupplier;
        RETURN;
    END
    -- the typed profession becomes a LookupSupplierCategories row (found by title or created)
    SET @idCategory = 0;
    IF LEN(LTRIM(RTRIM(ISNULL(@Category, '')))) > 0
    BEGIN
        SET @idCategory = (SELECT TOP 1 ID FROM LookupSupplierCategories WHERE Title = LTRIM(RTRIM(@Category)));
        IF @idCategory IS NULL
        BEGIN
            INSERT INTO LookupSupplierCategories (Title) VALUES (LTRIM(RTRIM(@Category)));
            SET @idCategory = @@IDENTITY;
        END
    END
    INSERT INTO LookupSuppliers (idCategory, Title, Address, AFM, DOY, isActive, hasInvoices, CompanyType, Representative, Phone, Fax, Mobile, Email, WebSite)
    VALUES (@idCategory, ISNULL(@Title, ''), ISNULL(@Address, ''), LTRIM(RTRIM(ISNULL(@AFM, ''))), ISNULL(@DOY, ''), ISNULL(@isActive, 1), ISNULL(@hasInvoices, 1),
        ISNULL(@CompanyType, ''), ISNULL(@Representative, ''), ISNULL(@Phone, ''), ISNULL(@Fax, ''), ISNULL(@Mobile, ''), ISNULL(@Email, ''), ISNULL(@WebSite, ''));
    SELECT @@IDENTITY AS idSupplier;
END
