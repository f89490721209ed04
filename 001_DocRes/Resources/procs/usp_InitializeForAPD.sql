CREATE PROCEDURE usp_InitializeForAPD
AS
BEGIN
    -- the reserved reason and invoice type of expense-receipt payments
    IF NOT EXISTS (SELECT 1 FROM LookupOutcomeTypes WHERE isForAPD = 1)
    BEGIN
        INSERT INTO LookupOutcomeTypes (Title, idDrawingBudget, isForAPD) VALUES ('Εξόφληση απόδειξης δαπανών', 0, 1);
    END
    IF NOT EXISTS (SELECT 1 FROM LookupInvoiceTypes WHERE isForAPD = 1)
    BEGIN
        INSERT INTO LookupInvoiceTypes (Title, isForAPD) VALUES ('Απόδειξη δαπανών', 1);
    END
END
