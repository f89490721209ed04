CREATE PROCEDURE usp_UpdateAPD
    @idBudget INT,
    @idAPD INT,
    @idUser INT = 0,
    @idSupplier INT,
    @APDType INT = 1,
    @Reason NVARCHAR(800) = '',
    @Amount MONEY = 0,
    @TaxPercent REAL = 0,
    @TaxAmount MONEY = 0,
    @StampPercent REAL = 0,
    @StampPercentTax REAL = 0,
    @StampPercentOGA REAL = 0,
    @StampAmountTax MONEY = 0,
    @StampAmountOGA MONEY = 0,
    @StampAmount MONEY = 0,
    @PureAmount MONEY = 0,
    @PureAmountText NVARCHAR(150) = '',
    @PayAmountText NVARCHAR(150) = '',
    @DateAPD DATETIME
AS
BEGIN
    UPDATE tblAPDs SET idBudget = @idBudget, idUser = ISNULL(@idUser, 0), idSupplier = @idSupplier, APDType = ISNULL(@APDType, 1),
        Reason = ISNULL(@Reason, ''), Amount = ISNULL(@Amount, 0), TaxPercent = ISNULL(@TaxPercent, 0), TaxAmount = ISNULL(@TaxAmount, 0),
        StampPercent = ISNULL(@StampPercent, 0), StampPercentTax = ISNULL(@StampPercentTax, 0), StampPercentOGA = ISNULL(@StampPercentOGA, 0),
        StampAmountTax = ISNULL(@StampAmountTax, 0), StampAmountOGA = ISNULL(@StampAmountOGA, 0), StampAmount = ISNULL(@StampAmount, 0),
        PureAmount = ISNULL(@PureAmount, 0), PureAmountText = ISNULL(@PureAmountText, ''), PayAmountText = ISNULL(@PayAmountText, ''), DateAPD = @DateAPD
    WHERE idAPD = @idAPD;
    UPDATE tblTAX SET TaxAmount = ISNULL(@TaxAmount, 0) WHERE idAPD = @idAPD AND DatePaid IS NULL;
    -- an issued payment voucher follows the receipt (the caller has warned about it)
    UPDATE tblOutcomes SET idSupplier = @idSupplier, Amount = ISNULL(@Amount, 0), TaxPercent = ISNULL(@TaxPercent, 0), TaxAmount = ISNULL(@TaxAmount, 0),
        StampAmount = ISNULL(@StampAmount, 0), AmountText = ISNULL(@PayAmountText, ''), DateBill = @DateAPD, Comments = LEFT(ISNULL(@Reason, ''), 150)
    WHERE idAPD = @idAPD AND isCancelled = 0;
    SELECT @idAPD AS idAPD;
END
