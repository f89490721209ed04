CREATE PROCEDURE usp_CalculateTempTaxning
    @idBudget INT,
    @DateFrom DATETIME,
    @DateTo DATETIME
AS
BEGIN
    SELECT CAST(SUM(Amount) AS MONEY) AS Gross, CAST(TaxPercent AS FLOAT) AS TaxPercent, CAST(SUM(TaxAmount) AS MONEY) AS Tax
    FROM tblOutcomes
    WHERE idBudget = @idBudget AND isCancelled = 0 AND idAPD = 0 AND TaxPurpose = 1 AND TaxAmount > 0
      AND DateOutcome >= @DateFrom AND DateOutcome < DATEADD(DAY, 1, @DateTo)
    GROUP BY TaxPercent
    ORDER BY TaxPercent DESC;

    SELECT APDType, CAST(SUM(Amount) AS MONEY) AS Gross, CAST(MAX(TaxPercent) AS FLOAT) AS TaxPercent, CAST(SUM(TaxAmount) AS MONEY) AS Tax,
        CAST(MAX(StampPercentTax) AS FLOAT) AS StampPercentTax, CAST(SUM(StampAmountTax) AS MONEY) AS StampTax,
        CAST(MAX(StampPercentOGA) AS FLOAT) AS StampPercentOGA, CAST(SUM(StampAmountOGA) AS MONEY) AS StampOGA
    FROM tblAPDs
    WHERE idBudget = @idBudget AND isCancelled = 0
      AND DateAPD >= @DateFrom AND DateAPD < DATEADD(DAY, 1, @DateTo)
    GROUP BY APDType
    ORDER BY APDType;
END
