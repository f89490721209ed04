CREATE PROCEDURE usp_CreateTaxCertificate
    @idBudget INT,
    @idSupplier INT
AS
BEGIN
    DECLARE @id INT;
    INSERT INTO tblTaxCertif (idBudget, idSupplier, DateCertif) VALUES (@idBudget, @idSupplier, GETDATE());
    SET @id = @@IDENTITY;
    INSERT INTO tblTaxCertifItems (idCertif, idOutcome)
    SELECT @id, idOutcome FROM tblOutcomes
    WHERE idBudget = @idBudget AND idSupplier = @idSupplier AND isCancelled = 0 AND TaxAmount > 0;
    SELECT @id AS idCertif;
END
