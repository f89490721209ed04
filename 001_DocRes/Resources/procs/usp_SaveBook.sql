CREATE PROCEDURE usp_SaveBook
    @idBook INT = 0,
    @Title NVARCHAR(200) = '',
    @Publisher NVARCHAR(100) = '',
    @DatePublished DATETIME,
    @ISBN NVARCHAR(20) = '',
    @Comments NVARCHAR(255) = '',
    @isActive BIT = 1
AS
BEGIN
    DECLARE @id INT;
    IF ISNULL(@idBook, 0) = 0
    BEGIN
        INSERT INTO tblBooks (Title, Publisher, DatePublished, ISBN, Comments, isActive, isBorrowed)
        VALUES (ISNULL(@Title, ''), ISNULL(@Publisher, ''), @DatePublished, ISNULL(@ISBN, ''), ISNULL(@Comments, ''), ISNULL(@isActive, 1), 0);
        SET @id = @@IDENTITY;
    END
    ELSE
    BEGIN
        SET @id = @idBook;
        UPDATE tblBooks SET Title = ISNULL(@Title, ''), Publisher = ISNULL(@Publisher, ''), DatePublished = @DatePublished,
            ISBN = ISNULL(@ISBN, ''), Comments = ISNULL(@Comments, ''), isActive = ISNULL(@isActive, 1)
        WHERE idBook = @id;
    END
    SELECT @id AS idBook;
END
