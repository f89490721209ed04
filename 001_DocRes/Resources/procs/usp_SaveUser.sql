CREATE PROCEDURE usp_SaveUser
    @idUser INT = 0,
    @FullName NVARCHAR(100),
    @PSW NVARCHAR(50),
    @isActive BIT = 1,
    @isAdmin BIT = 0,
    @cashDesk BIT = 0,
    @editData BIT = 0,
    @designers BIT = 0
AS
BEGIN
    IF ISNULL(@idUser, 0) = 0
    BEGIN
        INSERT INTO tblUsers (FullName, PSW, isActive, isAdmin, cashDesk, editData, designers)
        VALUES (@FullName, @PSW, @isActive, @isAdmin, @cashDesk, @editData, @designers);
    END
    ELSE
    BEGIN
        UPDATE tblUsers SET FullName = @FullName, PSW = @PSW, isActive = @isActive, isAdmin = @isAdmin,
            cashDesk = @cashDesk, editData = @editData, designers = @designers
        WHERE idUser = @idUser;
    END
END
