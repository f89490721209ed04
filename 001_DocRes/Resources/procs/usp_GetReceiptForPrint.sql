CREATE PROCEDURE usp_GetReceiptForPrint
    @idReceipt INT
AS
BEGIN
    DECLARE @idTemplate INT;
    DECLARE @forMembers BIT;
    DECLARE @idMember INT;
    DECLARE @idFriend INT;
    SELECT @idTemplate = idTemplate FROM tblReceipts WHERE idReceipt = @idReceipt;
    SELECT @idMember = idMember FROM tblReceipts WHERE idReceipt = @idReceipt;
    SELECT @idFriend = idFriend FROM tblReceipts WHERE idReceipt = @idReceipt;
    SELECT @forMembers = forMembers FROM ReceiptTemplates WHERE idTemplate = @idTemplate;

    SELECT * FROM tblReceipts WHERE idReceipt = @idReceipt;

    SELECT FieldName, Label FROM ReceiptFields WHERE idTemplate = @idTemplate
    ORDER BY CASE LEFT(FieldName, 3) WHEN 'TXT' THEN 1 WHEN 'DAT' THEN 2 WHEN 'BOL' THEN 3 ELSE 4 END, FieldName;

    SELECT FieldName, idOrder FROM ReceiptMemberFields WHERE idTemplate = @idTemplate ORDER BY idOrder;

    IF @forMembers = 1
    BEGIN
        SELECT FieldName, Label FROM MemberFields ORDER BY idOrder;
    END
    ELSE
    BEGIN
        SELECT FieldName, Label FROM FriendFields ORDER BY idOrder;
    END

    IF @forMembers = 1
    BEGIN
        SELECT P.idMember, P.FirstName, P.LastName, P.FatherName, P.MotherName, P.DeactivateReason, P.DateDeactivate, P.isActive,
            P.isHonMember, P.DateInsert, P.Phone, P.Address, P.Email, P.Comments, P.TXT001, P.TXT002,
            P.TXT003, P.TXT004, P.TXT005, P.TXT006, P.TXT007, P.TXT008, P.TXT009, P.TXT010,
            P.TXT011, P.TXT012, P.TXT013, P.TXT014, P.TXT015, P.TXT016, P.TXT017, P.TXT018,
            P.TXT019, P.TXT020, ISNULL((SELECT K.Title FROM LookupSupplierCategories K WHERE K.ID = P.INT001), '') AS INT001, P.INT002, P.INT003, P.DAT001, P.DAT002, P.DAT003,
            P.BOL001, P.BOL002, P.BOL003, P.BOL004, P.BOL005, P.BOL006, P.BOL007, P.BOL008,
            P.BOL009, P.BOL010
        FROM tblMembers P WHERE P.idMember = @idMember;
    END
    ELSE
    BEGIN
        SELECT P.idMember, P.FirstName, P.LastName, P.FatherName, P.MotherName, P.DeactivateReason, P.DateDeactivate, P.isActive,
            P.DateInsert, P.Phone, P.Address, P.Email, P.Comments, P.TXT001, P.TXT002, P.TXT003,
            P.TXT004, P.TXT005, P.TXT006, P.TXT007, P.TXT008, P.TXT009, P.TXT010, P.TXT011,
            P.TXT012, P.TXT013, P.TXT014, P.TXT015, P.TXT016, P.TXT017, P.TXT018, P.TXT019,
            P.TXT020, ISNULL((SELECT K.Title FROM LookupSupplierCategories K WHERE K.ID = P.INT001), '') AS INT001, P.INT002, P.INT003, P.DAT001, P.DAT002, P.DAT003, P.BOL001,
            P.BOL002, P.BOL003, P.BOL004, P.BOL005, P.BOL006, P.BOL007, P.BOL008, P.BOL009,
            P.BOL010
        FROM tblFriends P WHERE P.idMember = @idFriend;
    END

    SELECT idTemplate, idGroup, forMembers, MainTitle, SubTitle, Descr, DateLabel, SumaryLabel
    FROM ReceiptTemplates WHERE idTemplate = @idTemplate;
END
