CREATE PROCEDURE usp_SaveWFLabor
    @idLabor INT = 0,
    @Code NVARCHAR(20) = '',
    @PSW NVARCHAR(20) = '',
    @Title NVARCHAR(100) = '',
    @Address NVARCHAR(100) = '',
    @Representative NVARCHAR(100) = '',
    @Phone NVARCHAR(30) = '',
    @Fax NVARCHAR(30) = '',
    @Mobile NVARCHAR(30) = '',
    @Email NVARCHAR(100) = '',
    @isActive BIT = 1,
    @DateUPD BIGINT = 0
AS
BEGIN
    IF ISNULL(@idLabor, 0) = 0
    BEGIN
        INSERT INTO WorkFlowLabors (Code, PSW, Title, Representative, Address, Phone, Fax, Mobile, Email, isActive, isUploaded, hasChanges, DateUPD)
        VALUES (ISNULL(@Code, ''), ISNULL(@PSW, ''), ISNULL(@Title, ''), ISNULL(@Representative, ''), ISNULL(@Address, ''), ISNULL(@Phone, ''),
            ISNULL(@Fax, ''), ISNULL(@Mobile, ''), ISNULL(@Email, ''), ISNULL(@isActive, 1), 0, 1, ISNULL(@DateUPD, 0));
    END
    ELSE
    BEGIN
        UPDATE WorkFlowLabors SET Code = ISNULL(@Code, ''), PSW = ISNULL(@PSW, ''), Title = ISNULL(@Title, ''), Representative = ISNULL(@Representative, ''),
            Address = ISNULL(@Address, ''), Phone = ISNULL(@Phone, ''), Fax = ISNULL(@Fax, ''), Mobile = ISNULL(@Mobile, ''), Email = ISNULL(@Email, ''),
            isActive = ISNULL(@isActive, 1), hasChanges = 1, DateUPD = ISNULL(@DateUPD, 0)
        WHERE idLabor = @idLabor;
    END
END
