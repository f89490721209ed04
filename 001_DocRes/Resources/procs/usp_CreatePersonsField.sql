CREATE PROCEDURE usp_CreatePersonsField
    @forMembers BIT = 1,
    @FieldName NVARCHAR(10),
    @Label NVARCHAR(50) = '',
    @SourceTable NVARCHAR(30) = '',
    @IDField NVARCHAR(30) = '',
    @ValuesField NVARCHAR(30) = '',
    @isRequired BIT = 0,
    @isUnique BIT = 0,
    @FieldLength INT = 100,
    @ValidateAs INT = 0,
    @idOrder INT = 0
AS
BEGIN
    -- one designed field of the members' register (MemberFields) or of the friends' list (FriendFields)
    IF @forMembers = 1
    BEGIN
        INSERT INTO MemberFields (FieldName, Label, SourceTable, IDField, ValuesField, FieldLength, isRequired, ValidateAs, isUnique, idOrder)
        VALUES (@FieldName, ISNULL(@Label, ''), ISNULL(@SourceTable, ''), ISNULL(@IDField, ''), ISNULL(@ValuesField, ''), ISNULL(@FieldLength, 100),
            ISNULL(@isRequired, 0), ISNULL(@ValidateAs, 0), ISNULL(@isUnique, 0), ISNULL(@idOrder, 0));
    END
    ELSE
    BEGIN
        INSERT INTO FriendFields (FieldName, Label, SourceTable, IDField, ValuesField, FieldLength, isRequired, ValidateAs, isUnique, idOrder)
        VALUES (@FieldName, ISNULL(@Label, ''), ISNULL(@SourceTable, ''), ISNULL(@IDField, ''), ISNULL(@ValuesField, ''), ISNULL(@FieldLength, 100),
            ISNULL(@isRequired, 0), ISNULL(@ValidateAs, 0), ISNULL(@isUnique, 0), ISNULL(@idOrder, 0));
    END
END
