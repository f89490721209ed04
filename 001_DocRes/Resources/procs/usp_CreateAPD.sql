CREATE PROCEDURE usp_CreateAPD
    @idBudget INT,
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
    @DateAPD DATETIME
AS
BEGIN
    DECLARE @idAPD INT;
    -- the first receipt takes tblOrganization.idAPDStart, the next ones MAX + 1
    SET @idAPD = ISNULL((SELECT MAX(idAPD) FROM tblAPDs) + 1, ISNULL((SELECT TOP 1 idAPDStart FROM tblOrganization), 1));
    INSERT INTO tblAPDs (idAPD, idBudget, idUser, idSupplier, APDType, Reason, Amount, TaxPercent, TaxAmount, StampPercent, StampPercentTax,
        StampPercentOGA, StampAmountTax, StampAmountOGA, StampAmount, PureAmount, PureAmountText, PayAmountText, DateAPD, isPaid, isCancelled)
    VALUES (@idAPD, @idBudget, ISNULL(@idUser, 0), @idSupplier, ISNULL(@APDType, 1), ISNULL(@Reason, ''), ISNULL(@Amount, 0), ISNULL(@TaxPercent, 0),
        ISNULL(@TaxAmount, 0), ISNULL(@StampPercent, 0), ISNULL(@StampPercentTax, 0), ISNULL(@StampPercentOGA, 0), ISNULL(@StampAmountTax, 0),
        ISNULL(@StampAmountOGA, 0), ISNULL(@StampAmount, 0), ISNULL(@PureAmount, 0), ISNULL(@PureAmountText, ''), '', @DateAPD, 0, 0);
    -- the withheld tax waits in tblTAX until it is paid (frmPDAs sums the unpaid rows)
    INSERT INTO tblTAX (idAPD, idBudget, TaxAmount) VALUES (@idAPD, @idBudget, ISNULL(@TaxAmount, 0));
    SELECT @idAPD AS idAPD;
END
