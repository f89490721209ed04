' Saves one friend record from the form's controls. It first validates the fields and asks the
' user to confirm. It then fills typed parameters from text boxes, combo selections, optional date
' pickers and check boxes, and runs a stored procedure chosen by mFormState: a create call for
' FormStates.CreateNew, otherwise an update keyed on SelMember's idMember. The integer that call
' returns is used as the member id for the follow-up steps: rewriting FriendPrices rows when
' IncomesChanged is set, logging the action, and copying the photo held by fFriendPhoto. Errors
' are caught into the shared Exc string, and the connection and both commands' parameter lists are
' cleared in Finally before the user sees any result message.
Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

#Region "Actions"
    ''' <summary>
    ''' Returns without touching the database if FieldsValid gives False or the user answers No to
    ''' the confirmation, so nothing is cleared, sent or logged in those cases.
    ''' </summary>
    Private Sub SaveFriend()
        'βεβαιωση πως δε θα παει κατι στραβα
        If FieldsValid() = False Then Exit Sub
        'Επιβεβαιωση απο το χρηστη
        If mFormState = FormStates.CreateNew Then
            ' The create question and MSGSure are joined by a new line, and MSGActConfirm is the
            ' dialog caption.
            If MsgBox("Πρόκειται να καταχωρήσετε έναν νέο φίλο." & ControlChars.NewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            ' Any state other than CreateNew takes this branch, so every non-create mode is
            ' confirmed and later saved as an update of the selected member.
            If MsgBox("Πρόκειται να ενημερώσετε τα στοιχεία του επιλεγμένου φίλου." & ControlChars.NewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Each parameter is built with its provider type and declared size. Names, phone and the
        ' deactivation reason use 50. Address, email, comments and every TXT field use 100.
        Dim sp_Arg_FirstName As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@FirstName", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        Dim sp_Arg_LastName As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@LastName", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        Dim sp_Arg_FatherName As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@FatherName", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        Dim sp_Arg_MotherName As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@MotherName", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        Dim sp_Arg_DeactivateReason As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@DeactivateReason", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        ' Bit parameters are filled with ToByte of a check box state rather than with the Boolean
        ' itself.
        Dim sp_Arg_isActive As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@isActive", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)

        ' Gets a value and joins the parameter list only in the update branch, so a create call
        ' never carries @idMember.
        Dim sp_Arg_idMember As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, ParameterDirection.Input)

        ' DateInsert and the three DAT parameters use the constructor that takes only a name and
        ' type, with no size or direction.
        Dim sp_Arg_DateInsert As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@DateInsert", VistaDB.VistaDBType.SmallDate)
        Dim sp_Arg_Comments As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@Comments", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_Phone As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@Phone", VistaDB.VistaDBType.NVarChar, 50, ParameterDirection.Input)
        Dim sp_Arg_Address As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@Address", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_Email As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@Email", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)

        ' Twenty TXT, three INT, three DAT and ten BOL parameters each take their value from the
        ' form control of the same name.
        Dim sp_Arg_TXT001 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT001", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT002 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT002", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT003 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT003", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT004 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT004", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT005 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT005", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT006 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT006", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT007 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT007", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT008 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT008", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT009 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT009", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT010 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT010", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT011 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT011", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT012 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT012", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT013 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT013", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT014 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT014", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT015 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT015", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT016 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT016", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT017 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT017", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT018 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT018", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT019 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT019", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)
        Dim sp_Arg_TXT020 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@TXT020", VistaDB.VistaDBType.NVarChar, 100, ParameterDirection.Input)

        Dim sp_Arg_INT001 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@INT001", VistaDB.VistaDBType.Int, 4, ParameterDirection.Input)
        Dim sp_Arg_INT002 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@INT002", VistaDB.VistaDBType.Int, 4, ParameterDirection.Input)
        Dim sp_Arg_INT003 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@INT003", VistaDB.VistaDBType.Int, 4, ParameterDirection.Input)

        Dim sp_Arg_DAT001 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@DAT001", VistaDB.VistaDBType.SmallDate)
        Dim sp_Arg_DAT002 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@DAT002", VistaDB.VistaDBType.SmallDate)
        Dim sp_Arg_DAT003 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@DAT003", VistaDB.VistaDBType.SmallDate)

        Dim sp_Arg_BOL001 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL001", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL002 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL002", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL003 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL003", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL004 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL004", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL005 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL005", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL006 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL006", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL007 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL007", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL008 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL008", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL009 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL009", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)
        Dim sp_Arg_BOL010 As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@BOL010", VistaDB.VistaDBType.Bit, 1, ParameterDirection.Input)

        ' Holds the scalar result. It stays 0 if execution throws or returns nothing positive, and
        ' that 0 later selects the failure message unless Exc is set.
        Dim total As Integer = 0
        ' Declared As Object so they can hold either a date value or DBNull.Value when passed as
        ' query parameters.
        Dim DateEnd As Object
        Dim DateStart As Object

        Dim q_rez As DataRow = Nothing

        ' Reset before the Try block because the message logic after it decides between error and
        ' success only by whether Exc is empty.
        Exc = ""
        Try
            'καθαρισμα dataset
            ClearDataset()

            'δινεις τιμες

            sp_Arg_FirstName.Value = Trim(txtFirstName.Text)
            ' Trim removes leading and trailing spaces, so a box holding only spaces is sent as an
            ' empty string, not as DBNull.
            sp_Arg_LastName.Value = Trim(txtLastName.Text)
            sp_Arg_FatherName.Value = Trim(txtFatherName.Text)
            sp_Arg_MotherName.Value = Trim(txtMotherName.Text)
            sp_Arg_DeactivateReason.Value = Trim(txtDeactivateReason.Text)
            ' The active flag comes from the check box state, independent of whether a
            ' deactivation reason was typed.
            sp_Arg_isActive.Value = ToByte(chkIsActive.Checked)
            ' The insert date picker's Value is sent as it stands; its Checked state is not
            ' consulted here, unlike the DAT pickers below.
            sp_Arg_DateInsert.Value = DateInsert.Value
            sp_Arg_Phone.Value = Trim(txtPhone.Text)
            sp_Arg_Address.Value = Trim(txtAddress.Text)
            sp_Arg_Email.Value = Trim(txtEmail.Text)
            sp_Arg_Comments.Value = Trim(txtComments.Text)

            sp_Arg_TXT001.Value = Trim(TXT001.Text)
            sp_Arg_TXT002.Value = Trim(TXT002.Text)
            sp_Arg_TXT003.Value = Trim(TXT003.Text)
            sp_Arg_TXT004.Value = Trim(TXT004.Text)
            sp_Arg_TXT005.Value = Trim(TXT005.Text)
            sp_Arg_TXT006.Value = Trim(TXT006.Text)
            sp_Arg_TXT007.Value = Trim(TXT007.Text)
            sp_Arg_TXT008.Value = Trim(TXT008.Text)
            sp_Arg_TXT009.Value = Trim(TXT009.Text)
            sp_Arg_TXT010.Value = Trim(TXT010.Text)
            sp_Arg_TXT011.Value = Trim(TXT011.Text)
            sp_Arg_TXT012.Value = Trim(TXT012.Text)
            sp_Arg_TXT013.Value = Trim(TXT013.Text)
            sp_Arg_TXT014.Value = Trim(TXT014.Text)
            sp_Arg_TXT015.Value = Trim(TXT015.Text)
            sp_Arg_TXT016.Value = Trim(TXT016.Text)
            sp_Arg_TXT017.Value = Trim(TXT017.Text)
            sp_Arg_TXT018.Value = Trim(TXT018.Text)
            sp_Arg_TXT019.Value = Trim(TXT019.Text)
            sp_Arg_TXT020.Value = Trim(TXT020.Text)

            ' With no selected item the parameter is 0; otherwise the selection is cast to
            ' cComboItem and its ID is sent. For example, nothing picked in INT001 sends @INT001 =
            ' 0.
            If INT001.SelectedItem IsNot Nothing Then
                sp_Arg_INT001.Value = CType(INT001.SelectedItem, cComboItem).ID
            Else
                sp_Arg_INT001.Value = 0
            End If

            If INT002.SelectedItem IsNot Nothing Then
                sp_Arg_INT002.Value = CType(INT002.SelectedItem, cComboItem).ID
            Else
                sp_Arg_INT002.Value = 0
            End If

            If INT003.SelectedItem IsNot Nothing Then
                sp_Arg_INT003.Value = CType(INT003.SelectedItem, cComboItem).ID
            Else
                sp_Arg_INT003.Value = 0
            End If

            ' A checked picker sends its Value, while an unchecked one sends DBNull.Value so the
            ' optional date is passed as NULL.
            If DAT001.Checked Then
                sp_Arg_DAT001.Value = DAT001.Value
            Else
                sp_Arg_DAT001.Value = DBNull.Value
            End If

            If DAT002.Checked Then
                sp_Arg_DAT002.Value = DAT002.Value
            Else
                sp_Arg_DAT002.Value = DBNull.Value
            End If

            If DAT003.Checked Then
                sp_Arg_DAT003.Value = DAT003.Value
            Else
                sp_Arg_DAT003.Value = DBNull.Value
            End If

            ' All ten BOL flags are filled the same way as isActive, through ToByte of each check
            ' box.
            sp_Arg_BOL001.Value = ToByte(BOL001.Checked)
            sp_Arg_BOL002.Value = ToByte(BOL002.Checked)
            sp_Arg_BOL003.Value = ToByte(BOL003.Checked)
            sp_Arg_BOL004.Value = ToByte(BOL004.Checked)
            sp_Arg_BOL005.Value = ToByte(BOL005.Checked)
            sp_Arg_BOL006.Value = ToByte(BOL006.Checked)
            sp_Arg_BOL007.Value = ToByte(BOL007.Checked)
            sp_Arg_BOL008.Value = ToByte(BOL008.Checked)
            sp_Arg_BOL009.Value = ToByte(BOL009.Checked)
            sp_Arg_BOL010.Value = ToByte(BOL010.Checked)


            ' Both branches send the same parameters in the same order, except that the update
            ' list starts with sp_Arg_idMember.
            If mFormState = FormStates.CreateNew Then
                cmdSP.CommandText = "usp_CreateFriend"


                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {sp_Arg_FirstName, sp_Arg_LastName, sp_Arg_FatherName, sp_Arg_MotherName, sp_Arg_DeactivateReason, sp_Arg_isActive, _
                                                                            sp_Arg_DateInsert, sp_Arg_Phone, sp_Arg_Address, sp_Arg_Email, sp_Arg_Comments, _
                                                                            sp_Arg_TXT001, sp_Arg_TXT002, sp_Arg_TXT003, sp_Arg_TXT004, sp_Arg_TXT005, sp_Arg_TXT006, sp_Arg_TXT007, sp_Arg_TXT008, sp_Arg_TXT009, sp_Arg_TXT010, sp_Arg_TXT011, sp_Arg_TXT012, sp_Arg_TXT013, sp_Arg_TXT014, sp_Arg_TXT015, sp_Arg_TXT016, sp_Arg_TXT017, sp_Arg_TXT018, sp_Arg_TXT019, sp_Arg_TXT020, _
                                                                            sp_Arg_INT001, sp_Arg_INT002, sp_Arg_INT003, _
                                                                            sp_Arg_DAT001, sp_Arg_DAT002, sp_Arg_DAT003, _
                                                                            sp_Arg_BOL001, sp_Arg_BOL002, sp_Arg_BOL003, sp_Arg_BOL004, sp_Arg_BOL005, _
                                                                            sp_Arg_BOL006, sp_Arg_BOL007, sp_Arg_BOL008, sp_Arg_BOL009, sp_Arg_BOL010})
            Else
                ' SelMember must be the row of the member being edited; its idMember column
                ' identifies the record to update.
                sp_Arg_idMember.Value = SelMember.Item("idMember")

                ' The procedure name is used exactly as written here.
                cmdSP.CommandText = "usp_UpateFriend"

                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {sp_Arg_idMember, sp_Arg_FirstName, sp_Arg_LastName, sp_Arg_FatherName, sp_Arg_MotherName, sp_Arg_DeactivateReason, sp_Arg_isActive, _
                                    sp_Arg_DateInsert, sp_Arg_Phone, sp_Arg_Address, sp_Arg_Email, sp_Arg_Comments, _
                                    sp_Arg_TXT001, sp_Arg_TXT002, sp_Arg_TXT003, sp_Arg_TXT004, sp_Arg_TXT005, sp_Arg_TXT006, sp_Arg_TXT007, sp_Arg_TXT008, sp_Arg_TXT009, sp_Arg_TXT010, sp_Arg_TXT011, sp_Arg_TXT012, sp_Arg_TXT013, sp_Arg_TXT014, sp_Arg_TXT015, sp_Arg_TXT016, sp_Arg_TXT017, sp_Arg_TXT018, sp_Arg_TXT019, sp_Arg_TXT020, _
                                    sp_Arg_INT001, sp_Arg_INT002, sp_Arg_INT003, _
                                    sp_Arg_DAT001, sp_Arg_DAT002, sp_Arg_DAT003, _
                                    sp_Arg_BOL001, sp_Arg_BOL002, sp_Arg_BOL003, sp_Arg_BOL004, sp_Arg_BOL005, _
                                    sp_Arg_BOL006, sp_Arg_BOL007, sp_Arg_BOL008, sp_Arg_BOL009, sp_Arg_BOL010})
            End If


            'ανοιγμα συνδεσης
            Conn.Open()

            ''εκτελεση
            total = CType(cmdSP.ExecuteScalar, Integer)
            ' A positive scalar is treated as the member's id, and the price, logging and photo
            ' steps all use it. For example, a result of 57 deletes and reinserts prices for
            ' idMember=57 and writes photo frn_57.jpg. A result of 0 or less skips all of them.
            If total > 0 Then
                'αν ενημερωθηκαν οι παροχές:
                If IncomesChanged = True Then
                    'διαγράφει ,όλες τις σχετικές παροχές και ανάλογα με το αν τικαρονται κανει και insert
                    cmdTXT.CommandText = "DELETE FROM FriendPrices WHERE idMember=" & total
                    ' All price rows for the member are deleted first, so after the loop only the
                    ' currently checked items remain, each inserted fresh.
                    cmdTXT.ExecuteNonQuery()
                    'για καθε ενα απο τα αντικείμενα
                    For Each li As clsPriceItem In lstIncomes.CheckedItems
                        'έλεγχος να βαλουμε original date αν δεν υπαρχει καινούριο
                        If li.DateStart IsNot Nothing Then
                            ' A newly set start date takes precedence over the item's original
                            ' start; if both are Nothing, DateStart stays Nothing.
                            DateStart = li.DateStart
                        Else
                            DateStart = li.OriginalDateStart
                        End If

                        ' The end date falls back in order: new end date, then original end date,
                        ' then DBNull.Value, so the column is NULL when neither exists.
                        If li.DateEnd IsNot Nothing Then
                            DateEnd = li.DateEnd
                        ElseIf li.OriginalDateEnd IsNot Nothing Then
                            DateEnd = li.OriginalDateEnd
                        Else
                            DateEnd = DBNull.Value
                        End If

                        'Προσθήκη
                        cmdTXT.Parameters.Clear()
                        ' The insert is parameterised, unlike the delete above, and the same
                        ' cmdTXT object is reused for every checked item.
                        cmdTXT.CommandText = "INSERT INTO FriendPrices (idPrice,idMember,idBudget,DateStart,DateEnd) VALUES(@idPrice,@idMember,@idBudget,@DateStart,@DateEnd)"
                        ' The item's Tag is sent as the price id.
                        cmdTXT.Parameters.AddWithValue("@idPrice", li.Tag)
                        cmdTXT.Parameters.AddWithValue("@idMember", total)
                        ' Each row is tied to the budget currently held by Organization.Budget,
                        ' not to one read from the member.
                        cmdTXT.Parameters.AddWithValue("@idBudget", Organization.Budget.IdBudget)
                        ' When both start dates are Nothing, DBNull is sent so the row gets NULL.
                        cmdTXT.Parameters.AddWithValue("@DateStart", If(DateStart, CObj(DBNull.Value)))
                        ' DateEnd is already DBNull.Value when no end date exists, so it needs no
                        ' conversion here.
                        cmdTXT.Parameters.AddWithValue("@DateEnd", DateEnd)
                        cmdTXT.ExecuteNonQuery()
                        ' Cleared after each insert so the next iteration's AddWithValue calls do
                        ' not stack duplicate parameter names.
                        cmdTXT.Parameters.Clear()
                    Next
                End If
                'καταγραφή ενέργειας
                If mFormState = FormStates.CreateNew Then
                    ' The log entry text is "Α/Α: " followed by the returned id, with a different
                    ' action for create and update.
                    LogUserAction(UserActions.CreateFriend, "Α/Α: " & total, False)
                Else
                    LogUserAction(UserActions.UpdateFriend, "Α/Α: " & total, False)
                End If
                ' The photo step runs only when a photo control exists. Even with no new file
                ' loaded, the control is still pointed at the saved member id and reloaded.
                If fFriendPhoto IsNot Nothing Then
                    ' An empty getLoadedFile means no new image was chosen, so the stored photo is
                    ' left untouched.
                    If fFriendPhoto.getLoadedFile.Length > 0 Then
                        ' The old file is deleted first because File.Copy without the overwrite
                        ' flag throws if the target already exists.
                        If IO.File.Exists(ClientPhotosPath & "\frn_" & total & ".jpg") Then IO.File.Delete(ClientPhotosPath & "\frn_" & total & ".jpg")
                        ' Copies only if the source file is still there; otherwise the old photo
                        ' has already been removed and nothing replaces it.
                        If IO.File.Exists(fFriendPhoto.getLoadedFile) Then IO.File.Copy(fFriendPhoto.getLoadedFile, ClientPhotosPath & "\frn_" & total & ".jpg")
                    End If
                    ' After a create, this moves the photo control from no member to the new id
                    ' before it reloads the image.
                    fFriendPhoto.MemberID = total
                    fFriendPhoto.LoadPhoto()
                End If
            End If
        Catch ex As Exception
            ' Only the message is kept. Logging and display happen after Finally, once the
            ' connection is closed.
            Exc = ex.Message
        Finally
            'κλείσιμο συνδεσης
            Conn.Close()
            ' Both command objects live outside this method, so their parameter lists are emptied
            ' even after a failure. This lets the next save add its parameters to an empty list.
            cmdSP.Parameters.Clear()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            ' A failure is logged with a fresh StackTrace and the form name, then shown as a
            ' critical message box.
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf total > 0 Then
            If mFormState = FormStates.CreateNew Then
                ' Only a successful create clears the form for the next entry; a successful update
                ' leaves the edited values on screen.
                ClearFields()
                MsgBox("Η καταχώρηση νέου φίλου ολοκληρώθηκε με επιτυχία." & ControlChars.NewLine & _
                       "Κάνετε εκ νέου εύρεση στον κατάλγο φίλων.", _
                       MsgBoxStyle.Information, "Επιτυχία")
            Else
                ' Both success messages tell the user to search the friends catalogue again, since
                ' the list is not refreshed here.
                MsgBox("Η ενημέρωση των στοιχείων του επιλεγμένου φίλου ολοκληρώθηκε με επιτυχία." & ControlChars.NewLine & _
                       "Κάνετε εκ νέου εύρεση στον κατάλγο φίλων.", _
                       MsgBoxStyle.Information, "Επιτυχία")
            End If
        Else
            ' Reached when no exception occurred but the scalar result was 0 or less.
            MsgBox("Απροσδιόριστο σφάλμα!", MsgBoxStyle.Exclamation, "Αποτυχία")
        End If

    End Sub

#End Region

End Class
