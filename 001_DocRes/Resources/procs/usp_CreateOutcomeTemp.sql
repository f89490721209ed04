CREATE PROCEDURE usp_CreateOutcomeTemp
    @idBill BIGINT = 0,
    @idDrawingBudget INT,
    @idOutcomeType INT = 0,
    @OutcomeType NVARCHAR(100) = '',
    @idSupplier INT = 0,
    @idInvoiceType INT = 0,
    @Amount MONEY = 0,
    @FPA MONEY = 0,
    @DateOutcome DATETIME,
    @DateBill DATETIME = NULL,
    @InvoiceType NVARCHAR(100) = '',
    @Receipt NVARCHAR(100) = '',
    @Comments NVARCHAR(150) = '',
    @TaxPercent FLOAT = 0,
    @TaxAmount MONEY = 0,
    @TaxComments NVARCHAR(150) = '',
    @MTPYPercent FLOAT = 0,
    @IKAEmployerPercent FLOAT = 0,
    @IKAEmployeePercent FLOAT = 0,
    @ToCustSup BIT = 0
AS
BEGIN
    INSERT INTO OutcomesTemp (idBill, idDrawingBudget, idOutcomeType, OutcomeType, idSupplier, idInvoiceType, InvoiceType, Amount, FPA,
        TaxPercent, TaxAmount, TaxComments, DateOutcome, DateBill, Receipt, Comments, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent, ToCustSup)
    VALUES (ISNULL(@idBill, 0), @idDrawingBudget, ISNULL(@idOutcomeType, 0), ISNULL(@OutcomeType, ''), ISNULL(@idSupplier, 0), ISNULL(@idInvoiceType, 0),
        ISNULL(@InvoiceType, ''), ISNULL(@Amount, 0), ISNULL(@FPA, 0), ISNULL(@TaxPercent, 0), ISNULL(@TaxAmount, 0), ISNULL(@TaxComments, ''),
        @DateOutcome, @DateBill, ISNULL(@Receipt, ''), ISNULL(@Comments, ''), ISNULL(@MTPYPercent, 0), ISNULL(@IKAEmployerPercent, 0),
        ISNULL(@IKAEmployeePercent, 0), ISNULL(@ToCustSup, 0));
END
