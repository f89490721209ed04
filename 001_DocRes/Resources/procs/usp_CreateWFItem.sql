CREATE PROCEDURE usp_CreateWFItem
    @idLabor INT,
    @idDrawingBudget INT
AS
BEGIN
    -- a code is assigned to a unit once
    IF NOT EXISTS (SELECT 1 FROM WorkFlowItems WHERE idLabor = @idLabor AND idDrawingBudget = @idDrawingBudget)
    BEGIN
        INSERT INTO WorkFlowItems (idLabor, idDrawingBudget, isActive, isUploaded, hasChanges, toMonitor)
        VALUES (@idLabor, @idDrawingBudget, 1, 0, 1, 0);
    END
END
