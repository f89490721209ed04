CREATE PROCEDURE usp_CreateMTPYCertificate
    @idBudget INT,
    @idSupplier INT
AS
BEGIN
    DECLARE @id INT;
    INSERT INTO MTPYCertif (idBudget, idSupplier, DateCertif) VALUES (@idBudget, @idSupplier, GETDATE());
    SET @id = @@IDENTITY;
    INSERT INTO MTPYCertifItems (idCertif, idOutcome)
    SELECT @id, idOutcome FROM tblOutcomes
    WHERE idBudget = @idBudget AND idSupplier = @idSupplier AND isCancelled = 0 AND MTPYAmount + MTPYStampAmount + MTPYOGAAmount > 0;
    SELECT @id AS idCertif;
END
