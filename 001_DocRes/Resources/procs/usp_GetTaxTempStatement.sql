CREATE PROCEDURE usp_GetTaxTempStatement
    @idStatement INT
AS
BEGIN
    DECLARE @idBudget INT;
    DECLARE @DateFrom DATETIME;
    DECLARE @DateTo DATETIME;
    SELECT @idBudget = idBudget FROM tblTaxTempStatements WHERE idStatement = @idStatement;
    SELECT @DateFrom = DateFrom FROM tblTaxTempStatements WHERE idStatement = @idStatement;
    SELECT @DateTo = DateTo FROM tblTaxTempStatements WHERE idStatement = @idStatement;

    SELECT ISNULL((SELECT TOP 1 Title FROM tblOrganization), '') AS OrgTitle, T.DateStatement, T.BiMonth, T.DateFrom, T.DateTo,
        ISNULL(T.Objective, '') AS Objective,
        ISNULL((SELECT TOP 1 RepName FROM tblOrganization), '') AS RepName,
        ISNULL((SELECT TOP 1 RepFName FROM tblOrganization), '') AS RepFName,
        ISNULL((SELECT TOP 1 RepAddress FROM tblOrganization), '') AS RepAddress,
        ISNULL((SELECT TOP 1 RepPhones FROM tblOrganization), '') AS RepPhone,
        ISNULL(T.AccName, '') AS AccName, ISNULL(T.AccAddress, '') AS AccAddress, ISNULL(T.AccAFM, '') AS AccAFM,
        ISNULL(T.AccDOY, '') AS AccDOY, ISNULL(T.AccLicense, '') AS AccLicense, ISNULL(T.AccLicType, '') AS AccLicType,
        T.AmountCommerce, T.AmountSalaries, T.TaxCommerce, T.TaxSalaries,
        T.PercentLateCommerce, T.PercentLateSalaries, T.PercentLateFlnc, T.PercentLateComp,
        T.PercentLateStampTax, T.PercentLateStampOGA, T.PercentLateStampTaxLow, T.PercentLateStampOGALow
    FROM tblTaxTempStatements T
    WHERE T.idStatement = @idStatement;

    SELECT CAST(SUM(Amount) AS MONEY) AS Gross, CAST(SUM(TaxAmount) AS MONEY) AS Tax, CAST(TaxPercent AS FLOAT) AS TaxPercent,
        CAST(0 AS FLOAT) AS StampPercent, CAST(0 AS FLOAT) AS StampPercentTax, CAST(0 AS FLOAT) AS StampPercentOGA,
        CAST(0 AS MONEY) AS StampTax, CAST(0 AS MONEY) AS StampOGA
    FROM tblOutcomes
    WHERE idBudget = @idBudget AND isCancelled = 0 AND idAPD = 0 AND TaxPurpose = 1 AND TaxAmount > 0
      AND DateOutcome >= @DateFrom AND DateOutcome < DATEADD(DAY, 1, @DateTo)
    GROUP BY TaxPercent
    UNION ALL
    SELECT CAST(SUM(Amount) AS MONEY) AS Gross, CAST(SUM(TaxAmount) AS MONEY) AS Tax, CAST(MAX(TaxPercent) AS FLOAT) AS TaxPercent,
        CAST(MAX(StampPercent) AS FLOAT) AS StampPercent, CAST(MAX(StampPercentTax) AS FLOAT) AS StampPercentTax,
        CAST(MAX(StampPercentOGA) AS FLOAT) AS StampPercentOGA,
        CAST(SUM(StampAmountTax) AS MONEY) AS StampTax, CAST(SUM(StampAmountOGA) AS MONEY) AS StampOGA
    FROM tblAPDs
    WHERE idBudget = @idBudget AND isCancelled = 0
      AND DateAPD >= @DateFrom AND DateAPD < DATEADD(DAY, 1, @DateTo)
    GROUP BY APDType;
END
