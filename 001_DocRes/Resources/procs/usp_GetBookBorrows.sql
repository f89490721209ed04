CREATE PROCEDURE usp_GetBookBorrows
    @FirstName NVARCHAR(50) = '%',
    @LastName NVARCHAR(50) = '%',
    @DateFrom DATETIME,
    @DateTo DATETIME
AS
BEGIN
    SELECT B.id, B.idBook, K.Title, K.Publisher, K.ISBN, B.DateBorrowed, B.DateReturned, B.Comments,
        B.idMember AS idPerson, CAST('ΜΕΛΟΣ' AS NVARCHAR(10)) AS PersonType, M.LastName, M.FirstName, M.FatherName
    FROM BookBorrows B JOIN tblBooks K ON K.idBook = B.idBook
        JOIN tblMembers M ON M.idMember = B.idMember
    WHERE B.idMember > 0 AND M.FirstName LIKE @FirstName AND M.LastName LIKE @LastName
      AND B.DateBorrowed >= @DateFrom AND B.DateBorrowed < DATEADD(DAY, 1, @DateTo)
    UNION ALL
    SELECT B.id, B.idBook, K.Title, K.Publisher, K.ISBN, B.DateBorrowed, B.DateReturned, B.Comments,
        B.idFriend AS idPerson, CAST('ΦΙΛΟΣ' AS NVARCHAR(10)) AS PersonType, F.LastName, F.FirstName, F.FatherName
    FROM BookBorrows B JOIN tblBooks K ON K.idBook = B.idBook
        JOIN tblFriends F ON F.idMember = B.idFriend
    WHERE B.idFriend > 0 AND F.FirstName LIKE @FirstName AND F.LastName LIKE @LastName
      AND B.DateBorrowed >= @DateFrom AND B.DateBorrowed < DATEADD(DAY, 1, @DateTo)
    ORDER BY DateBorrowed, id;
END
