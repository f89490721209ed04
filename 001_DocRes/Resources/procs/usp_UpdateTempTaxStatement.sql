CREATE PROCEDURE usp_UpdateTempTaxStatement
    @idStatement INT,
    @DateStatement DATETIME,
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
    UPDATE tblTaxTempStatements SET DateStatement = @DateStatement, Objective = ISNULL(@Objective, ''),
        AccName = ISNULL(@AccName, ''), AccAddress = ISNULL(@AccAddress, ''), AccAFM = ISNULL(@AccAFM, ''),
        AccDOY = ISNULL(@AccDOY, ''), AccLicense = ISNULL(@AccLicense, ''), AccLicType = ISNULL(@AccLicType, ''),
        AmountCommerce = ISNULL(@AmountCommerce, 0), AmountSalaries = ISNULL(@AmountSalaries, 0),
        TaxCommerce = ISNULL(@TaxCommerce, 0), TaxSalaries = ISNULL(@TaxSalaries, 0),
        PercentLateCommerce = ISNULL(@PercentLateCommerce, 0), PercentLateSalaries = ISNULL(@PercentLateSalaries, 0),
        PercentLateFlnc = ISNULL(@PercentLateFlnc, 0), PercentLateComp = ISNULL(@PercentLateComp, 0),
        PercentLateStampTax = ISNULL(@PercentLateStampTax, 0), PercentLateStampOGA = ISNULL(@PercentLateStampOGA, 0),
        PercentLateStampTaxLow = ISNULL(@PercentLateStampTaxLow, 0), PercentLateStampOGALow = ISNULL(@PercentLateStampOGALow, 0)
    WHERE idStatement = @idStatement;
END
