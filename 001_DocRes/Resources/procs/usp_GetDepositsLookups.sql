CREATE PROCEDURE usp_GetDepositsLookups
    @idBudget INT = 0
AS
BEGIN
    SELECT idAccount, BankAccount FROM BankAccounts ORDER BY BankAccount;

    SELECT DISTINCT Depositor FROM Deposits WHERE LEN(Depositor) > 0 ORDER BY Depositor;

    SELECT DISTINCT Reason FROM Deposits WHERE LEN(Reason) > 0 ORDER BY Reason;
END
