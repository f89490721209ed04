CREATE PROCEDURE usp_LogUserAction
    @idUser INT = 0,
    @Action INT,
    @Comments NVARCHAR(4000) = ''
AS
BEGIN
    INSERT INTO tblLog (idUser, DateLog, Action, Comments)
    VALUES (ISNULL(@idUser, 0), GETDATE(), @Action, LEFT(ISNULL(@Comments, ''), 250));
END
