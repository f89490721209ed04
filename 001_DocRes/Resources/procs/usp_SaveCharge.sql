CREATE PROCEDURE usp_SaveCharge
    @idCharge INT = 0,
    @idBudget INT,
    @idMember INT,
    @idPrice INT,
    @isMember BIT = 1,
    @DateCharge DATETIME,
    @Amount MONEY = 0
AS
BEGIN
    -- 0 = a new charge (each call one more row), else the charge is corrected
    IF ISNULL(@idCharge, 0) = 0
    BEGIN
        INSERT INTO Charges (idBudget, idMember, idPrice, isMember, DateCharge, Amount)
        VALUES (@idBudget, @idMember, @idPrice, ISNULL(@isMember, 1), @DateCharge, ISNULL(@Amount, 0));
    END
    ELSE
    BEGIN
        UPDATE Charges SET idBudget = @idBudget, idMember = @idMember, idPrice = @idPrice, isMember = ISNULL(@isMember, 1),
            DateCharge = @DateCharge, Amount = ISNULL(@Amount, 0)
        WHERE idCharge = @idCharge;
    END
END
