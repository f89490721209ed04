CREATE PROCEDURE usp_GetReceipt
    @idReceipt INT
AS
BEGIN
    DECLARE @idMember INT;
    DECLARE @idFriend INT;
    SELECT @idMember = idMember FROM tblReceipts WHERE idReceipt = @idReceipt;
    SELECT @idFriend = idFriend FROM tblReceipts WHERE idReceipt = @idReceipt;

    SELECT * FROM tblReceipts WHERE idReceipt = @idReceipt;

    SELECT idIncome, ReceptField, Amount, idDrawingBudget, idIncomeType, isCancelled FROM tblIncomes WHERE idReceipt = @idReceipt;

    IF ISNULL(@idMember, 0) > 0
    BEGIN
        SELECT idMember, FirstName, LastName, FatherName, isActive, DateInsert, Phone, Address, Email, DeactivateReason, DateDeactivate
        FROM tblMembers WHERE idMember = @idMember;
    END
    ELSE
    BEGIN
        SELECT idMember, FirstName, LastName, FatherName, isActive, DateInsert, Phone, Address, Email, DeactivateReason, DateDeactivate
        FROM tblFriends WHERE idMember = @idFriend;
    END
END
