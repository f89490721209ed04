CREATE PROCEDURE usp_GetLaborOutcomes
    @idBudget INT,
    @Code NVARCHAR(50) = '%',
    @DateFrom DATETIME,
    @DateTo DATETIME,
    @Simple BIT = 1
AS
BEGIN
    -- the units' approved expenses (not deleted, rejected or cancelled) of the period, by month of the bill
    IF @Simple = 1
    BEGIN
        SELECT WL.Code, WL.Title AS Labor, CAST(MONTH(LO.DateBill) AS INT) AS AmountMonth, CAST('' AS NVARCHAR(20)) AS MonthName,
            COUNT(LO.ID) AS Items, CAST(SUM(LO.Amount) AS MONEY) AS Amount, CAST(SUM(LO.FPA) AS MONEY) AS FPA
        FROM LaborOutcomes AS LO JOIN WorkFlowLabors AS WL ON LO.idLabor = WL.idLabor
        WHERE LO.idBudget = @idBudget AND WL.Code LIKE @Code AND LO.isApproved = 1 AND LO.isDeleted = 0 AND LO.isRejected = 0 AND LO.isCancelled = 0
            AND LO.DateBill >= @DateFrom AND LO.DateBill <= @DateTo
        GROUP BY WL.Code, WL.Title, MONTH(LO.DateBill)
        ORDER BY WL.Title, MONTH(LO.DateBill);
    END
    ELSE
    BEGIN
        SELECT WL.Code, WL.Title AS Labor, CAST(MONTH(LO.DateBill) AS INT) AS AmountMonth, CAST('' AS NVARCHAR(20)) AS MonthName,
            LO.idOutcome, LO.idOfficial, LO.DateBill, BD.BudgetCode, BD.Title AS CodeTitle, OT.Title AS OutcomeType,
            SUP.Title AS Supplier, LO.SupAFM, LO.Receipt, LO.Amount, LO.FPA, LO.Comments
        FROM LaborOutcomes AS LO JOIN WorkFlowLabors AS WL ON LO.idLabor = WL.idLabor
            LEFT JOIN tblBudgetDrawing AS BD ON LO.idDrawingBudget = BD.idDrawingBudget
            LEFT JOIN LookupOutcomeTypes AS OT ON LO.idOutcomeType = OT.ID
            LEFT JOIN LookupSuppliers AS SUP ON LO.SupAFM = SUP.AFM
        WHERE LO.idBudget = @idBudget AND WL.Code LIKE @Code AND LO.isApproved = 1 AND LO.isDeleted = 0 AND LO.isRejected = 0 AND LO.isCancelled = 0
            AND LO.DateBill >= @DateFrom AND LO.DateBill <= @DateTo
        ORDER BY WL.Title, LO.DateBill, LO.idOutcome;
    END
END
