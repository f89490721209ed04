' Lets the user design a receipt template: which member or friend fields appear and in what order,
' up to 16 money fields each tied to a budget drawing code, and optional free text, date and
' yes/no fields. Init builds the lists, the money grid and the budget combo from
' usp_GetReceiptLookups. LoadTemplate fills them from a stored template, and Save validates
' through FieldsValid, writes the header and then deletes and reinserts the template's field rows.
' All database work goes through the shared cmdSP, cmdTXT, adGen, dsGen and Conn objects, so every
' method that queries clears the command parameters and closes the connection in its Finally
' block. The isPopulating flag keeps the target radio buttons from reloading fields while code
' sets them.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmReceptDesigner
    ''' <summary>
    ''' Either CreateNew or Edit. It chooses the window title on load and the confirmation text in
    ''' Save, and becomes Edit after a successful save or a load.
    ''' </summary>
    Private mFormState As myMod.FormStates
    Private mIdTemplate As Integer
    Private tblAmountFields As DataTable
    ''' <summary>
    ''' Lookup rows of the selectable member or friend fields, plus the fixed fields prepended in
    ''' code. Clear rebuilds the left list from it, so it must be filled before Clear runs.
    ''' </summary>
    Private tblMemberFields As DataTable
    ''' <summary>
    ''' Budget drawing codes from the second lookup table. They feed the combo items in Init and are
    ''' used to rebuild the displayed code text in LoadTemplate.
    ''' </summary>
    Private tblBudgetCodes As DataTable
    Private DSMoneyFields As dsTemplateMoneyFields
    ''' <summary>
    ''' The tblMoneyFields table of DSMoneyFields, holding the 16 AMT rows bound to grdMoneyFields.
    ''' Grid edits land here, and Save reads from here.
    ''' </summary>
    Private MoneyFields As DataTable
    ''' <summary>
    ''' Combo created in code and parented to the grid. It floats over the budget cell while that
    ''' cell is edited and is hidden again when editing ends.
    ''' </summary>
    Private cboCodes As ComboBox
    ''' <summary>
    ''' Value of the numeric cell captured when editing begins. It is used to undo an edit that
    ''' leaves the cell empty or non-numeric.
    ''' </summary>
    Private PrevValue As Object = Nothing
    ''' <summary>
    ''' Records which of the two lists last got focus; the context menu uses it to decide which
    ''' commands apply.
    ''' </summary>
    Private ListActive As UserListActive
    ''' <summary>
    ''' Eleven free-field text boxes: five text, three date and three yes/no. Each box's Name is
    ''' stored as the FieldName of its receipt field and is matched back by name on load.
    ''' </summary>
    Private TextFields As List(Of TextBox)
    ''' <summary>
    ''' Keyed by text box name, only for the TXT boxes, and maps to the NumericUpDown that holds the
    ''' field length. DAT and BOL names have no entry, which is why callers check the TXT prefix
    ''' first.
    ''' </summary>
    Private TextLengths As Hashtable
    ''' <summary>
    ''' Same keys as TextLengths, mapping to the CheckBox that marks the text field as required.
    ''' </summary>
    Private TextReq As Hashtable
    ''' <summary>
    ''' True while the form sets the target radio buttons in code, so their CheckedChanged handlers
    ''' skip reloading the member fields.
    ''' </summary>
    Private isPopulating As Boolean

    ''' <summary>
    ''' Stores the mode and id before InitializeComponent; they are only read later, in Load.
    ''' </summary>
    Public Sub New(ByVal FormState As myMod.FormStates, Optional ByVal IdTemplate As Integer = 0)
        mFormState = FormState
        mIdTemplate = IdTemplate

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Values of ListActive; None is the state before either list has had focus.
    ''' </summary>
    Private Enum UserListActive
        None
        AvailFields
        UsedFields
    End Enum

    Private Sub frmReceptDesigner_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Registers this form as the globally active one and refreshes button states on each
        ' activation.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmReceptDesigner_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form from the shared registry and clears the global reference, so code
        ' elsewhere no longer points at a closed instance.
        RemoveForm("fReceptDesigner")
        Deactivating()
        fReceptDesigner = Nothing
    End Sub

    Private Sub frmReceptDesigner_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+N and Ctrl+S act only when the matching main-window button is enabled, so the
        ' shortcuts follow the same rules as the toolbar.
        If e.Control AndAlso e.KeyCode = Keys.N Then 'Try To create new
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then 'Try to save
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmReceptDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Init must run before LoadTemplate, because LoadTemplate calls Clear, which reads the
        ' tblMemberFields and MoneyFields that Init builds.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fReceptDesigner", Nothing, Nothing)
        Call Init()
        If mFormState = FormStates.CreateNew Then
            Text = "Σχεδίαση υποδείγματος απόδειξης είσπραξης (Νέο υπόδειγμα)"
        Else
            Text = "Σχεδίαση υποδείγματος απόδειξης είσπραξης (Επεξεργασία)"
            LoadTemplate(mIdTemplate)
        End If
    End Sub

    ''' <summary>
    ''' Refetches the field lookup for the currently checked target and rebuilds tblMemberFields and
    ''' the left list. It empties both lists, so any fields already chosen for the receipt are
    ''' dropped on a target switch.
    ''' </summary>
    Private Sub ReLoadMemberFields()
        Dim row As DataRow = Nothing
        Dim item As ListViewItem = Nothing

        Dim pForMembers As New VistaDBParameter("@forMembers", VistaDBType.Bit, 1, 1)
        Exc = ""

        Try
            lstMemberFields.Items.Clear()
            lstUsedFields.Items.Clear()

            ClearDataset()

            ' The Bit parameter gets a byte from the checked state; with friends checked, it
            ' requests the friend field set.
            pForMembers.Value = ToByte(rdoMembers.Checked)
            cmdSP.Parameters.Add(pForMembers)

            cmdSP.CommandText = "usp_GetReceiptLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' Only the first result table is used here; the second is renamed, but tblBudgetCodes
            ' is not reassigned and keeps the table taken in Init.
            adGen.Fill(dsGen)

            dsGen.Tables(0).TableName = "MemberFields"
            dsGen.Tables(1).TableName = "codes"

            tblMemberFields = dsGen.Tables("MemberFields")

            ' Each fixed field is inserted at index 0, so the last one inserted ends up first. The
            ' final order is idMember, isActive, isHonMember (members only), FirstName, LastName,
            ' MotherName, FatherName, DateInsert, Comments, Phone, Address, Email, then the rows
            ' from the lookup.
            row = tblMemberFields.NewRow
            row("FieldName") = "Email"
            row("Label") = "Email"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Address"
            row("Label") = "Διεύθυνση"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Phone"
            ' The new row is not yet in the table, so Select sees only lookup rows. When the
            ' lookup returns exactly one Phone row, its label is reused; otherwise a fixed label
            ' is used.
            If tblMemberFields.Select("FieldName='Phone'").Length = 1 Then
                row("Label") = tblMemberFields.Select("FieldName='Phone'")(0)("Label")
            Else
                row("Label") = "Τηλέφωνο"
            End If
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Comments"
            row("Label") = "Παρατηρήσεις"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "DateInsert"
            row("Label") = "Ημερ. εγγραφής"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "FatherName"
            row("Label") = "Όνομα πατέρα"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "MotherName"
            row("Label") = "Όνομα μητέρας"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "LastName"
            row("Label") = "Επώνυμο"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "FirstName"
            row("Label") = "Όνομα"
            tblMemberFields.Rows.InsertAt(row, 0)

            ' Only member targets get this field.
            If rdoMembers.Checked Then
                row = tblMemberFields.NewRow
                row("FieldName") = "isHonMember"
                row("Label") = "Επίτιμο μέλος"
                tblMemberFields.Rows.InsertAt(row, 0)
            End If

            row = tblMemberFields.NewRow
            row("FieldName") = "isActive"
            row("Label") = "Ενεργό"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "idMember"
            row("Label") = "A/A"
            tblMemberFields.Rows.InsertAt(row, 0)

            ' The visible text is the label, while the Tag carries FieldName, which Save writes to
            ' ReceiptMemberFields and LoadTemplate matches on.
            For Each row In tblMemberFields.Rows
                item = lstMemberFields.Items.Add(row("Label"))
                item.Tag = row("FieldName")
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try

        ' The error is reported only after the connection has been closed in Finally.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' One-time setup called from Load. It configures the two lists and the grid, builds the
    ''' sixteen money rows and the budget combo, fetches the member lookup and fills the left list.
    ''' Any failure is logged and shown, and Clear runs only when nothing failed.
    ''' </summary>
    Private Sub Init()
        Dim row As DataRow = Nothing
        Dim i As Integer = 0
        Dim Item As cComboItem = Nothing
        Dim item2 As ListViewItem = Nothing
        Dim pForMembers As New VistaDBParameter("@forMembers", VistaDBType.Bit, 1, 1)
        Exc = ""

        lstMemberFields.View = View.Details
        lstMemberFields.GridLines = True
        lstMemberFields.FullRowSelect = True
        lstMemberFields.MultiSelect = False
        lstMemberFields.HideSelection = False

        lstUsedFields.View = View.Details
        lstUsedFields.GridLines = True
        lstUsedFields.FullRowSelect = True
        lstUsedFields.MultiSelect = False
        lstUsedFields.HideSelection = False

        lstMemberFields.Columns.Add("Ονομασία πεδίου", 300, HorizontalAlignment.Left)
        lstUsedFields.Columns.Add("Ονομασία πεδίου", 300, HorizontalAlignment.Left)

        lblMembersInfo.Text = "Εδώ ορίζετε ποια πεδία από τον κατάλογο μελών θα συμπεριληφθούν στην απόδειξη είσπραξης." & _
            " Επιλέξτε τα πεδία που θέλετε να προσθέσετε στο αριστερό πάνελ, κάνετε δεξί κλικ και επιλέξτε Προσθήκη στην απόδειξη."

        lblAmountFields.Text = "Εδώ ορίζετε ποια πεδία για χρηματικά ποσά θα χρησιμοποιούνται στην απόδειξη είσπραξης." & _
               " Κάθε πεδίο θα πρέπει να αντιστοιχησθεί με ένα κεφάλαιο προϋπολογισμού."

        lblTextFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία κειμένου που θέλετε να συμπεριλάβετε στην απόδειξη είσπραξης."

        lblDateFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία ημερομηνίας που θέλετε να συμπεριλάβετε στην απόδειξη είσπραξης."

        lblBoolFields.Text = "Εδώ ορίζετε πρόσθετα ελεύθερα πεδία ΝΑΙ/ΟΧΙ που θέλετε να συμπεριλάβετε στην απόδειξη είσπραξης."

        Try
            ' Set before rdoMembers is checked below, so its CheckedChanged handler does not run
            ' ReLoadMemberFields and query a second time.
            isPopulating = True
            'Textfield populator
            TextFields = New List(Of TextBox)
            TextLengths = New Hashtable
            TextReq = New Hashtable
            cboCodes = New System.Windows.Forms.ComboBox
            cboCodes.Visible = False
            cboCodes.MaxDropDownItems = 8
            TextFields.Add(TXT001)
            TextFields.Add(TXT002)
            TextFields.Add(TXT003)
            TextFields.Add(TXT004)
            TextFields.Add(TXT005)

            TextFields.Add(DAT001)
            TextFields.Add(DAT002)
            TextFields.Add(DAT003)

            TextFields.Add(BOL001)
            TextFields.Add(BOL002)
            TextFields.Add(BOL003)

            TextLengths.Add("TXT001", FL001)
            TextLengths.Add("TXT002", FL002)
            TextLengths.Add("TXT003", FL003)
            TextLengths.Add("TXT004", FL004)
            TextLengths.Add("TXT005", FL005)

            TextReq.Add("TXT001", REQTXT001)
            TextReq.Add("TXT002", REQTXT002)
            TextReq.Add("TXT003", REQTXT003)
            TextReq.Add("TXT004", REQTXT004)
            TextReq.Add("TXT005", REQTXT005)

            DSMoneyFields = New dsTemplateMoneyFields
            MoneyFields = DSMoneyFields.Tables("tblMoneyFields")

            ' Builds fixed field names for 1 to 16. Str(7) gives " 7", Trim makes "7" and PadLeft
            ' makes "007", so the name is "AMT007"; 16 gives "AMT016".
            For i = 1 To 16
                row = MoneyFields.NewRow
                row("FieldName") = "AMT" & Trim(Str(i)).PadLeft(3, "0"c)
                row("Label") = ""
                MoneyFields.Rows.Add(row)
            Next

            grdMoneyFields.DataSource = MoneyFields
            grdMoneyFields.RowHeadersVisible = True
            grdMoneyFields.RowHeadersWidth = 100
            grdMoneyFields.Columns("Label").HeaderText = "Αιτιολογία"
            grdMoneyFields.Columns("BudgetDrawingCode").HeaderText = "Κεφάλαιο προϋπολογισμού"
            grdMoneyFields.Columns("InitValue").HeaderText = "Αρχική τιμή"
            grdMoneyFields.Columns("AllowChange").HeaderText = "Επιτρέπεται η μεταβολή"

            ' The id columns stay in the row for Save and LoadTemplate but are hidden from the
            ' user.
            grdMoneyFields.Columns("FieldName").Visible = False
            grdMoneyFields.Columns("idDrawingBudget").Visible = False
            grdMoneyFields.Columns("idIncomeType").Visible = False

            grdMoneyFields.Columns("Label").Width = 250
            grdMoneyFields.Columns("BudgetDrawingCode").Width = 280
            grdMoneyFields.Columns("InitValue").Width = 80
            grdMoneyFields.Columns("AllowChange").Width = 100
            grdMoneyFields.Columns("InitValue").DefaultCellStyle.Format = "C"

            ' Checked before the query so that the lookup below asks for member fields.
            rdoMembers.Checked = True

            ClearDataset()

            pForMembers.Value = ToByte(rdoMembers.Checked)
            cmdSP.Parameters.Add(pForMembers)

            cmdSP.CommandText = "usp_GetReceiptLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)

            dsGen.Tables(0).TableName = "MemberFields"
            dsGen.Tables(1).TableName = "codes"

            tblMemberFields = dsGen.Tables("MemberFields")
            tblBudgetCodes = dsGen.Tables("codes")

            ' The empty item with ID 0 lets the user clear a row's budget code, which Save then
            ' treats as unused.
            cboCodes.Items.Add(New cComboItem("", 0))
            For Each row In tblBudgetCodes.Rows
                ' The text joins code, title and income type in the same format LoadTemplate
                ' rebuilds, so a loaded row shows the same text as one picked from the combo. ID
                ' carries idDrawingBudget and Tag carries idIncomeType.
                Item = New cComboItem(CStr(row("BudgetCode") & ": " & row("BudgetTitle") & " / " & row("IncomeType")), CInt(row("idDrawingBudget")))
                Item.Tag = row("idIncomeType")
                cboCodes.Items.Add(Item)
            Next

            ' Adding the combo to the grid's controls makes its location relative to the grid,
            ' matching the cell rectangles used in CellBeginEdit.
            grdMoneyFields.Controls.Add(cboCodes)

            ' Same fixed fields and the same reverse insertion order as in ReLoadMemberFields.
            row = tblMemberFields.NewRow
            row("FieldName") = "Email"
            row("Label") = "Email"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Address"
            row("Label") = "Διεύθυνση"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Phone"
            If tblMemberFields.Select("FieldName='Phone'").Length = 1 Then
                row("Label") = tblMemberFields.Select("FieldName='Phone'")(0)("Label")
            Else
                row("Label") = "Τηλέφωνο"
            End If
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "Comments"
            row("Label") = "Παρατηρήσεις"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "DateInsert"
            row("Label") = "Ημερ. εγγραφής"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "FatherName"
            row("Label") = "Όνομα πατέρα"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "MotherName"
            row("Label") = "Όνομα μητέρας"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "LastName"
            row("Label") = "Επώνυμο"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "FirstName"
            row("Label") = "Όνομα"
            tblMemberFields.Rows.InsertAt(row, 0)

            If rdoMembers.Checked Then
                row = tblMemberFields.NewRow
                row("FieldName") = "isHonMember"
                row("Label") = "Επίτιμο μέλος"
                tblMemberFields.Rows.InsertAt(row, 0)
            End If

            row = tblMemberFields.NewRow
            row("FieldName") = "isActive"
            row("Label") = "Ενεργό"
            tblMemberFields.Rows.InsertAt(row, 0)

            row = tblMemberFields.NewRow
            row("FieldName") = "idMember"
            row("Label") = "A/A"
            tblMemberFields.Rows.InsertAt(row, 0)

            For Each row In tblMemberFields.Rows
                item2 = lstMemberFields.Items.Add(row("Label"))
                item2.Tag = row("FieldName")
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Resets every input to its default and fills the left list from tblMemberFields.
            Clear()
        End If
        isPopulating = False
    End Sub


    Private Function FieldsValid() As Boolean
        FieldsValid = True
        Dim TotalErrors As String = ""
        Dim MissingAmount As Boolean = False
        Dim MissingBudget As Boolean = False
        Dim row As DataGridViewRow = Nothing
        Dim intError As Integer = 0

        tbDesigner.Focus()

        If Trim(txtMainTitle.Text).Length = 0 Then
            FieldsValid = False
            intError += 1
            TotalErrors += CStr(intError) & ". Ο τίτλος του υποδείγματος είναι κενός." & vbCrLf
        End If

        If Not (rdoMembers.Checked Or rdoFriends.Checked) Then
            FieldsValid = False
            intError += 1
            TotalErrors += CStr(intError) & ". Δεν έχετε επιλέξει τον προορισμό της απόδειξης είσπραξης." & vbCrLf
        End If

        If lstUsedFields.Items.Count = 0 Then
            FieldsValid = False
            intError += 1
            TotalErrors += CStr(intError) & ". Δεν έχετε περιλάβει κανένα στοιχείο μέλους." & vbCrLf
        End If

        ' First pass: money fields count as defined when any row has a nonblank label or a budget
        ' id above zero. If no row does, the form reports that no money field was set.
        For Each row In grdMoneyFields.Rows
            If (row.Cells("Label").Value IsNot DBNull.Value AndAlso Trim(CStr(row.Cells("Label").Value)).Length > 0) Or CInt(row.Cells("idDrawingBudget").Value) > 0 Then
                MissingBudget = True
                Exit For
            End If
        Next

        If MissingBudget Then
            ' Second pass, over rows with a label: a missing budget (id 0) or a negative initial
            ' value marks the set invalid. Rows with a budget but no label pass here, and Save
            ' does not write them.
            For Each row In grdMoneyFields.Rows
                If row.Cells("Label").Value IsNot DBNull.Value AndAlso Trim(CStr(row.Cells("Label").Value)).Length > 0 Then
                    If CInt(row.Cells("idDrawingBudget").Value) = 0 Then
                        MissingAmount = True
                    Else
                        If CDec(row.Cells("InitValue").Value) < 0 Then
                            MissingAmount = True
                        End If
                    End If
                End If
            Next
            If MissingAmount Then
                FieldsValid = False
                intError += 1
                TotalErrors += CStr(intError) & ". Ένα ή περισσότερα πεδία χρηματικών ποσών δεν έχει κεφάλαιο προϋπολογισμού ή έχει αρνητικό ποσό." & vbCrLf
            End If
        Else
            FieldsValid = False
            intError += 1
            TotalErrors += CStr(intError) & ". Δεν έχετε ορίσει κανένα πεδίο χρηματικού ποσού." & vbCrLf
        End If

        If Not FieldsValid Then
            MsgBox("Η αποθήκευση του υποδείγματος απόδειξης είσπραξης ακυρώθηκε επειδή " & vbCrLf & TotalErrors, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

    End Function

    ''' <summary>
    ''' Validates and asks for confirmation, then writes the template header through
    ''' usp_SaveReceipTemplate. When that returns a positive id, it replaces the template's member
    ''' fields and receipt fields by deleting and reinserting them.
    ''' </summary>
    Public Sub Save()
        If Not FieldsValid() Then Exit Sub
        If mFormState = myMod.FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο υπόδειγμα απόδειξης είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να ενημερώσετε τις παραμέτρους και τα στοιχεία του επιλεγμένου υποδείγματος απόδειξης είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        'Save code start here

        Dim row As DataRow = Nothing
        Dim i As Integer = 0
        Dim item As ListViewItem = Nothing


        Dim pidTemplate As New VistaDBParameter("@idTemplate", VistaDBType.Int, 4, 1)
        Dim pMainTitle As New VistaDBParameter("@MainTitle", VistaDBType.NVarChar, 100, 1)
        Dim pSubTitle As New VistaDBParameter("@SubTitle", VistaDBType.NVarChar, 100, 1)
        Dim pDescr As New VistaDBParameter("@Descr", VistaDBType.NVarChar, 400, 1)
        Dim pSumLabel As New VistaDBParameter("@SumLabel", VistaDBType.NVarChar, 50, 1)
        Dim pDateLabel As New VistaDBParameter("@DateLabel", VistaDBType.NVarChar, 50, 1)
        Dim pisActive As New VistaDBParameter("@isActive", VistaDBType.Bit, 1, 1)
        Dim pForMembers As New VistaDBParameter("@forMembers", VistaDBType.Bit, 1, 1)
        Dim pResetNums As New VistaDBParameter("@resetNums", VistaDBType.Bit, 1, 1)
        Dim pstartNumber As New VistaDBParameter("@startNumber", VistaDBType.Int, 4, 1)

        ' Receipt field names are short fixed names such as AMT001 or TXT003. pMemberFieldName
        ' uses the same parameter name, but on a different command.
        Dim pFieldName As New VistaDBParameter("@FieldName", VistaDBType.NChar, 10, 1)
        Dim pLabel As New VistaDBParameter("@Label", VistaDBType.NVarChar, 50, 1)
        Dim pDefaultValue As New VistaDBParameter("@defaultValue", VistaDBType.Decimal)
        Dim pFieldLength As New VistaDBParameter("@fieldLength", VistaDBType.Int, 4, 1)
        Dim pidDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim pidIncomeType As New VistaDBParameter("@idIncomeType", VistaDBType.Int, 4, 1)

        Dim pAllowChange As New VistaDBParameter("@allowChange", VistaDBType.Bit, 1, 1)
        Dim pisRequired As New VistaDBParameter("@isRequired", VistaDBType.Bit, 1, 1)

        Dim pMemberFieldName As New VistaDBParameter("@FieldName", VistaDBType.NVarChar, 50, 1)

        Dim idTemplate As Integer = 0

        item = Nothing
        row = Nothing

        Dim orderno As Integer = 0
        Dim txt As TextBox = Nothing
        Exc = ""

        Try
            'Save the template record
            cmdSP.CommandText = "usp_SaveReceipTemplate"

            pidTemplate.Value = mIdTemplate
            pMainTitle.Value = Trim(txtMainTitle.Text)
            pSubTitle.Value = Trim(txtSubTitle.Text)
            pDescr.Value = Trim(txtDescr.Text)
            pSumLabel.Value = Trim(txtSumLabel.Text)
            ' A DEFAULT tag means the organization city is shown, so an empty label is stored.
            ' LoadTemplate turns an empty label back into the city with the DEFAULT tag.
            If txtDateLabel.Tag = "DEFAULT" Then
                pDateLabel.Value = ""
            Else
                pDateLabel.Value = Trim(txtDateLabel.Text)
            End If
            pisActive.Value = ToByte(chkIsActive.Checked)
            pForMembers.Value = ToByte(rdoMembers.Checked)
            pResetNums.Value = ToByte(chkResetNumbering.Checked)
            pstartNumber.Value = StartNumber.Value


            cmdSP.Parameters.AddRange(New VistaDBParameter() {pidTemplate, pMainTitle, pSubTitle, pDescr, pSumLabel, _
                pDateLabel, pisActive, pForMembers, pResetNums, pstartNumber})

            ' The culture is switched for the database work and switched back by GreekCulture
            ' after the Try block, whether or not it failed.
            USCulture()
            Conn.Open()

            ' The scalar result is taken as the template id; a value that is not positive skips
            ' all the field writes below.
            idTemplate = CInt(cmdSP.ExecuteScalar)

            If idTemplate > 0 Then
                'Delete member fields, if any, and reinsert them
                cmdTXT.CommandText = "DELETE FROM ReceiptMemberFields WHERE idTemplate=" & idTemplate
                ' Member fields are replaced wholesale. idTemplate is an Integer, so concatenating
                ' it yields a plain number in the SQL, while FieldName goes in as a parameter.
                cmdTXT.ExecuteNonQuery()

                cmdTXT.Parameters.Clear()
                cmdTXT.Parameters.Add(pMemberFieldName)
                For Each item In lstUsedFields.Items
                    ' idOrder follows the order of lstUsedFields starting at 0, so the order set
                    ' with MoveUp and MoveDown is what gets stored.
                    cmdTXT.CommandText = "INSERT INTO ReceiptMemberFields (idTemplate,FieldName,idOrder) VALUES (" & idTemplate & ",@FieldName," & orderno & ")"
                    pMemberFieldName.Value = item.Tag
                    cmdTXT.ExecuteNonQuery()
                    orderno += 1
                Next
                cmdTXT.Parameters.Clear()

                'Delete receipt fields, if any, and reinsert them
                cmdSP.Parameters.Clear()

                cmdTXT.CommandText = "DELETE FROM ReceiptFields WHERE idTemplate=" & idTemplate
                cmdTXT.ExecuteNonQuery()

                ' Clears nothing by itself: the header parameters were removed just above, so
                ' cmdSP can now take the field parameter set.
                pidTemplate.Value = idTemplate
                ' These starting values stay in place for every money row, since money rows are
                ' written before any text field changes them: length 0 and required 1.
                pFieldLength.Value = 0
                pisRequired.Value = 1

                ' The same parameter objects are reused for each ExecuteNonQuery, so each row only
                ' overwrites their values.
                cmdSP.Parameters.AddRange(New VistaDBParameter() {pidTemplate, pFieldName, pLabel, pDefaultValue, pAllowChange, pFieldLength, _
                                                                  pisRequired, pidDrawingBudget, pidIncomeType})
                cmdSP.CommandText = "usp_CreateReceipField"

                For Each row In MoneyFields.Rows
                    ' Only rows with a nonblank label and a budget id above zero are written; for
                    ' example, a labelled row left on the empty combo item (id 0) is skipped.
                    If row("Label") IsNot DBNull.Value AndAlso (Trim(CStr(row("Label"))).Length > 0 And _
                            CInt(row("idDrawingBudget")) > 0) Then

                        pFieldName.Value = CStr(row("FieldName"))
                        pLabel.Value = Trim(CStr(row("Label")))
                        pDefaultValue.Value = CDec(row("InitValue"))
                        pAllowChange.Value = ToByte(CBool(row("AllowChange")))
                        pidDrawingBudget.Value = CInt(row("idDrawingBudget"))
                        pidIncomeType.Value = CInt(row("idIncomeType"))
                        cmdSP.ExecuteNonQuery()
                    End If
                Next

                ' Free fields are written only when their label box is not blank. FieldName equals
                ' the box name and the budget id is 0, which is how LoadTemplate tells them apart
                ' from money fields.
                For Each txt In TextFields
                    If Trim(txt.Text).Length > 0 Then
                        pFieldName.Value = txt.Name
                        pLabel.Value = Trim(txt.Text)
                        pDefaultValue.Value = 0
                        pAllowChange.Value = 0
                        pidDrawingBudget.Value = 0

                        ' Only TXT names have entries in TextLengths and TextReq; date and yes/no
                        ' fields get length 0 and are not required.
                        If txt.Name.IndexOf("TXT") = 0 Then
                            pFieldLength.Value = CType(TextLengths.Item(txt.Name), NumericUpDown).Value
                            pisRequired.Value = ToByte(CType(TextReq.Item(txt.Name), CheckBox).Checked)
                        Else
                            pFieldLength.Value = 0
                            pisRequired.Value = 0
                        End If

                        cmdSP.ExecuteNonQuery()

                    End If
                Next

                ' mIdTemplate is 0 only when saving a template that was never loaded or saved.
                If mIdTemplate = 0 Then
                    LogUserAction(UserActions.CreateReceiptTemplate, idTemplate & ", " & Trim(txtMainTitle.Text) & " " & Trim(txtSubTitle.Text), False)
                Else
                    LogUserAction(UserActions.ModifyReceiptTemplate, idTemplate & ", " & Trim(txtMainTitle.Text) & " " & Trim(txtSubTitle.Text), False)
                End If
                ' Adopting the returned id and Edit mode means the next Save updates this template
                ' and logs a modification.
                mIdTemplate = idTemplate
                mFormState = FormStates.Edit
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Both shared commands are cleared and the connection closed on every path.
            cmdSP.Parameters.Clear()
            cmdTXT.Parameters.Clear()
            Conn.Close()
        End Try


        GreekCulture()

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Runs only on success, refreshing the templates list form if it is open.
            If Not fReceipTemplates Is Nothing Then fReceipTemplates.LoadTemplates()
            If Exc.Length = 0 Then
                MsgBox("Το υπόδειγμα απόδειξης είσπραξης αποθηκεύτηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the form, then fills it from the three result tables of usp_GetReceipTemplate: the
    ''' header, the saved member field names and the saved receipt fields. Saved member fields move
    ''' from the left list to the right one. Receipt fields with a budget id go back to their AMT
    ''' row, and the rest go to the text box of the same name; the target group is then disabled.
    ''' </summary>
    Public Sub LoadTemplate(ByVal IdTemplate As Integer)
        Dim pidTemplate As New VistaDBParameter("@idTemplate", VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing
        Dim rowField() As DataRow = Nothing
        Dim pItem As ListViewItem = Nothing
        Dim uItem As ListViewItem = Nothing
        Dim txt As TextBox = Nothing
        Dim NumeUp As NumericUpDown = Nothing
        Dim chk As CheckBox = Nothing
        Dim cRow As DataRow = Nothing
        Exc = ""

        Clear()

        ' Set before the query, so a later Save targets this id even if loading stops partway.
        mFormState = FormStates.Edit
        mIdTemplate = IdTemplate

        Me.Text = "Σχεδίαση υποδείγματος απόδειξης είσπραξης (Επεξεργασία)"

        Try
            ' Keeps the radio buttons' handlers from reloading fields while the header is applied.
            isPopulating = True

            ClearDataset()

            pidTemplate.Value = mIdTemplate

            cmdSP.CommandText = "usp_GetReceipTemplate"
            cmdSP.Parameters.Add(pidTemplate)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)

            dsGen.Tables(0).TableName = "template"
            dsGen.Tables(1).TableName = "memfields"
            dsGen.Tables(2).TableName = "receiptfields"

            ' The first header row is taken; a template id with no row throws here and is reported
            ' by the Catch.
            row = dsGen.Tables("template").Rows(0)

            txtMainTitle.Text = CStr(row("MainTitle"))
            txtSubTitle.Text = CStr(row("SubTitle"))

            If CBool(row("forMembers")) Then
                rdoMembers.Checked = True
            Else
                ' Because isPopulating is set, checking rdoFriends does not reload fields, so the
                ' reload is done explicitly below.
                rdoFriends.Checked = True
                ' Clear left the member fields in the left list, so the friend fields are fetched
                ' before the saved ones are matched; the template's tables are put back after.
                cmdSP.Parameters.Clear()
                ' ReLoadMemberFields adds its own @forMembers to the shared cmdSP, which still
                ' held @idTemplate, so the parameters are cleared first.
                ReLoadMemberFields()
                dsGen = row.Table.DataSet
            End If

            If rdoMembers.Checked Then
                tbMember.Text = "2. Στοιχεία μέλους"
            Else
                tbMember.Text = "2. Στοιχεία φίλου"
            End If

            txtDescr.Text = CStr(row("Descr"))
            StartNumber.Value = CDec(row("startNumber"))

            ' The start number and the reset option stay editable only when UsedBy equals 0.
            StartNumber.Enabled = row("UsedBy") = 0
            chkResetNumbering.Enabled = row("UsedBy") = 0

            ' An empty stored label maps to the city with the DEFAULT tag, mirroring what Save
            ' stores.
            If CStr(row("DateLabel")).Length = 0 Then
                txtDateLabel.Text = Organization.City
                txtDateLabel.Enabled = False
                txtDateLabel.Tag = "DEFAULT"
            Else
                txtDateLabel.Text = CStr(row("DateLabel"))
                txtDateLabel.Enabled = True
                txtDateLabel.Tag = "CUSTOM"
            End If

            txtSumLabel.Text = CStr(row("SumaryLabel"))

            lblGroup.Text = CStr(row("idGroup"))
            chkIsActive.Checked = CBool(row("isActive"))
            chkResetNumbering.Checked = CBool(row("resetNums"))

            'Update the lists
            'First the member fields
            For Each row In dsGen.Tables("memfields").Rows

                ' Matches each saved FieldName against the Tag of the items still in the left
                ' list. Exit For is needed because the matched item is removed from the collection
                ' being enumerated. Saved names missing from the current lookup are skipped
                ' without notice.
                For Each pItem In lstMemberFields.Items
                    If CStr(pItem.Tag).Equals(CStr(row("FieldName"))) Then
                        'Remove from left list and add to the right one
                        uItem = New ListViewItem(pItem.Text)
                        uItem.Tag = pItem.Tag
                        lstUsedFields.Items.Add(uItem)
                        lstMemberFields.Items.Remove(pItem)
                        Exit For
                    End If
                Next

            Next

            'Then the non-member fields
            For Each row In dsGen.Tables("receiptfields").Rows
                ' A budget id above zero marks a money field, since Save writes free fields with
                ' 0.
                If row("idDrawingBudget") > 0 Then
                    ' Filters on the name, e.g. "FieldName='AMT003'", which matches the single
                    ' fixed row of that name.
                    rowField = MoneyFields.Select("FieldName='" & row("FieldName") & "'")
                    If rowField.Length = 1 Then
                        rowField(0)("Label") = row("Label")
                        ' The code text is rebuilt from the lookup using both ids. If no lookup
                        ' row matches, indexing (0) throws and the load stops in the Catch.
                        cRow = tblBudgetCodes.Select("idDrawingBudget=" & row("idDrawingBudget") & " AND idIncomeType=" & row("idIncomeType"))(0)
                        rowField(0)("BudgetDrawingCode") = cRow("BudgetCode") & ": " & cRow("BudgetTitle") & " / " & cRow("IncomeType")
                        rowField(0)("InitValue") = row("defaultValue")
                        rowField(0)("AllowChange") = row("allowValueChange")
                        rowField(0)("idDrawingBudget") = row("idDrawingBudget")
                        rowField(0)("idIncomeType") = row("idIncomeType")

                    End If
                Else
                    For Each txt In TextFields
                        If txt.Name.Equals(CStr(row("FieldName"))) Then
                            txt.Text = CStr(row("Label"))
                            ' Only TXT fields carry length and required flags; their controls come
                            ' from the tables built in Init.
                            If CStr(row("FieldName")).IndexOf("TXT") = 0 Then
                                NumeUp = CType(TextLengths.Item(CStr(row("FieldName"))), NumericUpDown)
                                NumeUp.Value = CDec(row("fieldLength"))
                                chk = CType(TextReq.Item(CStr(row("FieldName"))), CheckBox)
                                chk.Checked = CBool(row("isRequired"))
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            ' The target cannot be changed on a loaded template; Clear enables it again.
            grpTarget.Enabled = False

            isPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Repeated here so that an exception does not leave the radio handlers suppressed.
            isPopulating = False
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Resets the inputs for a new template without touching the database. It refills the left list
    ''' from tblMemberFields, empties the used list and all labels, and restores the date label to
    ''' the city and the start number to 1. It also sets text lengths to 100, turns required flags
    ''' off and blanks the money rows; Init must have built tblMemberFields and MoneyFields first.
    ''' </summary>
    Private Sub Clear()
        Dim Item As ListViewItem = Nothing
        Dim Row As Object = Nothing
        Dim drow As DataRow = Nothing

        lstUsedFields.Items.Clear()
        lstMemberFields.Items.Clear()

        ' The left list reflects whichever target tblMemberFields was last loaded for.
        For Each Row In tblMemberFields.Rows
            Item = lstMemberFields.Items.Add(Row.Item("Label"))
            Item.Tag = Row.Item("FieldName")
        Next

        tbMember.Text = "2. Στοιχεία μέλους"

        txtMainTitle.Text = ""
        txtSubTitle.Text = ""
        txtDateLabel.Text = Organization.City
        txtDateLabel.Enabled = False
        txtDateLabel.Tag = "DEFAULT"
        txtDescr.Text = ""

        txtSumLabel.Text = "Γενικό Σύνολο"
        chkResetNumbering.Checked = False

        ' If rdoFriends was checked and isPopulating is False, this raises the radio handlers,
        ' which reload the member fields for members.
        rdoMembers.Checked = True
        grpTarget.Enabled = True
        chkResetNumbering.Enabled = True
        StartNumber.Enabled = True
        StartNumber.Value = 1

        TXT001.Text = ""
        TXT002.Text = ""
        TXT003.Text = ""
        TXT004.Text = ""
        TXT005.Text = ""

        DAT001.Text = ""
        DAT002.Text = ""
        DAT003.Text = ""

        BOL001.Text = ""
        BOL002.Text = ""
        BOL003.Text = ""

        lblGroup.Text = "..."
        chkIsActive.Checked = True
        FL001.Value = 100
        FL002.Value = 100
        FL003.Value = 100
        FL004.Value = 100
        FL005.Value = 100

        REQTXT001.Checked = False
        REQTXT002.Checked = False
        REQTXT003.Checked = False
        REQTXT004.Checked = False
        REQTXT005.Checked = False

        'Restore table to defaults
        For Each drow In MoneyFields.Rows
            drow("BudgetDrawingCode") = ""
            drow("InitValue") = 0
            drow("idDrawingBudget") = 0
            drow("AllowChange") = 0
            drow("Label") = ""
        Next
    End Sub

    ''' <summary>
    ''' Moves the selected left item to the end of the used list by copying its Text and Tag into a
    ''' new item. With nothing selected, SelectedItems(0) throws and the error is logged and shown;
    ''' the menu only enables this command with one item selected.
    ''' </summary>
    Private Sub AddMemberField()
        Dim MoveFrom As ListViewItem = Nothing
        Dim MoveTo As ListViewItem = Nothing

        Exc = ""

        Try
            MoveFrom = lstMemberFields.SelectedItems(0)
            MoveTo = lstUsedFields.Items.Add(MoveFrom.Text)
            MoveTo.Tag = MoveFrom.Tag
            lstMemberFields.Items.Remove(MoveFrom)
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AddMemberField: the selected used item goes back to the end of the left list. The
    ''' left list order can therefore differ from the lookup order until Clear or a reload.
    ''' </summary>
    Private Sub RemoveUsedField()
        Dim MoveTo As ListViewItem = Nothing
        Dim MoveFrom As ListViewItem = Nothing

        Exc = ""

        Try
            MoveFrom = lstUsedFields.SelectedItems(0)
            MoveTo = lstMemberFields.Items.Add(MoveFrom.Text)
            MoveTo.Tag = MoveFrom.Tag
            lstUsedFields.Items.Remove(MoveFrom)
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one above it. With the selection at index 3, the item at 2
    ''' is removed, shifting the selection to 2, and a copy of the removed item is inserted at 3.
    ''' The selected object itself is kept, so it stays selected; at index 0, looking up index -1
    ''' throws into the Catch.
    ''' </summary>
    Private Sub MoveUp()
        Dim MovedItem As ListViewItem = Nothing
        Dim ItemToMove As ListViewItem = Nothing
        Dim MovedNew As ListViewItem = Nothing

        Exc = ""

        Try
            MovedItem = lstUsedFields.SelectedItems(0)
            ItemToMove = lstUsedFields.Items(MovedItem.Index - 1)

            MovedNew = New ListViewItem(ItemToMove.Text)
            MovedNew.Tag = ItemToMove.Tag


            lstUsedFields.Items.Remove(ItemToMove)
            lstUsedFields.Items.Insert(MovedItem.Index + 1, MovedNew)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one below it. With the selection at index 3, the item at 4
    ''' is removed and its copy is inserted at 3, pushing the selection to 4. At the last index,
    ''' looking up Index + 1 throws into the Catch.
    ''' </summary>
    Private Sub MoveDown()
        Dim MovedItem As ListViewItem = Nothing
        Dim ItemToMove As ListViewItem = Nothing
        Dim MovedNew As ListViewItem = Nothing

        Exc = ""

        Try
            MovedItem = lstUsedFields.SelectedItems(0)
            ItemToMove = lstUsedFields.Items(MovedItem.Index + 1)

            MovedNew = New ListViewItem(ItemToMove.Text)
            MovedNew.Tag = ItemToMove.Tag


            lstUsedFields.Items.Remove(ItemToMove)
            lstUsedFields.Items.Insert(MovedItem.Index, MovedNew)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub


    ''' <summary>
    ''' Switches to creating a new template; with mIdTemplate at 0, the next Save inserts and logs a
    ''' creation.
    ''' </summary>
    Public Sub CreateNew()
        mFormState = FormStates.CreateNew
        mIdTemplate = 0
        Text = "Σχεδίαση υποδείγματος απόδειξης είσπραξης (Νέο υπόδειγμα)"
        Clear()
    End Sub

    ''' <summary>
    ''' Column index 4 gets the floating combo, placed and sized over the cell's display rectangle
    ''' and preset to the cell text. Column index 2 records its current value, storing 0 if that
    ''' value is not numeric.
    ''' </summary>
    Private Sub grdMoneyFields_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdMoneyFields.CellBeginEdit
        If e.ColumnIndex = 4 Then
            cboCodes.Text = CStr(grdMoneyFields.CurrentRow.Cells("BudgetDrawingCode").Value)
            cboCodes.Location = grdMoneyFields.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Location
            cboCodes.Size = grdMoneyFields.CurrentCell.Size
            cboCodes.BringToFront()
            cboCodes.Visible = True
        ElseIf e.ColumnIndex = 2 Then
            PrevValue = grdMoneyFields.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If Not IsNumeric(PrevValue) Then PrevValue = 0
        End If
    End Sub

    ''' <summary>
    ''' For column index 4, the picked combo item is copied into the row only when its ID or Tag
    ''' differs from the stored idDrawingBudget or idIncomeType; the display text and both ids are
    ''' written. For column index 2, a null or non-numeric result is replaced by PrevValue, so
    ''' typing letters over 12 leaves 12. The combo is hidden whichever column ended editing.
    ''' </summary>
    Private Sub grdMoneyFields_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMoneyFields.CellEndEdit
        If e.ColumnIndex = 4 Then
            If cboCodes.SelectedItem IsNot Nothing Then
                If grdMoneyFields.CurrentRow.Cells("idDrawingBudget").Value <> CType(cboCodes.SelectedItem, cComboItem).ID Or _
                        grdMoneyFields.CurrentRow.Cells("idIncomeType").Value <> CType(cboCodes.SelectedItem, cComboItem).Tag Then
                    grdMoneyFields.CurrentCell.Value = CType(cboCodes.SelectedItem, cComboItem).Text
                    grdMoneyFields.CurrentRow.Cells("idDrawingBudget").Value = CType(cboCodes.SelectedItem, cComboItem).ID
                    grdMoneyFields.CurrentRow.Cells("idIncomeType").Value = CType(cboCodes.SelectedItem, cComboItem).Tag
                End If
            End If
        ElseIf e.ColumnIndex = 2 Then
            If grdMoneyFields.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is DBNull.Value Then grdMoneyFields.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = PrevValue
            If Not IsNumeric(grdMoneyFields.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then grdMoneyFields.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = PrevValue
        End If
        cboCodes.Visible = False
    End Sub

    ''' <summary>
    ''' Numbers the row headers from 1 after each binding, so the row for AMT003 shows number 3.
    ''' </summary>
    Private Sub grdMoneyFields_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdMoneyFields.DataBindingComplete
        Dim i As Integer = 0
        Dim r As DataGridViewRow = Nothing

        For Each r In grdMoneyFields.Rows
            i += 1
            r.HeaderCell.Value = "Πεδίο " & CStr(i) & ":"
        Next
    End Sub

    ''' <summary>
    ''' Handling the event keeps the grid's default error dialog from appearing for values that
    ''' cannot be stored in a cell.
    ''' </summary>
    Private Sub grdMoneyFields_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdMoneyFields.DataError
        e.Cancel = True
    End Sub

#Region "Event Handlers"
    ''' <summary>
    ''' Add applies only when the left list was focused last and has one selected item, and Remove
    ''' likewise for the used list. The move commands need at least two used items, with Up off for
    ''' the first item and Down off for the last.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        mnuAdd.Enabled = ListActive = UserListActive.AvailFields And lstMemberFields.SelectedItems.Count = 1

        mnuRemove.Enabled = ListActive = UserListActive.UsedFields And lstUsedFields.SelectedItems.Count = 1

        If lstUsedFields.Items.Count > 1 Then
            If ListActive = UserListActive.UsedFields And lstUsedFields.SelectedItems.Count = 1 Then
                mnuMoveUp.Enabled = lstUsedFields.SelectedItems(0).Index > 0
                mnuMoveDown.Enabled = lstUsedFields.SelectedItems(0).Index < lstUsedFields.Items.Count - 1
            Else
                mnuMoveUp.Enabled = False
                mnuMoveDown.Enabled = False
            End If
        Else
            mnuMoveUp.Enabled = False
            mnuMoveDown.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Tracks the last focused list for the menu and highlights it.
    ''' </summary>
    Private Sub lstMemberFields_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMemberFields.GotFocus
        ListActive = UserListActive.AvailFields
        lstUsedFields.BackColor = Color.White
        lstMemberFields.BackColor = Color.Ivory
    End Sub

    Private Sub lstUsedFields_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsedFields.GotFocus
        ListActive = UserListActive.UsedFields
        lstUsedFields.BackColor = Color.Ivory
        lstMemberFields.BackColor = Color.White
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        AddMemberField()
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        RemoveUsedField()
    End Sub

    Private Sub mnuMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveUp.Click
        MoveUp()
    End Sub
    Private Sub mnuMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveDown.Click
        MoveDown()
    End Sub

    ''' <summary>
    ''' CUSTOM makes Save store the typed date label.
    ''' </summary>
    Private Sub lnkChange_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkChange.LinkClicked
        txtDateLabel.Enabled = True
        txtDateLabel.Tag = "CUSTOM"
    End Sub

    ''' <summary>
    ''' DEFAULT makes Save store an empty label; the city is shown only for display.
    ''' </summary>
    Private Sub lnkReset_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkReset.LinkClicked
        txtDateLabel.Enabled = False
        txtDateLabel.Text = Organization.City
        txtDateLabel.Tag = "DEFAULT"
    End Sub

    ''' <summary>
    ''' Skipped while isPopulating. Both target handlers read rdoMembers.Checked rather than their
    ''' own sender, so either one sets the same tab title and reloads the fields for the newly
    ''' selected target.
    ''' </summary>
    Private Sub rdoMembers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMembers.CheckedChanged
        If isPopulating Then Exit Sub
        If rdoMembers.Checked Then
            tbMember.Text = "2. Στοιχεία μέλους"
        Else
            tbMember.Text = "2. Στοιχεία φίλου"
        End If
        ReLoadMemberFields()
    End Sub

    Private Sub rdoFriends_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFriends.CheckedChanged
        If isPopulating Then Exit Sub
        If rdoMembers.Checked Then
            tbMember.Text = "2. Στοιχεία μέλους"
        Else
            tbMember.Text = "2. Στοιχεία φίλου"
        End If

        ReLoadMemberFields()
    End Sub

#End Region


End Class
