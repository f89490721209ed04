CREATE PROCEDURE usp_SaveTranslation
    @LabelOutcome NVARCHAR(30) = '',
    @LabelIncome NVARCHAR(30) = '',
    @LabelLabors NVARCHAR(30) = '',
    @LabelLabor NVARCHAR(30) = '',
    @LabelInStats NVARCHAR(30) = '',
    @LabelOutStats NVARCHAR(30) = '',
    @SignPresident NVARCHAR(30) = '',
    @SignSecretary NVARCHAR(30) = '',
    @SignTeasurer NVARCHAR(30) = '',
    @LabelDS NVARCHAR(30) = '',
    @SignMembers NVARCHAR(30) = '',
    @SignAccountant NVARCHAR(30) = ''
AS
BEGIN
    IF EXISTS (SELECT 1 FROM Translations)
    BEGIN
        UPDATE Translations SET LabelOutcome = @LabelOutcome, LabelIncome = @LabelIncome, LabelLabors = @LabelLabors,
            LabelLabor = @LabelLabor, LabelInStats = @LabelInStats, LabelOutStats = @LabelOutStats,
            SignPresident = @SignPresident, SignSecretary = @SignSecretary, SignTeasurer = @SignTeasurer,
            LabelDS = @LabelDS, SignMembers = @SignMembers, SignAccountant = @SignAccountant;
    END
    ELSE
    BEGIN
        INSERT INTO Translations (LabelOutcome, LabelIncome, LabelLabors, LabelLabor, LabelInStats, LabelOutStats,
            SignPresident, SignSecretary, SignTeasurer, LabelDS, SignMembers, SignAccountant)
        VALUES (@LabelOutcome, @LabelIncome, @LabelLabors, @LabelLabor, @LabelInStats, @LabelOutStats,
            @SignPresident, @SignSecretary, @SignTeasurer, @LabelDS, @SignMembers, @SignAccountant);
    END
END
