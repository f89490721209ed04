CREATE PROCEDURE usp_GetDataForUpload
AS
BEGIN
    -- Labors, LaborItems, Budgets, BudgetDrawing, BudgetCodes, Suppliers, SupplierCategories, OutcomeTypes, InvoiceTypes
    SELECT idLabor, Code, PSW, Title, Representative, Address, Phone, Fax, Mobile, Email, isActive, DateUPD FROM WorkFlowLabors ORDER BY idLabor;
    SELECT idItem, idLabor, idDrawingBudget, isActive, toMonitor FROM WorkFlowItems ORDER BY idItem;
    SELECT idBudget, BudgetYear, isActive, isClosed FROM tblBudgets ORDER BY BudgetYear;
    SELECT idDrawingBudget, BudgetCode, Title, isOutcome, isCumulator, CumulateTo FROM tblBudgetDrawing ORDER BY BudgetCode;
    SELECT idBudget, idDrawingBudget, AmountForecast FROM tblBudgetCodes ORDER BY idBudget, idDrawingBudget;
    SELECT S.idSupplier, S.idCategory, ISNULL(C.Title, '') AS Category, S.Title, S.Address, S.AFM, S.DOY, S.CompanyType, S.Representative,
        S.Phone, S.Fax, S.Mobile, S.Email, S.WebSite, S.isActive
    FROM LookupSuppliers AS S LEFT JOIN LookupSupplierCategories AS C ON S.idCategory = C.ID ORDER BY S.Title;
    SELECT ID, Title FROM LookupSupplierCategories ORDER BY Title;
    SELECT ID, Title, idDrawingBudget FROM LookupOutcomeTypes ORDER BY Title;
    SELECT ID, Title, isForAPD FROM LookupInvoiceTypes ORDER BY Title;
END
