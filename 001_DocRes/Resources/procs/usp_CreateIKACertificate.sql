CREATE PROCEDURE usp_CreateIKACertificate
    @idBudget INT,
    @idSupplier INT
AS
BEGIN
    DECLARE @id INT;
    INSERT INTO IKACertif (idBudget, idSupplier, DateCertif) VALUES (@idBudget, @idSupplier, GETDATE());
    SET @id = @@IDENTITY;
    INSERT INTO IKACertifItems (idCertif, idOutcome)
    SELECT @id, idOutcome FROM tblOutcomes
    WHERE idBudget = @idBudget AND idSupplier = @idSupplier AND isCancelled = 0 AND IKAEmployerAmount + IKAEmployeeAmount > 0;
    SELECT @id AS idCertif;
END
