' Saves a member from the form's controls through a stored procedure, then rebuilds the member's
' price rows, logs the action, copies any chosen photo, and finally reports the outcome. Save
' sends the work to SaveMember or SaveFriend depending on mIndexPurpose. ClearFields, also reached
' through CreateNew, puts the form back into the CreateNew state. The shared field mFormState
' decides whether SaveMember creates or updates, and so which procedure and parameter list it
' uses; SelMember supplies the key for updates, and IncomesChanged decides whether the price rows
' are rewritten. Errors are collected in the shared Exc string and reported only after the
' connection is closed and the command parameters are cleared.
Imports VistaDB
Imports VistaDB.Provider
Imports DocRes

Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

    'κρατά τον πίνακα με τα χρέωση μέλους

    'κρατά την κατάσταση της φόρμας

    'κρατά τον usID

    'κρατά το επιλεγμένο κάθε φορά μέλος

    'αν έχει αλλάξει οτιδήποτε στις εισφορές που αντιστοιχούν στο μέλος
#Region " MEMBERS "

    'αποθηκεύει τα στοιχεία του νέου μέλους και τα ενημερώει αντίστοιχα εάν είναι ενημέρωση δεδομένων
    Private Sub SaveMember()

        ' ReturnID holds the id returned by the stored procedure; the price rows, the log entry,
        ' the photo copy and the success message all run only when it is greater than 0.
        Dim ReturnID As Integer
        ' Both date variables hold SQL literal text, either a quoted date or the word NULL,
        ' rebuilt for each checked price item.
        Dim PriceEndDate As String
        Dim PriceStartDate As String

        ' Failed validation ends the save before any prompt or database work.
        If Not FieldsValid() Then Exit Sub

        ' The confirmation text depends on mFormState; answering No leaves the form and the
        ' database untouched.
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο μέλος." & vbNewLine & MSGSure, Microsoft.VisualBasic.MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να ενημερώσετε τα στοιχεία του επιλεγμένου μέλους." & vbNewLine & MSGSure, Microsoft.VisualBasic.MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        'ορίζουμε παραμέτρους
        Dim param_idUser As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        ' Each parameter name must match an argument of the called procedure; values are assigned
        ' later inside the Try.
        Dim param_FirstName As New VistaDBParameter("@FirstName", VistaDBType.NVarChar, 50, 1)
        Dim param_LastName As New VistaDBParameter("@LastName", VistaDBType.NVarChar, 50, 1)
        Dim param_FatherName As New VistaDBParameter("@FatherName", VistaDBType.NVarChar, 50, 1)
        Dim param_MotherName As New VistaDBParameter("@MotherName", VistaDBType.NVarChar, 50, 1)
        Dim param_DeactivateReason As New VistaDBParameter("@DeactivateReason", VistaDBType.NVarChar, 50, 1)
        Dim param_isActive As New VistaDBParameter("@isActive", VistaDBType.Bit, 1, 1)
        Dim param_isHonMember As New VistaDBParameter("@isHonMember", VistaDBType.Bit, 1, 1)
        ' param_idMember is filled and added to the command only in update mode.
        Dim param_idMember As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim param_DateInsert As New VistaDBParameter("@DateInsert", VistaDBType.DateTime)
        Dim param_Comments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)
        Dim param_Phone As New VistaDBParameter("@Phone", VistaDBType.NVarChar, 50, 1)
        Dim param_Address As New VistaDBParameter("@Address", VistaDBType.NVarChar, 100, 1)
        Dim param_Email As New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)

        ' The TXT, INT, DAT and BOL parameters map one to one onto the form controls of the same
        ' names.
        Dim param_TXT001 As New VistaDBParameter("@TXT001", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT002 As New VistaDBParameter("@TXT002", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT003 As New VistaDBParameter("@TXT003", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT004 As New VistaDBParameter("@TXT004", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT005 As New VistaDBParameter("@TXT005", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT006 As New VistaDBParameter("@TXT006", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT007 As New VistaDBParameter("@TXT007", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT008 As New VistaDBParameter("@TXT008", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT009 As New VistaDBParameter("@TXT009", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT010 As New VistaDBParameter("@TXT010", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT011 As New VistaDBParameter("@TXT011", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT012 As New VistaDBParameter("@TXT012", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT013 As New VistaDBParameter("@TXT013", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT014 As New VistaDBParameter("@TXT014", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT015 As New VistaDBParameter("@TXT015", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT016 As New VistaDBParameter("@TXT016", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT017 As New VistaDBParameter("@TXT017", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT018 As New VistaDBParameter("@TXT018", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT019 As New VistaDBParameter("@TXT019", VistaDBType.NVarChar, 100, 1)
        Dim param_TXT020 As New VistaDBParameter("@TXT020", VistaDBType.NVarChar, 100, 1)

        Dim param_INT001 As New VistaDBParameter("@INT001", VistaDBType.Int, 4, 1)
        Dim param_INT002 As New VistaDBParameter("@INT002", VistaDBType.Int, 4, 1)
        Dim param_INT003 As New VistaDBParameter("@INT003", VistaDBType.Int, 4, 1)

        Dim param_DAT001 As New VistaDBParameter("@DAT001", VistaDBType.DateTime)
        Dim param_DAT002 As New VistaDBParameter("@DAT002", VistaDBType.DateTime)
        Dim param_DAT003 As New VistaDBParameter("@DAT003", VistaDBType.DateTime)

        Dim param_BOL001 As New VistaDBParameter("@BOL001", VistaDBType.Bit, 1, 1)
        Dim param_BOL002 As New VistaDBParameter("@BOL002", VistaDBType.Bit, 1, 1)
        Dim param_BOL003 As New VistaDBParameter("@BOL003", VistaDBType.Bit, 1, 1)
        Dim param_BOL004 As New VistaDBParameter("@BOL004", VistaDBType.Bit, 1, 1)
        Dim param_BOL005 As New VistaDBParameter("@BOL005", VistaDBType.Bit, 1, 1)
        Dim param_BOL006 As New VistaDBParameter("@BOL006", VistaDBType.Bit, 1, 1)
        Dim param_BOL007 As New VistaDBParameter("@BOL007", VistaDBType.Bit, 1, 1)
        Dim param_BOL008 As New VistaDBParameter("@BOL008", VistaDBType.Bit, 1, 1)
        Dim param_BOL009 As New VistaDBParameter("@BOL009", VistaDBType.Bit, 1, 1)
        Dim param_BOL010 As New VistaDBParameter("@BOL010", VistaDBType.Bit, 1, 1)

        ' Exc is not local, so it is emptied here so that the check after the Try reflects only
        ' this call.
        ReturnID = 0

        Exc = ""

        Try
            'διαγράφουμε το προηγούμενο περιεχόμενο του dataset, αν υπάρχει
            ClearDataset()

            ' The logged-in user's id is sent with every create and update.
            param_idUser.Value = LoggedUser.IdUser
            param_FirstName.Value = Trim(txtFirstName.Text)
            param_LastName.Value = Trim(txtLastName.Text)
            param_FatherName.Value = Trim(txtFatherName.Text)
            param_MotherName.Value = Trim(txtMotherName.Text)
            param_DeactivateReason.Value = Trim(txtDeactivateReason.Text)
            ' Checkbox states are passed through ToByte before being sent as Bit values.
            param_isActive.Value = ToByte(chkIsActive.Checked)
            param_isHonMember.Value = ToByte(chkIsHonMember.Checked)
            param_DateInsert.Value = DateInsert.Value
            param_Phone.Value = Trim(txtPhone.Text)
            param_Address.Value = Trim(txtAddress.Text)
            param_Email.Value = Trim(txtEmail.Text)
            param_Comments.Value = Trim(txtComments.Text)

            param_TXT001.Value = Trim(TXT001.Text)
            param_TXT002.Value = Trim(TXT002.Text)
            param_TXT003.Value = Trim(TXT003.Text)
            param_TXT004.Value = Trim(TXT004.Text)
            param_TXT005.Value = Trim(TXT005.Text)
            param_TXT006.Value = Trim(TXT006.Text)
            param_TXT007.Value = Trim(TXT007.Text)
            param_TXT008.Value = Trim(TXT008.Text)
            param_TXT009.Value = Trim(TXT009.Text)
            param_TXT010.Value = Trim(TXT010.Text)
            param_TXT011.Value = Trim(TXT011.Text)
            param_TXT012.Value = Trim(TXT012.Text)
            param_TXT013.Value = Trim(TXT013.Text)
            param_TXT014.Value = Trim(TXT014.Text)
            param_TXT015.Value = Trim(TXT015.Text)
            param_TXT016.Value = Trim(TXT016.Text)
            param_TXT017.Value = Trim(TXT017.Text)
            param_TXT018.Value = Trim(TXT018.Text)
            param_TXT019.Value = Trim(TXT019.Text)
            param_TXT020.Value = Trim(TXT020.Text)

            ' An empty combo selection is sent as 0; otherwise the selected item must be a
            ' cComboItem, or the cast throws and the error is reported through Exc.
            If INT001.SelectedItem Is Nothing Then
                param_INT001.Value = 0
            Else
                param_INT001.Value = CType(INT001.SelectedItem, cComboItem).ID
            End If

            If INT002.SelectedItem Is Nothing Then
                param_INT002.Value = 0
            Else
                param_INT002.Value = CType(INT002.SelectedItem, cComboItem).ID
            End If

            If INT003.SelectedItem Is Nothing Then
                param_INT003.Value = 0
            Else
                param_INT003.Value = CType(INT003.SelectedItem, cComboItem).ID
            End If

            ' An unchecked date picker means no date, so DBNull is sent instead of the date the
            ' picker still displays, which ClearFields sets to today.
            If DAT001.Checked Then
                param_DAT001.Value = DAT001.Value
            Else
                param_DAT001.Value = DBNull.Value
            End If

            If DAT002.Checked Then
                param_DAT002.Value = DAT002.Value
            Else
                param_DAT002.Value = DBNull.Value
            End If

            If DAT003.Checked Then
                param_DAT003.Value = DAT003.Value
            Else
                param_DAT003.Value = DBNull.Value
            End If

            param_BOL001.Value = ToByte(BOL001.Checked)
            param_BOL002.Value = ToByte(BOL002.Checked)
            param_BOL003.Value = ToByte(BOL003.Checked)
            param_BOL004.Value = ToByte(BOL004.Checked)
            param_BOL005.Value = ToByte(BOL005.Checked)
            param_BOL006.Value = ToByte(BOL006.Checked)
            param_BOL007.Value = ToByte(BOL007.Checked)
            param_BOL008.Value = ToByte(BOL008.Checked)
            param_BOL009.Value = ToByte(BOL009.Checked)
            param_BOL010.Value = ToByte(BOL010.Checked)

            ' The two parameter lists are the same, except that the update list puts
            ' param_idMember right after param_idUser.
            If mFormState = FormStates.CreateNew Then
                cmdSP.CommandText = "usp_CreateMember"
                cmdSP.Parameters.AddRange(New VistaDBParameter() {param_idUser, param_FirstName, param_LastName, param_FatherName, param_MotherName, param_DeactivateReason, param_isActive, param_isHonMember, param_DateInsert, param_Phone, param_Address, param_Email, param_Comments, _
                                                                  param_TXT001, param_TXT002, param_TXT003, param_TXT004, param_TXT005, param_TXT006, param_TXT007, param_TXT008, param_TXT009, param_TXT010, param_TXT011, param_TXT012, param_TXT013, param_TXT014, param_TXT015, param_TXT016, param_TXT017, param_TXT018, param_TXT019, param_TXT020, _
                                                                  param_INT001, param_INT002, param_INT003, param_DAT001, param_DAT002, param_DAT003, param_BOL001, param_BOL002, param_BOL003, param_BOL004, param_BOL005, param_BOL006, param_BOL007, param_BOL008, param_BOL009, param_BOL010})
            Else
                ' In update mode SelMember must hold the selected row, because its idMember column
                ' is the key sent to the procedure.
                param_idMember.Value = SelMember.Item("idMember")
                cmdSP.CommandText = "usp_UpateMember"
                cmdSP.Parameters.AddRange(New VistaDBParameter() {param_idUser, param_idMember, param_FirstName, param_LastName, param_FatherName, param_MotherName, param_DeactivateReason, param_isActive, param_isHonMember, param_DateInsert, param_Phone, param_Address, param_Email, param_Comments, _
                                                                  param_TXT001, param_TXT002, param_TXT003, param_TXT004, param_TXT005, param_TXT006, param_TXT007, param_TXT008, param_TXT009, param_TXT010, param_TXT011, param_TXT012, param_TXT013, param_TXT014, param_TXT015, param_TXT016, param_TXT017, param_TXT018, param_TXT019, param_TXT020, _
                                                                  param_INT001, param_INT002, param_INT003, param_DAT001, param_DAT002, param_DAT003, param_BOL001, param_BOL002, param_BOL003, param_BOL004, param_BOL005, param_BOL006, param_BOL007, param_BOL008, param_BOL009, param_BOL010})
            End If

            ' The first column of the first row returned by ExecuteScalar becomes ReturnID. On
            ' update the procedure must also return the member id, because the same greater-than-0
            ' check decides success.
            Conn.Open()
            ReturnID = cmdSP.ExecuteScalar

            If ReturnID > 0 Then
                'αν ο ID είναι γνωστός και αυξημένος από το 0, τότε ενημερώνει τον πίνακα με τις χρεώσεις μελών
                If IncomesChanged = True Then
                    ' When the incomes were edited, all price rows of the member are deleted and
                    ' only the items currently checked in lstIncomes are inserted again, so
                    ' unchecked items disappear.
                    cmdTXT.CommandText = "DELETE FROM MemberPrices WHERE idMember=" & ReturnID
                    cmdTXT.ExecuteNonQuery()

                    'ενημέρωση της memberprices
                    For Each Item As clsPriceItem In lstIncomes.CheckedItems
                        ' The start date is the edited DateStart when set, otherwise
                        ' OriginalDateStart. If both are Nothing, concatenation gives an empty
                        ' quoted string.
                        If Item.DateStart IsNot Nothing Then
                            PriceStartDate = "'" & Item.DateStart & "'"
                        Else
                            PriceStartDate = "'" & Item.OriginalDateStart & "'"
                        End If
                        ' The end date falls back from DateEnd to OriginalDateEnd and then to SQL
                        ' NULL, which leaves the price open-ended. For example, DateEnd Nothing
                        ' and OriginalDateEnd Nothing gives the text NULL.
                        If Item.DateEnd IsNot Nothing Then
                            PriceEndDate = "'" & Item.DateEnd & "'"
                        ElseIf Item.OriginalDateEnd IsNot Nothing Then
                            PriceEndDate = "'" & Item.OriginalDateEnd & "'"
                        Else
                            PriceEndDate = "NULL"
                        End If
                        ' Item.Tag supplies idPrice, and every row inserted in this pass gets the
                        ' current Organization.Budget.IdBudget.
                        cmdTXT.CommandText = "INSERT INTO MemberPrices (idPrice,idMember,idBudget,DateStart,DateEnd) VALUES(" & Item.Tag & "," & ReturnID & "," & Organization.Budget.IdBudget & "," & PriceStartDate & "," & PriceEndDate & ")"
                        cmdTXT.ExecuteNonQuery()
                    Next

                End If

                ' The log action follows mFormState, and the member id is included in the log
                ' text.
                If mFormState = FormStates.CreateNew Then
                    LogUserAction(UserActions.CreateMember, "Α/Α: " & ReturnID, False)
                Else
                    LogUserAction(UserActions.UpdateMember, "Α/Α: " & ReturnID, False)
                End If

                'αποθέτουμε τη φωτογραφία αν υπάρχει
                If fMemberPhoto IsNot Nothing Then
                    ' An empty getLoadedFile means no new photo was chosen, so the stored file is
                    ' kept. Otherwise the old file is deleted first, because File.Copy without
                    ' overwrite fails when the target exists. For example, ReturnID 42 targets
                    ' ClientPhotosPath\mem_42.jpg.
                    If fMemberPhoto.getLoadedFile.Length > 0 Then
                        If IO.File.Exists(ClientPhotosPath & "\mem_" & ReturnID & ".jpg") Then
                            IO.File.Delete(ClientPhotosPath & "\mem_" & ReturnID & ".jpg")
                        End If
                        ' If the selected source file no longer exists, the old photo has already
                        ' been deleted and nothing replaces it.
                        If IO.File.Exists(fMemberPhoto.getLoadedFile) Then
                            IO.File.Copy(fMemberPhoto.getLoadedFile, ClientPhotosPath & "\mem_" & ReturnID & ".jpg")
                        End If
                    End If
                    ' The photo control is pointed at the saved id and reloaded, so it shows the
                    ' stored copy.
                    fMemberPhoto.MemberID = ReturnID
                    fMemberPhoto.LoadPhoto()
                End If

            End If

        Catch ex As Exception
            ' Any failure from the database, a cast or file IO ends up here; only the message is
            ' kept, and it is reported after cleanup.
            Exc = ex.Message
        Finally
            ' The connection is closed and cmdSP's parameters are cleared on every path. Without
            ' the clear, the next save would add a second set of parameters to the same command.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Exc is checked before ReturnID, so a failure after the row was written, such as during
        ' the photo copy, is shown as an error even though the member is saved.
        If Exc.Length > 0 Then
            'εξαίρεση
            LogError(New StackTrace(), Me.Name, Exc, "")
            ' The error is logged with the current stack trace and the form name before the user
            ' sees it.
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf ReturnID > 0 Then
            'ΟΚ
            If mFormState = FormStates.CreateNew Then
                'καθαρίζει τα πεδία
                ClearFields()

                ' After a create, ClearFields has already switched the form back to CreateNew, so
                ' another Save inserts a new member. After an update the form keeps the member's
                ' data.
                MsgBox("Η καταχώρηση νέου μέλους ολοκληρώθηκε με επιτυχία." & vbNewLine & "Κάνετε εκ νέου εύρεση στο μητρώο μελών.", MsgBoxStyle.Information, "Επιτυχία")
            Else
                MsgBox("Η ενημέρωση των στοιχείων του επιλεγμένου μέλους ολοκληρώθηκε με επιτυχία." & vbNewLine & "Κάνετε εκ νέου εύρεση στο μητρώο μελών.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        Else
            'αποτυχία
            MsgBox("Απροσδιόριστο σφάλμα!", MsgBoxStyle.Exclamation, "Αποτυχία")
        End If
    End Sub
#End Region

#Region " GENERAL "

    'αποθηκεύει τα στοιχεία του δημιουργημένου εκ νέου σχετικού
    Public Sub Save()
        ' Members go through SaveMember; for any other purpose SaveFriend is called.
        If mIndexPurpose = IndexPurposes.Members Then
            SaveMember()
        Else
            SaveFriend()
        End If
    End Sub

    'καλεί τη ρουτίνα που καθαρίζει και προετοιμάζει τα πεδία για τη δημιουργία
    'εκ νέου σχετικού
    Public Sub CreateNew()
        ' Starting a new entry only means resetting the form through ClearFields.
        ClearFields()
    End Sub

    'καθαρίζει τα πεδία της φόρμας
    Public Sub ClearFields()
        If mIndexPurpose = IndexPurposes.Members Then
            Me.Text = "Μητρώο μελών (νέα καταχώρηση)"
        Else
            Me.Text = "Κατάλογος φίλων (νέα καταχώρηση)"
        End If
        ' Resetting SelMember, IncomesChanged and mFormState is what makes the next SaveMember
        ' call a create that does not touch price rows unless incomes change again.
        SelMember = Nothing
        IncomesChanged = False
        mFormState = FormStates.CreateNew
        ' Formatting Now with FormatDateSimple and parsing it back keeps only the parts that
        ' format holds.
        DateInsert.Value = CDate(Now.ToString(FormatDateSimple))
        txtAddress.Text = ""
        txtDateDeactivate.Text = ""
        txtDeactivateReason.Text = ""
        txtEmail.Text = ""
        txtFatherName.Text = ""
        txtMotherName.Text = ""
        txtFirstName.Text = ""
        txtLastName.Text = ""
        txtPhone.Text = ""
        txtComments.Text = ""
        chkIsActive.Checked = True
        chkIsHonMember.Checked = False
        grpDeactivateReason.Visible = False
        TXT001.Text = ""
        TXT002.Text = ""
        TXT003.Text = ""
        TXT004.Text = ""
        TXT005.Text = ""
        TXT006.Text = ""
        TXT007.Text = ""
        TXT008.Text = ""
        TXT009.Text = ""
        TXT010.Text = ""
        TXT011.Text = ""
        TXT012.Text = ""
        TXT013.Text = ""
        TXT014.Text = ""
        TXT015.Text = ""
        TXT016.Text = ""
        TXT017.Text = ""
        TXT018.Text = ""
        TXT019.Text = ""
        TXT020.Text = ""
        ' Index 0 selects each combo's first entry, so every combo needs at least one item or this
        ' assignment throws.
        INT001.SelectedIndex = 0
        INT002.SelectedIndex = 0
        INT003.SelectedIndex = 0
        DAT001.Value = CDate(Now.ToString(FormatDateSimple))
        DAT002.Value = CDate(Now.ToString(FormatDateSimple))
        DAT003.Value = CDate(Now.ToString(FormatDateSimple))
        ' The date pickers are left unchecked so that a save sends DBNull for them unless the user
        ' ticks them.
        DAT001.Checked = False
        DAT002.Checked = False
        DAT003.Checked = False
        BOL001.Checked = False
        BOL002.Checked = False
        BOL003.Checked = False
        BOL004.Checked = False
        BOL005.Checked = False
        BOL006.Checked = False
        BOL007.Checked = False
        BOL008.Checked = False
        BOL009.Checked = False
        BOL010.Checked = False
        ' Member id 0 makes the photo control reload with no member.
        If fMemberPhoto IsNot Nothing Then
            fMemberPhoto.MemberID = 0
            fMemberPhoto.LoadPhoto()
        End If

        ' mIdMember is cleared along with SelMember so that no previous member id stays on the
        ' form.
        mIdMember = 0
        Me.Focus()
        ' Focus goes to the last name box, ready for typing the new entry.
        txtLastName.Focus()
    End Sub

#End Region

End Class
