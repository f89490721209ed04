CREATE PROCEDURE usp_UpdateReceiptIncome
    @idReceipt INT,
    @idMember INT = 0,
    @Amount MONEY = 0,
    @AmountText NVARCHAR(150) = '',
    @Comments NVARCHAR(100) = '',
    @Receipt NVARCHAR(100) = '',
    @ReceptField VARCHAR(10) = '',
    @forMembers BIT = 1
AS
BEGIN
    DECLARE @idMem INT;
    DECLARE @idFrn INT;
    SET @idMem = 0;
    SET @idFrn = 0;
    IF @forMembers = 1
    BEGIN
        SET @idMem = @idMember;
    END
    ELSE
    BEGIN
        SET @idFrn = @idMember;
    END
    UPDATE tblIncomes SET Amount = CAST(@Amount AS MONEY), AmountText = ISNULL(@AmountText, ''), Comments = ISNULL(@Comments, ''),
        Receipt = ISNULL(@Receipt, ''), idMember = @idMem, idFriend = @idFrn
    WHERE idReceipt = @idReceipt AND ReceptField = RTRIM(@ReceptField);
END
