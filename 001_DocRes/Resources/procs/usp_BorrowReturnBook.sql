CREATE PROCEDURE usp_BorrowReturnBook
    @idBook INT,
    @idMember INT = 0,
    @isFormember BIT = 1,
    @Borrow BIT = 1,
    @Date DATETIME,
    @Comments NVARCHAR(100) = ''
AS
BEGIN
    IF @Borrow = 1
    BEGIN
        IF @isFormember = 1
        BEGIN
            INSERT INTO BookBorrows (idBook, idMember, idFriend, DateBorrowed, DateReturned, Comments)
            VALUES (@idBook, @idMember, 0, @Date, NULL, ISNULL(@Comments, ''));
        END
        ELSE
        BEGIN
            INSERT INTO BookBorrows (idBook, idMember, idFriend, DateBorrowed, DateReturned, Comments)
            VALUES (@idBook, 0, @idMember, @Date, NULL, ISNULL(@Comments, ''));
        END
        UPDATE tblBooks SET isBorrowed = 1 WHERE idBook = @idBook;
    END
    ELSE
    BEGIN
        UPDATE BookBorrows SET DateReturned = @Date WHERE idBook = @idBook AND DateReturned IS NULL;
        UPDATE tblBooks SET isBorrowed = 0 WHERE idBook = @idBook;
    END
END
