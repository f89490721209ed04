CREATE PROCEDURE usp_GroupCodes
    @idBudget INT,
    @idDrawingBudget INT,
    @idGroup INT
AS
BEGIN
    IF NOT EXISTS (SELECT 1 FROM tblInOutGroups WHERE idBudget = @idBudget AND idDrawingBudget = @idDrawingBudget AND idGroup = @idGroup)
    BEGIN
        INSERT INTO tblInOutGroups (idBudget, idGroup, idDrawingBudget) VALUES (@idBudget, @idGroup, @idDrawingBudget);
    END
END
