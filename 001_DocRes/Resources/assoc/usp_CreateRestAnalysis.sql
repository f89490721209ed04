CREATE PROCEDURE usp_CreateRestAnalysis
    @idUser INT = 0,
    @idBudget INT,
    @idFundSource INT,
    @Amount MONEY = 0
AS
BEGIN
    INSERT INTO tblRestAnalysis (idBudget, idFundSource, Amount, idUser)
    VALUES (@idBudget, @idFundSource, ISNULL(@Amount, 0), ISNULL(@idUser, 0));
END
