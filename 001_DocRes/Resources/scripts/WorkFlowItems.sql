CREATE TABLE WorkFlowItems (
    idItem INT IDENTITY(1,1) PRIMARY KEY,
    idLabor INT NOT NULL DEFAULT 0,
    idDrawingBudget INT NOT NULL DEFAULT 0,
    isActive BIT NOT NULL DEFAULT 1,
    isUploaded BIT NOT NULL DEFAULT 0,
    hasChanges BIT NOT NULL DEFAULT 1,
    toMonitor BIT NOT NULL DEFAULT 0
);
