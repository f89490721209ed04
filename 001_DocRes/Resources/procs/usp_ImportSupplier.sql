CREATE PROCEDURE usp_ImportSupplier
    @Category NVARCHAR(100) = '',
    @Title NVARCHAR(100) = '',
    @Address NVARCHAR(150) = '',
    @AFM VARCHAR(9) = '',
    @DOY NVARCHAR(50) = '',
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
    -- a registered AFM updates its supplier, anything else is a new one
    IF LEN(LTRIM(RTRIM(ISNULL(@AFM, '')))) > 0 AND EXISTS (SELECT 1 FROM LookupSuppliers WHERE AFM = LTRIM(RTRIM(@AFM)))
    BEGIN
        UPDATE LookupSuppliers SET idCategory = @idCategory, Title = ISNULL(@Title, ''), Address = ISNULL(@Address, ''), DOY = ISNULL(@DOY, ''),
            CompanyType = ISNULL(@CompanyType, ''), Representative = ISNULL(@Representative, ''), Phone = ISNULL(@Phone, ''), Fax = ISNULL(@Fax, ''),
            Mobile = ISNULL(@Mobile, ''), Email = ISNULL(@Email, ''), WebSite = ISNULL(@WebSite, '')
        WHERE AFM = LTRIM(RTRIM(@AFM));
    END
    ELSE
    BEGIN
        INSERT INTO LookupSuppliers (idCategory, Title, Address, AFM, DOY, isActive, hasInvoices, CompanyType, Representative, Phone, Fax, Mobile, Email, WebSite)
        VALUES (@idCategory, ISNULL(@Title, ''), ISNULL(@Address, ''), LTRIM(RTRIM(ISNULL(@AFM, ''))), ISNULL(@DOY, ''), 1, 1, ISNULL(@CompanyType, ''),
            ISNULL(@Representative, ''), ISNULL(@Phone, ''), ISNULL(@Fax, ''), ISNULL(@Mobile, ''), ISNULL(@Email, ''), ISNULL(@WebSite, ''));
    END
END
