CREATE PROCEDURE usp_SaveDeposit
    @idDeposit INT = 0,
    @idBudget INT,
    @DateDeposit DATETIME,
    @Amount MONEY = 0,
    @BankAccount NVARCHAR(150) = '',
    @Depositor NVARCHAR(100) = '',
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
    IF ISNULL(@idDeposit, 0) = 0
    BEGIN
        INSERT INTO Deposits (idBudget, idAccount, DateDeposit, Amount, Depositor, Reason, Comments)
        VALUES (@idBudget, @idAccount, @DateDeposit, ISNULL(@Amount, 0), LTRIM(RTRIM(ISNULL(@Depositor, ''))),
            LTRIM(RTRIM(ISNULL(@Reason, ''))), LTRIM(RTRIM(ISNULL(@Comments, ''))));
        SET @id = @@IDENTITY;
    END
    ELSE
    BEGIN
        SET @id = @idDeposit;
        UPDATE Deposits SET idAccount = @idAccount, DateDeposit = @DateDeposit, Amount = ISNULL(@Amount, 0),
            Depositor = LTRIM(RTRIM(ISNULL(@Depositor, ''))), Reason = LTRIM(RTRIM(ISNULL(@Reason, ''))), Comments = LTRIM(RTRIM(ISNULL(@Comments, '')))
        WHERE idDeposit = @id;
    END
    SELECT @id AS idDeposit;
END
