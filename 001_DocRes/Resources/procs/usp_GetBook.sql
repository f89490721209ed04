CREATE PROCEDURE usp_GetBook
    @idBook INT
AS
BEGIN
    SELECT idBook, Title, Publisher, DatePublished, ISBN, Comments, isActive, isBorrowed FROM tblBooks WHERE idBook = @idBook;

    SELECT A.ID, A.Label FROM LookupAuthors A JOIN BookAuthors B ON B.idAuthor = A.ID
    WHERE B.idBook = @idBook ORDER BY A.Label;

    SELECT T.ID, T.Label FROM LookupBookTags T JOIN BookTags B ON B.idTag = T.ID
    WHERE B.idBook = @idBook ORDER BY T.Label;
END
