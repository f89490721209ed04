CREATE PROCEDURE usp_UpdateSupplier
    @idSupplier INT,
    @Category NVARCHAR(100) = '',
    @Title NVARCHAR(100),
    @Address NVARCHAR(150) = '',
    @AFM VARCHAR(9) = '',
    @CompanyType NVARCHAR(50) = '',
    @Representative NVARCHAR(100) = '',
    @Phone NVARCHAR(50) = '',
    @Fax NVARCHAR(50) = '',
    @Mobile NVARCHAR(50) = '',
    @Email NVARCHAR(100) = '',
    @WebSite NVARCHAR(100) = '',
    @DOY NVARCHAR(50) = '',
    @isActive BIT = 1,
    @hasInvoices BIT = 1
AS
BEGIN
    DECLARE @idCategory INT;
    IF LEN(LTRIM(RTRIM(ISNULL(@AFM, '')))) > 0 AND EXISTS (SELECT 1 FROM LookupSuppliers WHERE AFM = LTRIM(RTRIM(@AFM)) AND idSupplier <> @idSupplier)
    BEGIN
        SELECT -1 AS idSupplier;
        RETURN;
    END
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
    UPDATE LookupSuppliers SET idCategory = @idCategory, Title = ISNULL(@Title, ''), Address = ISNULL(@Address, ''), AFM = LTRIM(RTRIM(ISNULL(@AFM, ''))),
        DOY = ISNULL(@DOY, ''), isActive = ISNULL(@isActive, 1), hasInvoices = ISNULL(@hasInvoices, 1), CompanyType = ISNULL(@CompanyType, ''),
        Representative = ISNULL(@Representative, ''), Phone = ISNULL(@Phone, ''), Fax = ISNULL(@Fax, ''), Mobile = ISNULL(@Mobile, ''),
        Email = ISNULL(@Email, ''), WebSite = ISNULL(@WebSite, '')
    WHERE idSupplier = @idSupplier;
    SELECT @idSupplier AS idSupplier;
END
