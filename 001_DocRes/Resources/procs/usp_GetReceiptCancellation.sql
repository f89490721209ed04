CREATE PROCEDURE usp_GetReceiptCancellation
    @idCancel BIGINT
AS
BEGIN
    -- the receipt cancellation with the receipt, its payer and total; Reason is rewritten by the caller
    SELECT RC.idCancel, RC.DateCancel, CAST(RC.Reason AS NVARCHAR(2000)) AS Reason, R.idReceipt, R.ReceiptNum, R.DateReceipt, RT.MainTitle, RT.SubTitle,
        CAST(ISNULL(CASE WHEN R.idMember > 0 THEN (SELECT M.LastName + ' ' + M.FirstName + ' (' + M.FatherName + ')' FROM tblMembers AS M WHERE M.idMember = R.idMember)
            ELSE (SELECT F.LastName + ' ' + F.FirstName + ' (' + F.FatherName + ')' FROM tblFriends AS F WHERE F.idMember = R.idFriend) END, '') AS NVARCHAR(200)) AS Payer,
        CAST(ISNULL((SELECT SUM(I.Amount) FROM tblIncomes AS I WHERE I.idReceipt = R.idReceipt), 0) AS MONEY) AS Sumary
    FROM tblReceiptCancellations AS RC
    JOIN tblReceipts AS R ON RC.idReceipt = R.idReceipt
    LEFT JOIN ReceiptTemplates AS RT ON R.idTemplate = RT.idTemplate
    WHERE RC.idCancel = @idCancel;
END
