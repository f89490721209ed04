' Lets the user design the extra person fields for either the members register or the friends
' list, depending on the IndexPurpose given to the constructor. The constructor runs Init, which
' builds the control lookup collections with PopulateCollections, loads the saved field rows into
' the "fields" table of dsGen ordered by idOrder, and then hands over to FillForm to copy them
' into the controls. Save deletes every row of MemberFields or FriendFields and re-inserts one row
' per lstFieldsOrder entry through usp_CreatePersonsField, so the list order becomes the stored
' order. Load and FormClosing keep the LoadedForms registration, the main menu item and the global
' form reference in step, and Exc, isPopulating and LoadedFields carry state between these steps.
Partial Public Class frmPersonFields
    Inherits System.Windows.Forms.Form

#Region "Custom constructors"
    ''' <summary>
    ''' mIndexPurpose is stored before Init runs because Init and the Load handler both branch on it
    ''' to choose between the member and friend tables, captions and menu items.
    ''' </summary>
    Public Sub New(ByVal IndexPurpose As IndexPurposes)

        ' This call is required by the Windows Form Designer.
        Me.mIndexPurpose = IndexPurpose

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Init()
    End Sub
#End Region

#Region "Form level event handlers"
    ''' <summary>
    ''' Marks this form as the active one and calls ButtonStates, so Ctrl+S below depends on the
    ''' main save button state kept up to date here.
    ''' </summary>
    Private Sub frmPersonFields_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load did for the same purpose: it removes the LoadedForms entry under the same
    ''' key, re-enables the menu item that Load disabled and clears the matching global form
    ''' reference.
    ''' </summary>
    Private Sub frmPersonFields_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mIndexPurpose = IndexPurposes.Members Then
            RemoveForm("fMemberFields")
            Deactivating()
            fMain.mnuMemberFields.Enabled = True
            fMemberFields = Nothing
        Else
            RemoveForm("fFriendFields")
            Deactivating()
            fMain.mnuFriendFields.Enabled = True
            fFriendFields = Nothing
        End If

    End Sub

    Private Sub frmPersonFields_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S only saves while the main save button is enabled, so the keyboard shortcut
        ' follows the same rule as the toolbar.
        If e.Control AndAlso e.KeyCode = Keys.S AndAlso fMain.btnSave.Enabled Then Save()
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of fMain and registers under "fMemberFields" or
    ''' "fFriendFields"; these keys must match the ones FormClosing removes.
    ''' </summary>
    Private Sub frmPersonFields_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = fMain
        If mIndexPurpose = IndexPurposes.Members Then
            Text = "Σχεδίαση μητρώου μελών"
            LoadedForms.Add(Me, "fMemberFields")
            fMain.mnuMemberFields.Enabled = False
        Else
            Text = "Σχεδίαση καταλόγου φίλων"
            LoadedForms.Add(Me, "fFriendFields")
            fMain.mnuFriendFields.Enabled = False
        End If
    End Sub
#End Region

#Region "Form level methods"
    ''' <summary>
    ''' Builds TextFields with all 34 label boxes (20 TXT, 1 INT, 3 DAT, 10 BOL) and three
    ''' hashtables keyed by control name that map each of the 20 TXT boxes to its length spinner,
    ''' required checkbox and validation combo. FillForm and Save find a field's settings controls
    ''' by looking up the FieldName in these tables.
    ''' </summary>
    Private Sub PopulateCollections()

        Dim mTextBox As TextBox = Nothing
        Dim mTextValdAs As ComboBox = Nothing

        TextFields = New List(Of TextBox)()
        TextLengths = New Hashtable()
        TextReq = New Hashtable()
        TextValdAs = New Hashtable()

        TextFields.Add(TXT001)
        TextFields.Add(TXT002)
        TextFields.Add(TXT003)
        TextFields.Add(TXT004)
        TextFields.Add(TXT005)
        TextFields.Add(TXT006)
        TextFields.Add(TXT007)
        TextFields.Add(TXT008)
        TextFields.Add(TXT009)
        TextFields.Add(TXT010)
        TextFields.Add(TXT011)
        TextFields.Add(TXT012)
        TextFields.Add(TXT013)
        TextFields.Add(TXT014)
        TextFields.Add(TXT015)
        TextFields.Add(TXT016)
        TextFields.Add(TXT017)
        TextFields.Add(TXT018)
        TextFields.Add(TXT019)
        TextFields.Add(TXT020)

        TextFields.Add(INT001)

        TextFields.Add(DAT001)
        TextFields.Add(DAT002)
        TextFields.Add(DAT003)

        TextFields.Add(BOL001)
        TextFields.Add(BOL002)
        TextFields.Add(BOL003)
        TextFields.Add(BOL004)
        TextFields.Add(BOL005)
        TextFields.Add(BOL006)
        TextFields.Add(BOL007)
        TextFields.Add(BOL008)
        TextFields.Add(BOL009)
        TextFields.Add(BOL010)

        TextLengths.Add("TXT001", FL001)
        TextLengths.Add("TXT002", FL002)
        TextLengths.Add("TXT003", FL003)
        TextLengths.Add("TXT004", FL004)
        TextLengths.Add("TXT005", FL005)
        TextLengths.Add("TXT006", FL006)
        TextLengths.Add("TXT007", FL007)
        TextLengths.Add("TXT008", FL008)
        TextLengths.Add("TXT009", FL009)
        TextLengths.Add("TXT010", FL010)
        TextLengths.Add("TXT011", FL011)
        TextLengths.Add("TXT012", FL012)
        TextLengths.Add("TXT013", FL013)
        TextLengths.Add("TXT014", FL014)
        TextLengths.Add("TXT015", FL015)
        TextLengths.Add("TXT016", FL016)
        TextLengths.Add("TXT017", FL017)
        TextLengths.Add("TXT018", FL018)
        TextLengths.Add("TXT019", FL019)
        TextLengths.Add("TXT020", FL020)

        TextReq.Add("TXT001", REQTXT001)
        TextReq.Add("TXT002", REQTXT002)
        TextReq.Add("TXT003", REQTXT003)
        TextReq.Add("TXT004", REQTXT004)
        TextReq.Add("TXT005", REQTXT005)
        TextReq.Add("TXT006", REQTXT006)
        TextReq.Add("TXT007", REQTXT007)
        TextReq.Add("TXT008", REQTXT008)
        TextReq.Add("TXT009", REQTXT009)
        TextReq.Add("TXT010", REQTXT010)
        TextReq.Add("TXT011", REQTXT011)
        TextReq.Add("TXT012", REQTXT012)
        TextReq.Add("TXT013", REQTXT013)
        TextReq.Add("TXT014", REQTXT014)
        TextReq.Add("TXT015", REQTXT015)
        TextReq.Add("TXT016", REQTXT016)
        TextReq.Add("TXT017", REQTXT017)
        TextReq.Add("TXT018", REQTXT018)
        TextReq.Add("TXT019", REQTXT019)
        TextReq.Add("TXT020", REQTXT020)

        TextValdAs.Add("TXT001", VAS001)
        TextValdAs.Add("TXT002", VAS002)
        TextValdAs.Add("TXT003", VAS003)
        TextValdAs.Add("TXT004", VAS004)
        TextValdAs.Add("TXT005", VAS005)
        TextValdAs.Add("TXT006", VAS006)
        TextValdAs.Add("TXT007", VAS007)
        TextValdAs.Add("TXT008", VAS008)
        TextValdAs.Add("TXT009", VAS009)
        TextValdAs.Add("TXT010", VAS010)
        TextValdAs.Add("TXT011", VAS011)
        TextValdAs.Add("TXT012", VAS012)
        TextValdAs.Add("TXT013", VAS013)
        TextValdAs.Add("TXT014", VAS014)
        TextValdAs.Add("TXT015", VAS015)
        TextValdAs.Add("TXT016", VAS016)
        TextValdAs.Add("TXT017", VAS017)
        TextValdAs.Add("TXT018", VAS018)
        TextValdAs.Add("TXT019", VAS019)
        TextValdAs.Add("TXT020", VAS020)

        ' Only TXT boxes own a validation combo, so the name prefix test guards the TextValdAs
        ' lookup, while every box, including INT, DAT and BOL, gets the FieldLabelChanged handler.
        For Each mTextBox In TextFields
            If mTextBox.Name.IndexOf("TXT") = 0 Then
                mTextValdAs = TextValdAs(mTextBox.Name)
                ' The combo IDs are not in display order (0, 2, 3, 1, 5, 6); FillForm selects an
                ' item by its ID and Save stores the ID, so only the ID has to match the database
                ' value, not the position.
                mTextValdAs.Items.Add(New cComboItem("Κανένας έλεγχος", 0))
                mTextValdAs.Items.Add(New cComboItem("Διεύθυνση Email", 2))
                mTextValdAs.Items.Add(New cComboItem("Διεύθυνση Ιστοσελίδας", 3))
                mTextValdAs.Items.Add(New cComboItem("Α.Φ.Μ.", 1))
                mTextValdAs.Items.Add(New cComboItem("IBAN", 5))
                mTextValdAs.Items.Add(New cComboItem("Αριθμός τηλεφώνου", 6))
                ' Index 0 is "no check" with ID 0, the same default Save writes for fields that
                ' have no validation combo.
                mTextValdAs.SelectedIndex = 0
            End If
            AddHandler mTextBox.TextChanged, AddressOf FieldLabelChanged
        Next
        lblTextFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία κειμένου που θέλετε να συμπεριλάβετε. Γράψτε τις ετικέτες με τη σειρά που θέλετε να εμφανίζονται."
        lblDateFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία ημερομηνίας που θέλετε να συμπεριλάβετε. Γράψτε τις ετικέτες με τη σειρά που θέλετε να εμφανίζονται."
        lblBoolFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία ΝΑΙ/ΟΧΙ που θέλετε να συμπεριλάβετε. Γράψτε τις ετικέτες με τη σειρά που θέλετε να εμφανίζονται."
        lblCatalogFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία καταλόγων που θέλετε να συμπεριλάβετε. Γράψτε τις ετικέτες με τη σειρά που θέλετε να εμφανίζονται."
        lblFieldOrder.Text = "Εδώ μπορείτε να αλλάξετε τη σειρά εμφάνισης των πρόσθετων πεδίων. Επιλέξτε και κάνετε δεξί κλικ."
    End Sub

    ''' <summary>
    ''' Fills the unique-field combo and the order list from the loaded rows, then copies each row's
    ''' label, and for TXT fields also its required flag, length and validation type, into the box
    ''' whose Name equals the FieldName.
    ''' </summary>
    Private Sub FillForm()

        Dim mRow As DataRow = Nothing
        Dim mComboItem As cComboItem
        Dim mLVItem As ListViewItem = Nothing
        Dim mCheckBox As CheckBox
        Dim mNud As NumericUpDown
        Dim mTextBox As TextBox = Nothing
        Dim mValidateAs As ComboBox

        mValidateAs = Nothing
        mCheckBox = Nothing
        mNud = Nothing
        mComboItem = Nothing

        Exc = ""
        Try

            cboUniqueField.Items.Clear()
            ' The first entry carries a Nothing Tag; Save reads that Tag, so selecting it means no
            ' field is written with isUnique set.
            mComboItem = New cComboItem("Κανένα πεδίο - επιτρέπονται οι διπλοεγγραφές", 0)
            mComboItem.Tag = Nothing
            cboUniqueField.Items.Add(mComboItem)

            For Each mRow In dsGen.Tables("fields").Rows
                mComboItem = New cComboItem(mRow("Label"), 0)
                mComboItem.Tag = mRow("FieldName")
                cboUniqueField.Items.Add(mComboItem)
            Next

            For Each mRow In dsGen.Tables("fields").Rows
                ' Each list item keeps the FieldName in Tag; Save uses that Tag to pick the
                ' settings controls and parameter values, and uses the item text as the label.
                mLVItem = lstFieldsOrder.Items.Add(mRow("Label"))
                mLVItem.Tag = mRow("FieldName")

                For Each mTextBox In TextFields
                    If mTextBox.Name.Equals(mRow("FieldName")) Then
                        mTextBox.Text = mRow("Label")
                        ' Non-TXT fields only carry a label, so the search stops here without
                        ' touching the settings hashtables, which hold no entry for them.
                        If mTextBox.Name.IndexOf("TXT") <> 0 Then Exit For

                        mValidateAs = TextValdAs(mTextBox.Name)
                        mCheckBox = TextReq(mTextBox.Name)
                        mNud = TextLengths(mTextBox.Name)

                        ' Database values are assigned straight to the controls; a FieldLength
                        ' outside the spinner's Minimum/Maximum makes NumericUpDown throw, which
                        ' the surrounding Try turns into the error message below.
                        mCheckBox.Checked = mRow("isRequired")
                        mNud.Value = mRow("FieldLength")

                        ' Picks the validation item whose ID equals the stored ValidateAs; if none
                        ' matches, the combo keeps index 0 set in PopulateCollections.
                        For Each mComboItem In mValidateAs.Items
                            If mComboItem.ID = mRow("ValidateAs") Then
                                mValidateAs.SelectedItem = mComboItem
                                Exit For
                            End If
                        Next mComboItem
                        Exit For
                    End If

                Next mTextBox
            Next mRow

            ' A unique field is preselected only when exactly one row has isUnique=1; zero rows,
            ' or more than one, fall back to the "no field" entry.
            If dsGen.Tables("fields").Select("isUnique=1").Length = 1 Then
                For Each mComboItem In cboUniqueField.Items
                    If Not mComboItem.Tag Is Nothing AndAlso mComboItem.Tag.Equals(dsGen.Tables("fields").Select("isUnique=1")(0)("FieldName")) Then
                        cboUniqueField.SelectedItem = mComboItem
                        Exit For
                    End If
                Next
            Else
                cboUniqueField.SelectedIndex = 0
            End If

            If dsGen.Tables("fields").Select("FieldName='INT001'").Length = 1 Then
                INT001.Text = dsGen.Tables("fields").Select("FieldName='INT001'")(0)("Label")
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' isPopulating is cleared only when filling succeeded; after an error it stays True as
        ' Init set it.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MSGError)
        Else
            isPopulating = False
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then replaces the whole stored design for the current purpose with
    ''' the entries of lstFieldsOrder, numbering them by list position.
    ''' </summary>
    Public Sub Save()

        Dim mCheckBox As CheckBox
        Dim forMembers As New VistaDB.Provider.VistaDBParameter("@forMembers", VistaDB.VistaDBType.Bit, 1, 1)
        Dim FieldName As New VistaDB.Provider.VistaDBParameter("@FieldName", VistaDB.VistaDBType.NVarChar, 10, 1)
        Dim Label As New VistaDB.Provider.VistaDBParameter("@Label", VistaDB.VistaDBType.NText, 50, 1)
        Dim FieldLength As New VistaDB.Provider.VistaDBParameter("@FieldLength", VistaDB.VistaDBType.Int, 4, 1)
        Dim SourceTable As New VistaDB.Provider.VistaDBParameter("@SourceTable", VistaDB.VistaDBType.NVarChar, 30, 1)
        Dim IDField As New VistaDB.Provider.VistaDBParameter("@IDField", VistaDB.VistaDBType.NVarChar, 30, 1)
        Dim ValuesField As New VistaDB.Provider.VistaDBParameter("@ValuesField", VistaDB.VistaDBType.NVarChar, 30, 1)
        Dim isRequired As New VistaDB.Provider.VistaDBParameter("@isRequired", VistaDB.VistaDBType.Bit, 1, 1)
        Dim ValidateAs As New VistaDB.Provider.VistaDBParameter("@ValidateAs", VistaDB.VistaDBType.Int, 4, 1)
        Dim idOrder As New VistaDB.Provider.VistaDBParameter("@idOrder", VistaDB.VistaDBType.Int, 4, 1)
        Dim isUnique As New VistaDB.Provider.VistaDBParameter("@isUnique", VistaDB.VistaDBType.Bit, 1, 1)
        Dim mValidateAs As ComboBox
        Dim mLVItem As ListViewItem = Nothing
        Dim mnum As Integer
        Dim mNUD As NumericUpDown = Nothing
        Dim mUniqueTag As String = Nothing

        mnum = 0
        mCheckBox = Nothing
        mValidateAs = Nothing
        mNUD = Nothing

        If mIndexPurpose = IndexPurposes.Members Then
            If MsgBox("Πρόκειται να αποθηκεύσετε το σχέδιο πρόσθετων πεδίων του μητρώου μελών. Το υφιστάμενο σχέδιο (εάν υπάρχει) θα αντικατασταθεί με το νέο." & _
                      "Τα πεδία θα καταχωρηθούν όπως ορίστηκε στη σειρά εμφάνισης πεδίων." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να αποθηκεύσετε το σχέδιο πρόσθετων πεδίων του καταλόγου φίλων. Το υφιστάμενο σχέδιο (εάν υπάρχει) θα αντικατασταθεί με το νέο." & _
                      "Τα πεδία θα καταχωρηθούν όπως ορίστηκε στη σειρά εμφάνισης πεδίων." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        Exc = ""
        Try

            ' Reads the Tag of the chosen unique entry, which is Nothing for the first "no field"
            ' entry and a FieldName otherwise.
            mUniqueTag = CType(cboUniqueField.SelectedItem, cComboItem).Tag

            cmdSP.CommandText = "usp_CreatePersonsField"
            ' The parameters are added once per Save and removed in Finally, so repeated saves do
            ' not stack duplicate parameters on the shared cmdSP.
            cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {forMembers, FieldName, Label, SourceTable, IDField, ValuesField, isRequired, isUnique, FieldLength, ValidateAs, idOrder})

            Conn.Open()

            ' forMembers tells the stored procedure which set the rows belong to, and the matching
            ' table is emptied first, so fields removed from the list disappear from the saved
            ' design.
            If mIndexPurpose = IndexPurposes.Members Then
                forMembers.Value = 1
                cmdTXT.CommandText = "DELETE FROM MemberFields"
                cmdTXT.ExecuteNonQuery()
            Else
                forMembers.Value = 0
                cmdTXT.CommandText = "DELETE FROM FriendFields"
                cmdTXT.ExecuteNonQuery()
            End If

            For Each mLVItem In lstFieldsOrder.Items
                FieldName.Value = mLVItem.Tag
                Label.Value = mLVItem.Text
                ' The same parameter objects are reused for every item, so each value, isUnique
                ' included, is reset on every pass instead of keeping the previous item's value.
                isUnique.Value = 0
                If Not mUniqueTag Is Nothing AndAlso _
                   CStr(mLVItem.Tag).Equals(mUniqueTag) Then
                    isUnique.Value = 1
                End If

                ' INT001 is saved as a lookup field bound to LookupSupplierCategories (ID as key,
                ' Title as value) with fixed length 100, not required and no validation.
                If CStr(mLVItem.Tag).IndexOf("INT001") = 0 Then
                    SourceTable.Value = "LookupSupplierCategories"
                    IDField.Value = "ID"
                    ValuesField.Value = "Title"
                    isRequired.Value = 0
                    FieldLength.Value = 100
                    ValidateAs.Value = 0
                Else
                    SourceTable.Value = ""
                    IDField.Value = ""
                    ValuesField.Value = ""

                    ' TXT fields take required, length and validation from their own controls; DAT
                    ' and BOL fields get the same fixed defaults as INT001 with empty lookup
                    ' columns.
                    If CStr(mLVItem.Tag).IndexOf("TXT") = 0 Then

                        mCheckBox = TextReq(CStr(mLVItem.Tag))
                        mValidateAs = TextValdAs(CStr(mLVItem.Tag))
                        mNUD = TextLengths(CStr(mLVItem.Tag))
                        isRequired.Value = ToByte(mCheckBox.Checked)
                        FieldLength.Value = mNUD.Value
                        ValidateAs.Value = CType(mValidateAs.SelectedItem, cComboItem).ID
                    Else
                        isRequired.Value = 0
                        FieldLength.Value = 100
                        ValidateAs.Value = 0
                    End If

                End If

                ' Entries named INT002 or INT003 are not written and do not use up an order
                ' number, so idOrder stays continuous from 0; for the list TXT001, INT002, DAT001
                ' the saved rows get TXT001 = 0 and DAT001 = 1.
                If CStr(mLVItem.Tag).IndexOf("INT002") = -1 And CStr(mLVItem.Tag).IndexOf("INT003") = -1 Then
                    idOrder.Value = mnum
                    cmdSP.ExecuteNonQuery()
                    mnum += 1
                End If
            Next

            If mIndexPurpose = IndexPurposes.Members Then

                ' Compares the row count read by Init with the current list count to word the log
                ' entry; with 5 loaded and 7 listed it logs that 2 fields were added, and with
                ' equal counts it logs an empty note.
                If LoadedFields < lstFieldsOrder.Items.Count Then
                    LogUserAction(UserActions.UpdateMemberFields, "Προστέθηκαν " & lstFieldsOrder.Items.Count - LoadedFields & " πεδία", False)
                ElseIf LoadedFields > lstFieldsOrder.Items.Count Then
                    LogUserAction(UserActions.UpdateMemberFields, "Αφαιρέθηκαν " & LoadedFields - lstFieldsOrder.Items.Count & " πεδία", False)
                Else
                    LogUserAction(UserActions.UpdateMemberFields, "", False)
                End If

            Else

                If LoadedFields < lstFieldsOrder.Items.Count Then
                    LogUserAction(UserActions.UpdateFriendFields, "Προστέθηκαν " & lstFieldsOrder.Items.Count - LoadedFields & " πεδία", False)
                ElseIf LoadedFields > lstFieldsOrder.Items.Count Then
                    LogUserAction(UserActions.UpdateFriendFields, "Αφαιρέθηκαν " & LoadedFields - lstFieldsOrder.Items.Count & " πεδία", False)
                Else
                    LogUserAction(UserActions.UpdateFriendFields, "", False)
                End If

            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and on failure alike, so the connection is closed and cmdSP is left
            ' with no parameters for its next use.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Exc is empty only if every step in the Try completed; otherwise the error is logged and
        ' shown instead of the success message.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Η αποθήκευση του σχεδίου πρόσθετων πεδίων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Επιτυχία")
        End If

    End Sub

    ''' <summary>
    ''' Sets isPopulating, prepares the single-column order list, builds the control collections and
    ''' loads the saved design, then calls FillForm only if loading succeeded.
    ''' </summary>
    Private Sub Init()

        Exc = ""

        Try
            isPopulating = True
            lstFieldsOrder.Items.Clear()

            lstFieldsOrder.View = View.Details
            lstFieldsOrder.GridLines = True
            lstFieldsOrder.FullRowSelect = True
            lstFieldsOrder.MultiSelect = False
            lstFieldsOrder.HideSelection = False
            lstFieldsOrder.Columns.Add("Πεδίο", 550, HorizontalAlignment.Left)

            ' PopulateCollections must run before FillForm, because FillForm locates the boxes and
            ' their settings controls through TextFields and the hashtables built there.
            PopulateCollections()
            ClearDataset()
            If mIndexPurpose = IndexPurposes.Members Then
                ' Rows come back sorted by idOrder, so FillForm adds them to lstFieldsOrder in
                ' their saved display order.
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,isRequired,FieldLength,ValidateAs,isUnique,idOrder FROM MemberFields ORDER BY idOrder"
            Else
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,isRequired,FieldLength,ValidateAs,isUnique,idOrder FROM FriendFields ORDER BY idOrder"
            End If

            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "fields")
            ' LoadedFields keeps the number of rows read here as the baseline Save uses to log how
            ' many fields were added or removed.
            LoadedFields = dsGen.Tables("fields").Rows.Count

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            FillForm()
        End If

    End Sub
#End Region
End Class
