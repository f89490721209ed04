CREATE PROCEDURE usp_GetVoucher
    @idVoucher BIGINT,
    @isOutcome BIT
AS
BEGIN
    -- one row for the "Voucher" report; both kinds give the same columns. The callers append to Explanation
    -- and turn VoucherAmount into the net amount (payments), or put Customer into an empty Supplier (incomes).
    IF @isOutcome = 1
    BEGIN
        SELECT O.idOutcome AS idVoucher, CAST(1 AS BIT) AS isOutcome, O.DateOutcome AS DateVoucher, B.BudgetYear,
            CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
            CAST(ISNULL(OT.Title, '') AS NVARCHAR(2000)) AS Explanation, CAST(O.Amount AS MONEY) AS VoucherAmount, O.AmountText,
            CAST(ISNULL(S.Title, '') AS NVARCHAR(200)) AS Supplier, CAST(ISNULL(S.AFM, '') AS NVARCHAR(9)) AS AFM,
            CAST(ISNULL(S.DOY, '') AS NVARCHAR(50)) AS DOY, CAST(ISNULL(S.Address, '') AS NVARCHAR(150)) AS Address,
            CAST('' AS NVARCHAR(200)) AS Customer, O.Comments, CAST(ISNULL(IT.Title, '') AS NVARCHAR(100)) AS InvoiceType, O.Receipt,
            O.DateBill AS InvoiceDate, O.FPA, O.TaxPercent, O.TaxAmount, O.TaxComments, O.StampAmount, O.TaxSumText,
            O.MTPYPercent, O.MTPYAmount, O.MTPYStampPercent, O.MTPYStampAmount, O.MTPYOGAPercent, O.MTPYOGAAmount,
            O.IKAEmployerPercent, O.IKAEmployerAmount, O.IKAEmployeePercent, O.IKAEmployeeAmount,
            O.idAPD, CAST(0 AS INT) AS idReceipt, O.isCancelled
        FROM tblOutcomes AS O
        LEFT JOIN tblBudgets AS B ON O.idBudget = B.idBudget
        LEFT JOIN tblBudgetDrawing AS BD ON O.idDrawingBudget = BD.idDrawingBudget
        LEFT JOIN LookupOutcomeTypes AS OT ON O.idOutcomeType = OT.ID
        LEFT JOIN LookupInvoiceTypes AS IT ON O.idInvoiceType = IT.ID
        LEFT JOIN LookupSuppliers AS S ON O.idSupplier = S.idSupplier
        WHERE O.idOutcome = @idVoucher;
    END
    ELSE
    BEGIN
        -- Customer: the member, friend or income source that paid; InvoiceDate: the receipt's date
        SELECT I.idIncome AS idVoucher, CAST(0 AS BIT) AS isOutcome, I.DateIncome AS DateVoucher, B.BudgetYear,
            CAST(ISNULL(BD.BudgetCode, '') AS NVARCHAR(20)) AS BudgetCode, CAST(ISNULL(BD.Title, '') AS NVARCHAR(200)) AS CodeTitle,
            CAST(ISNULL(LIT.Title, '') AS NVARCHAR(2000)) AS Explanation, CAST(I.Amount AS MONEY) AS VoucherAmount, I.AmountText,
            CAST(S.Title AS NVARCHAR(200)) AS Supplier, CAST(ISNULL(S.AFM, '') AS NVARCHAR(9)) AS AFM,
            CAST(ISNULL(S.DOY, '') AS NVARCHAR(50)) AS DOY, CAST(ISNULL(S.Address, '') AS NVARCHAR(150)) AS Address,
            CAST(ISNULL(CASE WHEN I.idMember > 0 THEN (SELECT M.LastName + ' ' + M.FirstName + ' (' + M.FatherName + ')' FROM tblMembers AS M WHERE M.idMember = I.idMember)
                WHEN I.idFriend > 0 THEN (SELECT F.LastName + ' ' + F.FirstName + ' (' + F.FatherName + ')' FROM tblFriends AS F WHERE F.idMember = I.idFriend)
                ELSE (SELECT SRC.Title FROM LookupIncomeSources AS SRC WHERE SRC.ID = I.idIncomeSource) END, '') AS NVARCHAR(200)) AS Customer,
            I.Comments, CAST('' AS NVARCHAR(100)) AS InvoiceType, I.Receipt,
            CAST(ISNULL((SELECT R.DateReceipt FROM tblReceipts AS R WHERE R.idReceipt = I.idReceipt), I.DateIncome) AS DATETIME) AS InvoiceDate,
            I.FPA, CAST(0 AS DECIMAL(5,2)) AS TaxPercent, CAST(0 AS MONEY) AS TaxAmount, CAST('' AS NVARCHAR(150)) AS TaxComments,
            CAST(0 AS MONEY) AS StampAmount, CAST('' AS NVARCHAR(150)) AS TaxSumText,
            CAST(0 AS DECIMAL(5,2)) AS MTPYPercent, CAST(0 AS MONEY) AS MTPYAmount, CAST(0 AS DECIMAL(5,2)) AS MTPYStampPercent,
            CAST(0 AS MONEY) AS MTPYStampAmount, CAST(0 AS DECIMAL(5,2)) AS MTPYOGAPercent, CAST(0 AS MONEY) AS MTPYOGAAmount,
            CAST(0 AS DECIMAL(5,2)) AS IKAEmployerPercent, CAST(0 AS MONEY) AS IKAEmployerAmount,
            CAST(0 AS DECIMAL(5,2)) AS IKAEmployeePercent, CAST(0 AS MONEY) AS IKAEmployeeAmount,
            CAST(0 AS INT) AS idAPD, I.idReceipt, I.isCancelled
        FROM tblIncomes AS I
        LEFT JOIN tblBudgets AS B ON I.idBudget = B.idBudget
        LEFT JOIN tblBudgetDrawing AS BD ON I.idDrawingBudget = BD.idDrawingBudget
        LEFT JOIN LookupIncomeTypes AS LIT ON I.idIncomeType = LIT.ID
        LEFT JOIN LookupSuppliers AS S ON I.idSupplier = S.idSupplier
        WHERE I.idIncome = @idVoucher;
    END
END
