CREATE PROCEDURE usp_SaveMemberDocument
    @idDocument INT = 0,
    @idMember INT,
    @forMember BIT = 1,
    @FileName NVARCHAR(10) = '',
    @Title NVARCHAR(100) = ''
AS
BEGIN
    DECLARE @idOld INT;
    -- @FileName brings only the extension of the chosen file ('' = keep the stored file);
    -- the stored file is named <idDocument><extension>, and that name is returned
    IF ISNULL(@idDocument, 0) > 0 AND LEN(ISNULL(@FileName, '')) = 0
    BEGIN
        UPDATE MembersDocuments SET Title = ISNULL(@Title, '') WHERE idDocument = @idDocument;
        SELECT FileName FROM MembersDocuments WHERE idDocument = @idDocument;
        RETURN;
    END
    -- a new document, or a new file for an existing one: a new row (so a new file name), the old row dropped
    SET @idOld = ISNULL(@idDocument, 0);
    INSERT INTO MembersDocuments (idMember, forMember, Title, FileName) VALUES (@idMember, ISNULL(@forMember, 1), ISNULL(@Title, ''), '');
    SET @idDocument = @@IDENTITY;
    UPDATE MembersDocuments SET FileName = CAST(@idDocument AS NVARCHAR(20)) + ISNULL(@FileName, '') WHERE idDocument = @idDocument;
    IF @idOld > 0
    BEGIN
        DELETE FROM MembersDocuments WHERE idDocument = @idOld;
    END
    SELECT FileName FROM MembersDocuments WHERE idDocument = @idDocument;
END
