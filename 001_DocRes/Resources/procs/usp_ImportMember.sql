CREATE PROCEDURE usp_ImportMember
    @idUser INT = 0,
    @idMember INT,
    @FirstName NVARCHAR(50) = '',
    @LastName NVARCHAR(50) = '',
    @FatherName NVARCHAR(50) = '',
    @MotherName NVARCHAR(50) = '',
    @DateInsert DATETIME = NULL,
    @Phone NVARCHAR(50) = '',
    @Address NVARCHAR(100) = '',
    @Email NVARCHAR(100) = '',
    @Comments NVARCHAR(100) = '',
    @TXT001 NVARCHAR(100) = '',
    @TXT002 NVARCHAR(100) = '',
    @TXT003 NVARCHAR(100) = '',
    @TXT004 NVARCHAR(100) = '',
    @TXT005 NVARCHAR(100) = '',
    @TXT006 NVARCHAR(100) = '',
    @TXT007 NVARCHAR(100) = '',
    @TXT008 NVARCHAR(100) = '',
    @TXT009 NVARCHAR(100) = '',
    @TXT010 NVARCHAR(100) = '',
    @TXT011 NVARCHAR(100) = '',
    @TXT012 NVARCHAR(100) = '',
    @TXT013 NVARCHAR(100) = '',
    @TXT014 NVARCHAR(100) = '',
    @TXT015 NVARCHAR(100) = '',
    @TXT016 NVARCHAR(100) = '',
    @TXT017 NVARCHAR(100) = '',
    @TXT018 NVARCHAR(100) = '',
    @TXT019 NVARCHAR(100) = '',
    @TXT020 NVARCHAR(100) = '',
    @INT001 INT = 0,
    @INT002 INT = 0,
    @INT003 INT = 0,
    @DAT001 DATETIME = NULL,
    @DAT002 DATETIME = NULL,
    @DAT003 DATETIME = NULL,
    @BOL001 BIT = 0,
    @BOL002 BIT = 0,
    @BOL003 BIT = 0,
    @BOL004 BIT = 0,
    @BOL005 BIT = 0,
    @BOL006 BIT = 0,
    @BOL007 BIT = 0,
    @BOL008 BIT = 0,
    @BOL009 BIT = 0,
    @BOL010 BIT = 0
AS
BEGIN
    -- an existing A/A is updated, a new one inserted (active) with that A/A
    IF EXISTS (SELECT 1 FROM tblMembers WHERE idMember = @idMember)
    BEGIN
        UPDATE tblMembers SET
            FirstName = ISNULL(@FirstName, ''), LastName = ISNULL(@LastName, ''), FatherName = ISNULL(@FatherName, ''), MotherName = ISNULL(@MotherName, ''),
            DateInsert = @DateInsert, Phone = ISNULL(@Phone, ''), Address = ISNULL(@Address, ''), Email = ISNULL(@Email, ''),
            Comments = ISNULL(@Comments, ''), TXT001 = ISNULL(@TXT001, ''), TXT002 = ISNULL(@TXT002, ''), TXT003 = ISNULL(@TXT003, ''),
            TXT004 = ISNULL(@TXT004, ''), TXT005 = ISNULL(@TXT005, ''), TXT006 = ISNULL(@TXT006, ''), TXT007 = ISNULL(@TXT007, ''),
            TXT008 = ISNULL(@TXT008, ''), TXT009 = ISNULL(@TXT009, ''), TXT010 = ISNULL(@TXT010, ''), TXT011 = ISNULL(@TXT011, ''),
            TXT012 = ISNULL(@TXT012, ''), TXT013 = ISNULL(@TXT013, ''), TXT014 = ISNULL(@TXT014, ''), TXT015 = ISNULL(@TXT015, ''),
            TXT016 = ISNULL(@TXT016, ''), TXT017 = ISNULL(@TXT017, ''), TXT018 = ISNULL(@TXT018, ''), TXT019 = ISNULL(@TXT019, ''),
            TXT020 = ISNULL(@TXT020, ''), INT001 = ISNULL(@INT001, 0), INT002 = ISNULL(@INT002, 0), INT003 = ISNULL(@INT003, 0),
            DAT001 = @DAT001, DAT002 = @DAT002, DAT003 = @DAT003, BOL001 = ISNULL(@BOL001, 0),
            BOL002 = ISNULL(@BOL002, 0), BOL003 = ISNULL(@BOL003, 0), BOL004 = ISNULL(@BOL004, 0), BOL005 = ISNULL(@BOL005, 0),
            BOL006 = ISNULL(@BOL006, 0), BOL007 = ISNULL(@BOL007, 0), BOL008 = ISNULL(@BOL008, 0), BOL009 = ISNULL(@BOL009, 0),
            BOL010 = ISNULL(@BOL010, 0)
        WHERE idMember = @idMember;
    END
    ELSE
    BEGIN
        INSERT INTO tblMembers (
            idMember, FirstName, LastName, FatherName, MotherName, DateInsert,
            Phone, Address, Email, Comments, TXT001, TXT002,
            TXT003, TXT004, TXT005, TXT006, TXT007, TXT008,
            TXT009, TXT010, TXT011, TXT012, TXT013, TXT014,
            TXT015, TXT016, TXT017, TXT018, TXT019, TXT020,
            INT001, INT002, INT003, DAT001, DAT002, DAT003,
            BOL001, BOL002, BOL003, BOL004, BOL005, BOL006,
            BOL007, BOL008, BOL009, BOL010, isActive, idUser,
            isHonMember)
        VALUES (
            @idMember, ISNULL(@FirstName, ''), ISNULL(@LastName, ''), ISNULL(@FatherName, ''),
            ISNULL(@MotherName, ''), @DateInsert, ISNULL(@Phone, ''), ISNULL(@Address, ''),
            ISNULL(@Email, ''), ISNULL(@Comments, ''), ISNULL(@TXT001, ''), ISNULL(@TXT002, ''),
            ISNULL(@TXT003, ''), ISNULL(@TXT004, ''), ISNULL(@TXT005, ''), ISNULL(@TXT006, ''),
            ISNULL(@TXT007, ''), ISNULL(@TXT008, ''), ISNULL(@TXT009, ''), ISNULL(@TXT010, ''),
            ISNULL(@TXT011, ''), ISNULL(@TXT012, ''), ISNULL(@TXT013, ''), ISNULL(@TXT014, ''),
            ISNULL(@TXT015, ''), ISNULL(@TXT016, ''), ISNULL(@TXT017, ''), ISNULL(@TXT018, ''),
            ISNULL(@TXT019, ''), ISNULL(@TXT020, ''), ISNULL(@INT001, 0), ISNULL(@INT002, 0),
            ISNULL(@INT003, 0), @DAT001, @DAT002, @DAT003,
            ISNULL(@BOL001, 0), ISNULL(@BOL002, 0), ISNULL(@BOL003, 0), ISNULL(@BOL004, 0),
            ISNULL(@BOL005, 0), ISNULL(@BOL006, 0), ISNULL(@BOL007, 0), ISNULL(@BOL008, 0),
            ISNULL(@BOL009, 0), ISNULL(@BOL010, 0), 1, ISNULL(@idUser, 0),
            0);
    END
END
