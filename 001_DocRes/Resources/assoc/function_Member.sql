CREATE FUNCTION Member (@idMember INT)
RETURNS NVARCHAR(200)
AS
BEGIN
    RETURN (SELECT CAST(idMember AS NVARCHAR(10)) + '. ' + LastName + ' ' + FirstName + ' (' + FatherName + ')' FROM tblMembers WHERE idMember = @idMember);
END
