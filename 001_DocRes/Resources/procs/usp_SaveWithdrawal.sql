CREATE PROCEDURE usp_SaveWithdrawal
    @idWithdraw INT = 0,
    @idBudget INT,
    @DateWithdraw DATETIME,
    @Amount MONEY = 0,
    @BankAccount NVARCHAR(150) = '',
    @idMember INT = 0,
    @Reason NVARCHAR(150) = '',
    @Comments NVARCHAR(150) = ''
AS
BEGIN
    DECLARE @id INT;
    DECLARE @idAccount INT;
    SET @idAccount = (SELECT TOP 1 idAccount FROM BankAccounts WHERE BankAccount = LTRIM(RTRIM(ISNULL(@BankAccount, ''))));
    IF @idAccount IS NULL
    BEGIN
        INSERT INTO BankAccounts (BankAccount) VALUES (LTRIM(RTRIM(ISNULL(@BankAccount, ''))));
        SET @idAccount = @@IDENTITY;
    END
    IF ISNULL(@idWithdraw, 0) = 0
    BEGIN
        INSERT INTO WithDrawals (idBudget, idAccount, idMember, DateWithdraw, Amount, Reason, Comments)
        VALUES (@idBudget, @idAccount, ISNULL(@idMember, 0), @DateWithdraw, ISNULL(@Amount, 0),
            LTRIM(RTRIM(ISNULL(@Reason, ''))), LTRIM(RTRIM(ISNULL(@Comments, ''))));
        SET @id = @@IDENTITY;
    END
    ELSE
    BEGIN
        SET @id = @idWithdraw;
        UPDATE WithDrawals SET idAccount = @idAccount, idMember = ISNULL(@idMember, 0), DateWithdraw = @DateWithdraw, Amount = ISNULL(@Amount, 0),
            Reason = LTRIM(RTRIM(ISNULL(@Reason, ''))), Comments = LTRIM(RTRIM(ISNULL(@Comments, '')))
        WHERE idWithdraw = @id;
    END
    SELECT @id AS idWithdraw;
END
