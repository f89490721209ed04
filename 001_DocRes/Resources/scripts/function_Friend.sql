CREATE FUNCTION Friend (@idFriend INT)
RETURNS NVARCHAR(200)
AS
BEGIN
    RETURN (SELECT CAST(idMember AS NVARCHAR(10)) + '. ' + LastName + ' ' + FirstName + ' (' + FatherName + ')' FROM tblFriends WHERE idMember = @idFriend);
END
