CREATE PROCEDURE usp_CreateTaxTempStatement
    @idBudget INT,
    @idOutcome BIGINT,
    @DateStatement DATETIME,
    @BiMonth INT,
    @DateFrom DATETIME,
    @DateTo DATETIME,
    @Objective NVARCHAR(50) = '',
    @AccName NVARCHAR(50) = '',
    @AccAddress NVARCHAR(50) = '',
    @AccAFM NVARCHAR(9) = '',
    @AccDOY NVARCHAR(50) = '',
    @AccLicense NVARCHAR(30) = '',
    @AccLicType NVARCHAR(50) = '',
    @AmountCommerce MONEY = 0,
    @AmountSalaries MONEY = 0,
    @TaxCommerce MONEY = 0,
    @TaxSalaries MONEY = 0,
    @PercentLateCommerce DECIMAL(5,2) = 0,
    @PercentLateSalaries DECIMAL(5,2) = 0,
    @PercentLateFlnc DECIMAL(5,2) = 0,
    @PercentLateComp DECIMAL(5,2) = 0,
    @PercentLateStampTax DECIMAL(5,2) = 0,
    @PercentLateStampOGA DECIMAL(5,2) = 0,
    @PercentLateStampTaxLow DECIMAL(5,2) = 0,
    @PercentLateStampOGALow DECIMAL(5,2) = 0
AS
BEGIN
    INSERT INTO tblTaxTempStatements (idBudget, idOutcome, DateStatement, BiMonth, DateFrom, DateTo, Objective,
        AccName, AccAddress, AccAFM, AccDOY, AccLicense, AccLicType, AmountCommerce, AmountSalaries, TaxCommerce, TaxSalaries,
        PercentLateCommerce, PercentLateSalaries, PercentLateFlnc, PercentLateComp, PercentLateStampTax, PercentLateStampOGA,
        PercentLateStampTaxLow, PercentLateStampOGALow)
    VALUES (@idBudget, @idOutcome, @DateStatement, @BiMonth, @DateFrom, @DateTo, ISNULL(@Objective, ''),
        ISNULL(@AccName, ''), ISNULL(@AccAddress, ''), ISNULL(@AccAFM, ''), ISNULL(@AccDOY, ''), ISNULL(@AccLicense, ''), ISNULL(@AccLicType, ''),
        ISNULL(@AmountCommerce, 0), ISNULL(@AmountSalaries, 0), ISNULL(@TaxCommerce, 0), ISNULL(@TaxSalaries, 0),
        ISNULL(@PercentLateCommerce, 0), ISNULL(@PercentLateSalaries, 0), ISNULL(@PercentLateFlnc, 0), ISNULL(@PercentLateComp, 0),
        ISNULL(@PercentLateStampTax, 0), ISNULL(@PercentLateStampOGA, 0), ISNULL(@PercentLateStampTaxLow, 0), ISNULL(@PercentLateStampOGALow, 0));
    SELECT @@IDENTITY AS idStatement;
END
