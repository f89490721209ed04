CREATE PROCEDURE usp_GetBookLookups
AS
BEGIN
    SELECT ID, Label FROM LookupAuthors ORDER BY Label;

    SELECT ID, Label FROM LookupBookTags ORDER BY Label;

    SELECT MIN(idBook) AS ID, Publisher AS Label FROM tblBooks
    WHERE LEN(Publisher) > 0
    GROUP BY Publisher
    ORDER BY Publisher;
END
