CREATE PROCEDURE usp_DeleteBudget
    @idBudget INT
AS
BEGIN
    IF EXISTS (SELECT 1 FROM tblBudgets WHERE idBudget = @idBudget AND (isActive = 1 OR isClosed = 1))
    BEGIN
        RAISERROR('Η οικονομική χρήση είναι ενεργή ή κλειστή και δεν μπορεί να διαγραφεί.', 16, 1);
        RETURN;
    END
    IF EXISTS (SELECT 1 FROM tblIncomes WHERE idBudget = @idBudget)
        OR EXISTS (SELECT 1 FROM tblOutcomes WHERE idBudget = @idBudget)
        OR EXISTS (SELECT 1 FROM tblAPDs WHERE idBudget = @idBudget)
    BEGIN
        RAISERROR('Η οικονομική χρήση έχει κινήσεις και δεν μπορεί να διαγραφεί.', 16, 1);
        RETURN;
    END
    DELETE FROM BudgetsHistoryDet WHERE idHistory IN (SELECT idHistory FROM BudgetsHistory WHERE idBudget = @idBudget);
    DELETE FROM BudgetsHistory WHERE idBudget = @idBudget;
    DELETE FROM tblBudgetModifications WHERE idBudget = @idBudget;
    DELETE FROM tblBudgetModificationDecisions WHERE idBudget = @idBudget;
    DELETE FROM tblInOutGroups WHERE idBudget = @idBudget;
    DELETE FROM LookupInOutGroups WHERE idBudget = @idBudget;
    DELETE FROM PriceList WHERE idBudget = @idBudget;
    DELETE FROM tblFundSources WHERE idBudget = @idBudget;
    DELETE FROM tblRestAnalysis WHERE idBudget = @idBudget;
    DELETE FROM tblBudgetCodes WHERE idBudget = @idBudget;
    DELETE FROM tblBudgets WHERE idBudget = @idBudget;
END
