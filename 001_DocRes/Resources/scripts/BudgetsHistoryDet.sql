CREATE TABLE BudgetsHistoryDet (
    idHistory INT NOT NULL DEFAULT 0,
    idDrawingBudget INT NOT NULL DEFAULT 0,
    AmountForecast MONEY NOT NULL DEFAULT 0
);
