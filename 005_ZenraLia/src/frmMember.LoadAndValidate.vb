' Loads one member record into the form and checks the form's input before it is saved. LoadMember
' runs three queries through the shared connection and adapter into dsGen. It copies the member
' row into the fixed and custom controls, ticks the income items found among the member's prices,
' and lists the member's documents with the icon of the program registered for each file type,
' which GetAssociatedProgram reads from the Windows registry. FieldsValid collects every failed
' rule into one message and calls IsAlreadyUsed to query the database for a duplicate of the
' configured unique field. In edit state FieldsValid reads SelMember, so LoadMember must run
' before an existing member is validated.
Imports Microsoft.Win32

Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors are not thrown to the caller: an exception's message is kept in Exc and, after
    ''' cleanup, is logged and shown once. The form is switched to edit state for members here, and
    ''' that state decides how IsAlreadyUsed builds its query.
    ''' </summary>
    Public Sub LoadMember(ByVal IdMember As Integer)
        Dim foundRowsPrices() As DataRow = Nothing
        Dim rowDoc As DataRow = Nothing
        Dim DocImage As System.Drawing.Icon = Nothing
        Dim Program As String = ""
        Dim fileDoc As System.IO.FileInfo = Nothing
        Dim dItem As ListViewItem = Nothing
        Dim dirDocuments As System.IO.DirectoryInfo = Nothing
        ' Exc is cleared first so that only an error from this load triggers the report at the
        ' end.
        Exc = ""
        mIdMember = IdMember
        mFormState = FormStates.Edit
        mIndexPurpose = IndexPurposes.Members
        Try
            ' Stays True until every control and every document row has been filled; it is reset
            ' at the end of the Try block and again in Finally, so a failed load also clears it.
            IsPolulating = True
            IncomesChanged = False
            DocImages.Images.Clear()
            lstDocuments.Items.Clear()
            dirDocuments = New System.IO.DirectoryInfo(ClientDocumentsPath)
            ' DataAdapter.Fill adds rows to an existing table of the same name, which is why the
            ' dataset is cleared before the three fills below.
            Call ClearDataset()
            adGen.SelectCommand = cmdTXT
            ' This connection is closed in Finally whether or not a fill fails.
            Conn.Open()
            cmdTXT.CommandText = "SELECT * FROM tblMembers WHERE idMember=" & mIdMember
            adGen.Fill(dsGen, "member")
            cmdTXT.CommandText = "SELECT idPrice,DateStart,DateEnd FROM MemberPrices WHERE idMember=" & mIdMember
            adGen.Fill(dsGen, "memprices")
            MemberPrices = dsGen.Tables("memprices")
            cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=1 AND idMember=" & mIdMember
            adGen.Fill(dsGen, "memdocs")
            MemberDocuments = dsGen.Tables("memdocs")
            ' Rows(0) requires the id to exist; if no member row matched, this throws and the load
            ' ends through the error report.
            SelMember = dsGen.Tables("member").Rows(0)
            With Me
                ' Each income item's Tag holds a price id. The item is checked only when exactly
                ' one MemberPrices row has that id, and subitems 3 and 4 receive the start and end
                ' dates when they are not null. Example: Tag 7 matches one row with a start date
                ' and a null end date, so the item is checked, column 3 is filled and column 4
                ' keeps its text.
                For Each dItem In .lstIncomes.Items
                    foundRowsPrices = MemberPrices.Select("idPrice=" & dItem.Tag)
                    If foundRowsPrices.Length = 1 Then
                        dItem.Checked = True
                        If foundRowsPrices(0)("DateStart") IsNot DBNull.Value Then
                            dItem.SubItems(3).Text = CDate(foundRowsPrices(0)("DateStart")).ToString(FormatDateSimple)
                        End If
                        If foundRowsPrices(0)("DateEnd") IsNot DBNull.Value Then
                            dItem.SubItems(4).Text = CDate(foundRowsPrices(0)("DateEnd")).ToString(FormatDateSimple)
                        End If
                    Else
                        dItem.Checked = False
                    End If
                Next
                ' Member columns are assigned straight to the controls; a DBNull in any of these
                ' text or flag columns makes the assignment throw and ends the load at that field.
                .chkIsActive.Checked = SelMember("isActive")
                .chkIsHonMember.Checked = SelMember("isHonMember")
                .txtAddress.Text = SelMember("Address")
                .txtDeactivateReason.Text = SelMember("DeactivateReason")
                If SelMember("DateDeactivate") IsNot DBNull.Value Then .txtDateDeactivate.Text = CDate(SelMember("DateDeactivate")).ToString(FormatDateSimple)
                ' Converting the stored date to FormatDateSimple text and back drops any part of
                ' the value that the format does not print, such as the time of day if it holds
                ' only the date.
                .DateInsert.Value = CDate(CDate(SelMember("DateInsert")).ToString(FormatDateSimple))
                .txtEmail.Text = SelMember("Email")
                .txtFatherName.Text = SelMember("FatherName")
                .txtMotherName.Text = SelMember("MotherName")
                .txtFirstName.Text = SelMember("FirstName")
                .txtComments.Text = SelMember("Comments")
                .txtLastName.Text = SelMember("LastName")
                .txtPhone.Text = SelMember("Phone")
                .TXT001.Text = SelMember("TXT001")
                .TXT002.Text = SelMember("TXT002")
                .TXT003.Text = SelMember("TXT003")
                .TXT004.Text = SelMember("TXT004")
                .TXT005.Text = SelMember("TXT005")
                .TXT006.Text = SelMember("TXT006")
                .TXT007.Text = SelMember("TXT007")
                .TXT008.Text = SelMember("TXT008")
                .TXT009.Text = SelMember("TXT009")
                .TXT010.Text = SelMember("TXT010")
                .TXT011.Text = SelMember("TXT011")
                .TXT012.Text = SelMember("TXT012")
                .TXT013.Text = SelMember("TXT013")
                .TXT014.Text = SelMember("TXT014")
                .TXT015.Text = SelMember("TXT015")
                .TXT016.Text = SelMember("TXT016")
                .TXT017.Text = SelMember("TXT017")
                .TXT018.Text = SelMember("TXT018")
                .TXT019.Text = SelMember("TXT019")
                .TXT020.Text = SelMember("TXT020")
                ' A stored id of 0 or less leaves the combo as it was. Otherwise the first item
                ' whose ID matches is selected, and the selection is left unchanged if no item
                ' matches.
                If SelMember("INT001") > 0 Then
                    For Each citem As cComboItem In .INT001.Items
                        If citem.ID = SelMember("INT001") Then
                            .INT001.SelectedItem = citem
                            Exit For
                        End If
                    Next
                End If
                If SelMember("INT002") > 0 Then
                    For Each citem As cComboItem In .INT002.Items
                        If citem.ID = SelMember("INT002") Then
                            .INT002.SelectedItem = citem
                            Exit For
                        End If
                    Next
                End If
                If SelMember("INT003") > 0 Then
                    For Each citem As cComboItem In .INT003.Items
                        If citem.ID = SelMember("INT003") Then
                            .INT003.SelectedItem = citem
                            Exit For
                        End If
                    Next
                End If
                ' When the column is null, the date picker keeps its current value.
                If SelMember("DAT001") IsNot DBNull.Value Then
                    .DAT001.Value = CDate(SelMember("DAT001"))
                End If
                If SelMember("DAT002") IsNot DBNull.Value Then
                    .DAT002.Value = CDate(SelMember("DAT002"))
                End If
                If SelMember("DAT003") IsNot DBNull.Value Then
                    .DAT003.Value = CDate(SelMember("DAT003"))
                End If
                .BOL001.Checked = SelMember("BOL001")
                .BOL002.Checked = SelMember("BOL002")
                .BOL003.Checked = SelMember("BOL003")
                .BOL004.Checked = SelMember("BOL004")
                .BOL005.Checked = SelMember("BOL005")
                .BOL006.Checked = SelMember("BOL006")
                .BOL007.Checked = SelMember("BOL007")
                .BOL008.Checked = SelMember("BOL008")
                .BOL009.Checked = SelMember("BOL009")
                .BOL010.Checked = SelMember("BOL010")
            End With
            ' The photo form is refreshed only when it exists, and MemberID is set before
            ' LoadPhoto so the photo belongs to this member.
            If fMemberPhoto IsNot Nothing Then
                fMemberPhoto.MemberID = mIdMember
                fMemberPhoto.LoadPhoto()
            End If
            ' A document is listed only when its file name is non-empty, the file exists under
            ' ClientDocumentsPath, DocumentAllowed accepts its extension and a program is
            ' registered for that extension; any other document is skipped without a message.
            For Each rowDoc In MemberDocuments.Rows
                If (CStr(rowDoc("FileName")).Length > 0) AndAlso (System.IO.File.Exists(ClientDocumentsPath & "\" & rowDoc("FileName"))) Then
                    fileDoc = New System.IO.FileInfo(ClientDocumentsPath & "\" & rowDoc("FileName"))
                    If DocumentAllowed(fileDoc.Extension) Then
                        Program = GetAssociatedProgram(fileDoc.Extension)
                        If Program.Length > 0 Then
                            ' Icons are cached under the program path, so documents opened by the
                            ' same program share one image-list entry.
                            If Not DocImages.Images.ContainsKey(Program) Then
                                DocImage = System.Drawing.Icon.ExtractAssociatedIcon(Program)
                                DocImages.Images.Add(Program, DocImage)
                            End If
                            dItem = New ListViewItem(CStr(rowDoc("Title")))
                            dItem.SubItems.Add(fileDoc.LastWriteTime.ToString("dd/MM/yyyy HH:mm"))
                            ' The full file path is kept in subitem 1's Tag and the document id in
                            ' the item's own Tag.
                            dItem.SubItems(1).Tag = ClientDocumentsPath & "\" & rowDoc("FileName")
                            dItem.Tag = rowDoc("idDocument")
                            lstDocuments.Items.Add(dItem)
                            ' The key matches the image-list entry that was added above or already
                            ' existed for this program.
                            dItem.ImageKey = Program
                        End If
                    End If
                End If
            Next
            IsPolulating = False
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
            IsPolulating = False
        End Try
        ' The report runs after Finally, so the connection is already closed while the message box
        ' waits.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Follows the registry chain from extension to file type to shell\open\command and returns the
    ''' executable part of the command. Example: the command "\"app.exe\" \"%1\"" split on quotes
    ''' gives an empty first piece, so the second piece, app.exe, is returned. An unquoted command
    ''' such as "app.exe %1" returns "app.exe " with %1 removed. A missing key or value throws, and
    ''' "" is returned.
    ''' </summary>
    Public Function GetAssociatedProgram(ByVal FileExtension As String) As String
        Dim SourceKey As RegistryKey = Registry.ClassesRoot
        Dim CommandKey As RegistryKey = Registry.ClassesRoot
        Try
            ' Extensions are accepted with or without a leading dot; an empty string makes
            ' Substring throw, so the result is "".
            If FileExtension.Substring(0, 1) <> "." Then FileExtension = "." & FileExtension
            SourceKey = SourceKey.OpenSubKey(FileExtension.Trim)
            Dim FileType As String = SourceKey.GetValue("").ToString
            CommandKey = CommandKey.OpenSubKey(FileType & "\shell\open\command")
            Dim ValueArr As String() = Split(CommandKey.GetValue(Nothing).ToString, """")
            If ValueArr(0).Trim.Length > 0 Then
                Return ValueArr(0).Replace("%1", "")
            Else
                Return ValueArr(1).Replace("%1", "")
            End If
        Catch
            Return ""
        Finally
            ' Both variables start as the ClassesRoot root, which is left open; only subkeys
            ' opened here are closed.
            If SourceKey IsNot Nothing AndAlso SourceKey IsNot Registry.ClassesRoot Then SourceKey.Close()
            If CommandKey IsNot Nothing AndAlso CommandKey IsNot Registry.ClassesRoot Then CommandKey.Close()
        End Try
    End Function

    ''' <summary>
    ''' Counts rows in tblMembers or tblFriends, chosen by mIndexPurpose, whose UniqueField column
    ''' equals the trimmed text of that custom field. LEN&gt;0 excludes empty stored values, so an
    ''' empty entry never counts as a duplicate. In edit state the loaded member's own row is
    ''' excluded by id, so saving an unchanged value passes. The field name goes into the SQL as a
    ''' column name and the value as a parameter. Any error returns True, so validation fails rather
    ''' than accept a value it could not check.
    ''' </summary>
    Private Function IsAlreadyUsed(ByVal UniqueField As String) As Boolean
        Dim QueryResponse As Integer = 0
        Dim ctrl As TextBox = Nothing
        Dim ret As Boolean = False
        Try
            ctrl = CustomTextFields(UniqueField)
            If mFormState = FormStates.CreateNew Then
                If mIndexPurpose = IndexPurposes.Members Then
                    cmdTXT.CommandText = "SELECT COUNT (idMember) FROM tblMembers WHERE LEN(" & UniqueField & ")>0 AND " & UniqueField & " = @UniqueValue"
                Else
                    cmdTXT.CommandText = "SELECT COUNT (idMember) FROM tblFriends WHERE LEN(" & UniqueField & ")>0 AND " & UniqueField & " = @UniqueValue"
                End If
            Else
                If mIndexPurpose = IndexPurposes.Members Then
                    cmdTXT.CommandText = "SELECT COUNT (idMember) FROM tblMembers WHERE LEN(" & UniqueField & ")>0 AND " & UniqueField & " = @UniqueValue AND idMember <> " & mIdMember
                Else
                    cmdTXT.CommandText = "SELECT COUNT (idMember) FROM tblFriends WHERE LEN(" & UniqueField & ")>0 AND " & UniqueField & " = @UniqueValue AND idMember <> " & mIdMember
                End If
            End If
            cmdTXT.Parameters.Clear()
            cmdTXT.Parameters.AddWithValue("@UniqueValue", Trim(ctrl.Text))
            Conn.Open()
            QueryResponse = cmdTXT.ExecuteScalar
            ret = QueryResponse > 0
        Catch ex As Exception
            ret = True
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure and appends one line per failure,
    ''' so the user sees all problems in a single message box. Returns False if any check failed.
    ''' Each field label is looked up in tblMemberFields by FieldName, which requires a matching
    ''' row.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim ret As Boolean = True
        Dim ValidatesMsg As String = ""
        Dim ValidateItem As DictionaryEntry = Nothing
        Dim curField As TextBox = Nothing
        Dim curField1 As Control = Nothing
        Dim validatetype As ValidateTextFieldAs = ValidateTextFieldAs.None
        If Trim(txtFirstName.Text).Length = 0 Then
            ret = False
            ValidatesMsg = ValidatesMsg & "Το όνομα είναι κενό." & vbNewLine
        End If
        If Trim(txtLastName.Text).Length = 0 Then
            ret = False
            ValidatesMsg = ValidatesMsg & "Το επώνυμο είναι κενό." & vbNewLine
        End If
        If Trim(txtEmail.Text).Length > 0 Then
            If Not CheckEmailAddress(Trim(txtEmail.Text)) Then
                ret = False
                ValidatesMsg = ValidatesMsg & "Το Email δεν είναι έγκυρο." & vbNewLine
            End If
        End If
        ' Both dates are reduced to FormatDateSimple text before comparing. A registration date of
        ' today with a later time therefore passes, and only a later day fails.
        If CDate(Date.Now.ToString(FormatDateSimple)) < CDate(DateInsert.Value.ToString(FormatDateSimple)) Then
            ret = False
            ValidatesMsg = ValidatesMsg & "Η ημερομηνία εγγραφής είναι μεταγενέστερη της σημερινής." & vbNewLine
        End If
        ' A reason is required when a new member is created inactive, or when a member stored as
        ' active is unticked. A member who was already inactive can be saved again without a
        ' reason.
        If mFormState = FormStates.CreateNew Then
            If chkIsActive.Checked = False Then
                If Trim(txtDeactivateReason.Text).Length = 0 Then
                    ret = False
                    ValidatesMsg = ValidatesMsg & "Δεν ορίσατε την αιτιολογία απενεργοποίησης." & vbNewLine
                End If
            End If
        Else
            If SelMember("isActive") And Not chkIsActive.Checked Then
                If Trim(txtDeactivateReason.Text).Length = 0 Then
                    ret = False
                    ValidatesMsg = ValidatesMsg & "Δεν ορίσατε την αιτιολογία απενεργοποίησης." & vbNewLine
                End If
            End If
        End If
        ' Uniqueness is checked only when a unique field is configured.
        If UniqueField.Length > 0 Then
            If IsAlreadyUsed(UniqueField) Then
                ret = False
                ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & UniqueField & "'")(0)("Label") & " έχει ήδη χρησιμοποιηθεί." & vbNewLine
            End If
        End If
        ' Only non-empty custom fields are validated. The type is looked up by the control's Name,
        ' so each dictionary key must equal its control's name.
        For Each ValidateItem In ValidateFieldsAs
            curField = CustomTextFields(ValidateItem.Key)
            If Trim(curField.Text).Length > 0 Then
                validatetype = ValidateFieldsAs(curField.Name)
                Select Case validatetype
                    Case ValidateTextFieldAs.AFM
                        If Not CheckAFM(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                    Case ValidateTextFieldAs.EMAIL
                        If Not CheckEmailAddress(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                    Case ValidateTextFieldAs.URL
                        If Not CheckURL(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                    Case ValidateTextFieldAs.CREDITCARD
                        If Not CreditCardUtility.IsValidNumber(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                    Case ValidateTextFieldAs.IBAN
                        If Not IBANOK(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                    Case ValidateTextFieldAs.PhoneNumber
                        If Not PhoneNumberOK(Trim(curField.Text)) Then
                            ret = False
                            ValidatesMsg = ValidatesMsg & "Η τιμή στο πεδίο " & tblMemberFields.Select("FieldName='" & curField.Name & "'")(0)("Label") & " δεν είναι έγκυρη." & vbNewLine
                        End If
                End Select
            End If
        Next
        ' Required fields are checked by name prefix. For TXT the text must be non-blank, for INT
        ' index 0 counts as no choice, and for DAT the picker must be checked. A control with any
        ' other prefix passes.
        For Each curField1 In RequiredFields
            If curField1.Name.IndexOf("TXT") = 0 Then
                If Trim(curField1.Text).Length = 0 Then
                    ret = False
                    ValidatesMsg = ValidatesMsg & "Το πεδίο " & tblMemberFields.Select("FieldName='" & curField1.Name & "'")(0)("Label") & " είναι κενό." & vbNewLine
                End If
            ElseIf curField1.Name.IndexOf("INT") = 0 Then
                If DirectCast(curField1, ComboBox).SelectedIndex = 0 Then
                    ret = False
                    ValidatesMsg = ValidatesMsg & "Δεν έχετε επιλέξει " & tblMemberFields.Select("FieldName='" & curField1.Name & "'")(0)("Label") & "." & vbNewLine
                End If
            ElseIf curField1.Name.IndexOf("DAT") = 0 Then
                If Not DirectCast(curField1, DateTimePicker).Checked Then
                    ret = False
                    ValidatesMsg = ValidatesMsg & "Δεν έχετε επιλέξει " & tblMemberFields.Select("FieldName='" & curField1.Name & "'")(0)("Label") & "." & vbNewLine
                End If
            End If
        Next
        ' The message box appears only on failure, and the collected lines follow its heading.
        If Not ret Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & ValidatesMsg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return ret
    End Function
End Class
