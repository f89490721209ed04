CREATE PROCEDURE usp_GetWithdrawsLookups
    @idBudget INT = 0
AS
BEGIN
    SELECT idAccount, BankAccount FROM BankAccounts ORDER BY BankAccount;

    SELECT DISTINCT Reason FROM WithDrawals WHERE LEN(Reason) > 0 ORDER BY Reason;
END
