' Creates a payment order (an "outcome") that remits withheld tax, together with its monthly tax
' statement, for the amount and month given to the constructor. The constructor runs Init, which
' loads four lookup tables into the shared dataset dsGen and reads the latest existing outcome
' date. Load then fills the combos from those tables and resets the fields. The user picks a
' budget code (a cumulator code also needs a child code), an outcome type, an invoice type, a
' receipt number and a supplier, which arrives through SetSupplier, InitSupplier or the suppliers
' form. Save validates, asks for confirmation, and calls usp_CreateOutcomeInvoice and then
' usp_CreateTaxStatement through the shared Conn, cmdSP and cmdTXT objects; the database methods
' reset Exc, close Conn and clear cmdSP's parameters in Finally.
Imports System.ComponentModel
Imports System.Windows.Forms

Imports VistaDB
Imports VistaDB.Provider
Imports System.Diagnostics

''' <summary>
''' A single instance is tracked through the global fOutcomeTax and the LoadedForms registry;
''' closing the form clears both.
''' </summary>
Public Class frmOutcomeTax

    Private tblOutcomeTypes As DataTable 'Πίνακας με τις αιτιολογίες εντελλμάτων
    Private tblInvoiceTypes As DataTable 'Πίνακας με τους τύπους παραστατικών

    ''' <summary>
    ''' Rows for cumulator budget codes; their idDrawingBudget is matched against CumulateTo in
    ''' tblCodes to find their child codes.
    ''' </summary>
    Private tblCumulators As DataTable
    ''' <summary>
    ''' Every drawing budget code with its remaining balance (ForecastRest); rows with CumulateTo=0
    ''' are top-level and the others belong to a cumulator.
    ''' </summary>
    Private tblCodes As DataTable

    ''' <summary>
    ''' Untyped bounds passed to CompareDates; PrevDate holds the scalar from MAX(DateOutcome),
    ''' which can be DBNull when no outcomes exist, and NextDate is always set to Nothing here.
    ''' </summary>
    Dim PrevDate, NextDate 'Εκτός ημερομηνιών

    ''' <summary>
    ''' Set while PopulateCombos fills the lists, so that the SelectedIndexChanged handlers return
    ''' at once instead of rebuilding dependent combos from half-filled data.
    ''' </summary>
    Dim IsPopulating As Boolean
    ''' <summary>
    ''' Tag holds the supplier's database ID, Text holds the category, and SubItems 1 to 3 hold
    ''' title, AFM and DOY; Nothing means no supplier, which FieldsValid rejects.
    ''' </summary>
    Dim Supplier As ListViewItem

    Dim TXT As New clsAmoutText
    ''' <summary>
    ''' Fixed amount of the order, taken from the constructor; it is what gets saved, compared
    ''' against the available balance, and subtracted from the cached balance afterwards.
    ''' </summary>
    Dim mAmount As Decimal
    Dim mMonthNumber As Integer
    ''' <summary>
    ''' Becomes True after a successful Save so that a second click cannot create a duplicate order;
    ''' ClearFields resets it.
    ''' </summary>
    Dim OutcomeSaved As Boolean

    ''' <summary>
    ''' Init touches only data objects, not controls, so it can run before InitializeComponent; the
    ''' tables it fills must exist before Load calls PopulateCombos.
    ''' </summary>
    Public Sub New(ByVal Amount As Decimal, ByVal MonthNumber As Integer)
        mAmount = Amount
        mMonthNumber = MonthNumber
        Init()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Registers this form as the active one so that shared toolbar state, refreshed by
    ''' ButtonStates, applies to it.
    ''' </summary>
    Private Sub frmOutcomeTax_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load registered, so that a later request for this form builds a fresh instance.
    ''' </summary>
    Private Sub frmOutcomeTax_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If LoadedForms.Count > 0 Then RemoveForm("fOutcomeTax")
        Deactivating()
        ' Other code tests fOutcomeTax for Nothing to decide whether to create a new form, so the
        ' reference must be dropped here.
        fOutcomeTax = Nothing

    End Sub

    ''' <summary>
    ''' PopulateCombos must run before ClearFields, because ClearFields sets SelectedIndex = 0 on
    ''' each combo and needs the blank first item that PopulateCombos adds.
    ''' </summary>
    Private Sub frmOutcomeTax_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Αρχικές ρυθμίσεις της φόρμας
        MdiParent = fMain
        LoadedForms.Add(Me, "fOutcomeTax")

        Me.Text = "Ένταλμα πληρωμής για την απόδοση παρακρατηθέντος φόρου"

        PopulateCombos()
        ClearFields()

        ' Set after ClearFields, which zeroes txtAmount; the "C" format uses the current culture's
        ' currency symbol and separators.
        txtAmount.Text = mAmount.ToString("C")
        lblAmountText.Text = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)

    End Sub

    ''' <summary>
    ''' Loads one supplier by database ID into the same ListViewItem layout that SetSupplier
    ''' receives, so both entry points leave Supplier in a shape FieldsValid and Save can use.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)
        Dim Row As DataRow = Nothing

        Exc = "" 'Μηδενισμός του μηνύματος εξαίρεσης

        Try
            Supplier = New ListViewItem 'Αρχικοποίηση του στοιχείου
            ClearDataset() 'Εκκαθάριση του Dataset
            adGen.SelectCommand = cmdTXT 'Ορισμός της εντολής Select για χρήση με τον προσαρμογέα adGen
            ' The integer ID is concatenated into the SQL; the category title comes from a
            ' correlated subquery on LookupSupplierCategories.
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address," & _
                                 "(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category" & _
                                 " FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier 'Η εντολή Select

            Conn.Open() 'Άνοιγμα της σύνδεσης
            adGen.Fill(dsGen, "supplier") 'Γέμισμα του Dataset

            ' Only exactly one row counts as found; zero rows clear the supplier and its label
            ' instead of keeping an earlier choice.
            If dsGen.Tables("supplier").Rows.Count = 1 Then 'Αν υπάρχει ο προμηθευτής (Κανονικά θα πρέπει...)
                Row = dsGen.Tables("supplier").Rows(0) 'Σε μορφή εγγραφής (DataRow)
                Supplier.Tag = IDSupplier 'Η ΒΔ ταυτότητα
                ' Category goes in Text and the remaining fields in SubItems 1 to 3, matching the
                ' indexes that the label code and SetSupplier read.
                Supplier.Text = Row("Category")
                Supplier.SubItems.Add(Row("Title"))
                Supplier.SubItems.Add(Row("AFM"))
                Supplier.SubItems.Add(Row("DOY"))

                ' Label format is "category: title, AFM: ..., DOY: ...".
                lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
            Else 'Αν χάθηκαν τα στοιχεία του προμηθευτή
                ' Leaving Supplier as Nothing makes FieldsValid refuse to save until a supplier is
                ' picked again.
                Supplier = Nothing
                lblSupplier.Text = ""
            End If
        Catch ex As Exception
            Exc = ex.Message 'Αποθήκ. μηνύματος εξαίρεσης
            ' Any failure also drops the supplier, so a partly built item is never used for
            ' saving.
            Supplier = Nothing
        Finally
            ' Runs on success and failure alike, so the shared connection is never left open.
            Conn.Close()
        End Try

        ' The error is reported only after the connection is closed, so the message box does not
        ' keep Conn open while it waits.
        If Exc.Length > 0 Then 'Αν υπάρχει μήνυμα εξαίρεσης
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Fetches all lookup data once per form instance through the stored procedure
    ''' usp_GetOutcomeLookups and keeps references to its tables in fields, then records the latest
    ''' outcome date for date validation.
    ''' </summary>
    Private Sub Init()

        ' Budget ID parameter for the lookup procedure; its value is set inside the Try.
        Dim OrgIdParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Exc = "" 'Μηδενισμός του μηνύματος εξαίρεσης

        Try
            ClearDataset() 'Εκκαθάριση του Dataset
            OrgIdParam.Value = Organization.Budget.IdBudget 'Η τιμή της παραμέτρου
            ' cmdSP is shared, so the parameter is added here and removed again in the Try and in
            ' Finally before any other caller reuses the command.
            cmdSP.Parameters.Add(OrgIdParam) 'Προσθήκη της παραμέτρου όργανισμού στην εντολή
            cmdSP.CommandText = "usp_GetOutcomeLookups" 'Ορισμός της εντολής
            adGen.SelectCommand = cmdSP 'Ορισμός της εντολής Select για χρήση με τον προσαρμογέα adGen
            Conn.Open() 'Άνοιγμα της σύνδεσης
            adGen.Fill(dsGen) 'Γέμισμα του Dataset

            ' The procedure's result sets arrive unnamed, so they are named by position; if the
            ' procedure's SELECT order changes, every table reference below binds to the wrong
            ' data.
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"

            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")

            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")

            ' Cleared as soon as the fill is done; cmdTXT then runs on the same open connection.
            cmdSP.Parameters.Clear() 'Εκκαθάριση των παραμέτρων της eντολής

            'Η μεγαλύτερη ημερομηνία
            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            ' Latest saved outcome date, used by CompareDates in FieldsValid as the lower bound
            ' for a new order; Save reads it again just before inserting.
            PrevDate = cmdTXT.ExecuteScalar
            NextDate = Nothing

        Catch ex As Exception
            Exc = ex.Message 'Αποθήκ. μηνύματος εξαίρεσης
        Finally
            Conn.Close()
            ' Repeated in Finally so that a failed fill does not leave @idBudget attached to the
            ' shared command.
            cmdSP.Parameters.Clear() 'Εκκαθάριση των παραμέτρων της eντολής
        End Try

        If Exc.Length > 0 Then 'Αν υπάρχει μήνυμα εξαίρεσης
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Takes an item already shaped like InitSupplier's (Text is the category, SubItems 1 to 3 are
    ''' title, AFM and DOY); an item with fewer subitems throws when the label is built.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
    End Sub

    ''' <summary>
    ''' Returns the form to a blank new-order state; calling it before PopulateCombos would fail on
    ''' SelectedIndex = 0.
    ''' </summary>
    Private Sub ClearFields()
        ButtonStates()
        txtAmount.Text = Decimal.Zero.ToString("0.00")
        txtReceipt.Text = ""
        ' Index 0 is the blank item with ID 0 that PopulateCombos inserts first in each list.
        cboBudgetCodes.SelectedIndex = 0
        cboInvoiceType.SelectedIndex = 0
        cboOutcomeType.SelectedIndex = 0
        ' The combos accept typed text, so Text is cleared separately from the selection.
        cboBudgetCodes.Text = ""
        cboInvoiceType.Text = ""
        cboOutcomeType.Text = ""
        lblSupplier.Text = ""
        txtComments.Text = ""
        ' Child codes and outcome types stay empty and disabled until a budget code is chosen in
        ' cboBudgetCodes_SelectedIndexChanged.
        cboChild.Items.Clear()
        cboChild.Enabled = False
        cboOutcomeType.Enabled = False

        ' When working on a budget year other than the current one, both dates default to the last
        ' day of that budget year; for example, budget year Y gives CDate("31/12/Y"), which is
        ' parsed day-first by the current culture.
        If DateTime.Now.Year <> Organization.Budget.BudgetYear Then
            DateOutcome.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            DateBill.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        Else
            DateOutcome.Value = DateTime.Now
            DateBill.Value = DateTime.Now
        End If
        ' The bill date is optional; unchecked means Save sends DBNull and FieldsValid skips the
        ' bill-date check.
        DateBill.Enabled = True
        DateBill.Checked = False

        Supplier = Nothing
        OutcomeSaved = False
    End Sub

    ''' <summary>
    ''' Fills the three combos from the tables Init loaded, each starting with a blank ID-0 item;
    ''' cumulator codes come after the ordinary top-level codes.
    ''' </summary>
    Private Sub PopulateCombos()

        Dim Row As DataRow = Nothing
        Dim ci As cComboItem = Nothing
        Dim i As Integer = 0
        Dim rs() As DataRow = Nothing

        Exc = "" 'Μηδενισμός του μηνύματος εξαίρεσης
        Try
            IsPopulating = True 'Έναρξη γεμίσματος

            cboBudgetCodes.Items.Clear() 'Εκκαθάριση των στοιχείων της λίστας
            cboInvoiceType.Items.Clear() 'Εκκαθάριση των στοιχείων της λίστας
            cboOutcomeType.Items.Clear() 'Εκκαθάριση των στοιχείων της λίστας
            cboBudgetCodes.Text = "" 'Επαναφορά της ένδειξης
            cboInvoiceType.Text = "" 'Επαναφορά της ένδειξης
            cboOutcomeType.Text = ""

            ' An ID of 0 stands for "nothing chosen", and FieldsValid and both
            ' SelectedIndexChanged handlers test for it.
            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboInvoiceType.Items.Add(New cComboItem("", 0))
            cboOutcomeType.Items.Add(New cComboItem("", 0))

            ' Only top-level codes, sorted by title; a code whose CumulateTo equals a cumulator's
            ' ID is left out here and appears only in cboChild once that cumulator is chosen.
            rs = tblCodes.Select("CumulateTo=0", "Title ASC") 'Οι κωδικοί που πρέπει να ταξινομηθούν
            For i = 0 To rs.Length - 1
                Row = rs(i)
                ci = New cComboItem
                ci.ID = Row.Item("idDrawingBudget")
                ci.Amount = Row("ForecastRest")
                ci.Text = Row("BudgetCode") & ": " & Row("Title")
                ci.IsCumulator = False
                cboBudgetCodes.Items.Add(ci) 'Προσθήκη του αντικειμένου στη λίστα
            Next i

            'Προσθήκη των κωδικών-συσσωρευτών
            For Each Row In tblCumulators.Rows
                ' A cumulator gets Amount 0 and IsCumulator True; the available balance shown and
                ' used comes from the child code chosen under it.
                ci = New cComboItem
                ci.ID = Row("idDrawingBudget")
                ci.Text = Row("BudgetCode") & ": " & Row("Title")
                ci.Amount = 0D
                ci.IsCumulator = True
                cboBudgetCodes.Items.Add(ci) 'Προσθήκη του αντικειμένου στη λίστα
            Next

            'Το DEFAULT στοιχείο
            For Each Row In tblInvoiceTypes.Rows
                ' Invoice types flagged isForAPD are left out of this form's list.
                If Not Row("isForAPD") Then cboInvoiceType.Items.Add(New cComboItem(Row))
            Next

            ' These selections happen while IsPopulating is still True, so the change handlers
            ' ignore them.
            cboBudgetCodes.SelectedIndex = 0
            cboInvoiceType.SelectedIndex = 0
            cboOutcomeType.SelectedIndex = 0

            ' Reset only on the success path; the handlers depend on it being False to react to
            ' user selections.
            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message 'Αποθήκ. μηνύματος εξαίρεσης
        End Try

        If Exc.Length > 0 Then 'Αν υπάρχει μήνυμα εξαίρεσης
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Runs every check in one pass, adds each failure's message to ValidateMsg, shows them all in
    ''' one box, and returns False if any check failed.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim Compare As clsCompareResult
        Dim ValidateMsg As String
        Dim Result As Boolean = True

        'Αρχικές τιμές
        ValidateMsg = ""

        'Ημερομηνίες
        Compare = CompareDates(DateOutcome.Value, PrevDate, NextDate, FormStates.CreateNew, Purposes.OUTCOME, Nothing)
        ' CompareDates decides the starting result; every later check can only turn it to False.
        Result = Compare.Result 'Το Αποτέλεσμα της σύγκρισης αποδεκτό
        ' Appended even when the comparison passed, so the message may contain an empty line.
        ValidateMsg &= Compare.Message & vbNewLine
        ' The order date must fall within the budget year being worked on.
        If Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            Result = False
            ValidateMsg &= "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbNewLine
        End If
        ' Compares date parts only, so a bill dated the same day as the order is accepted; the
        ' check applies only when the bill date is enabled.
        If DateBill.Checked AndAlso DateOutcome.Value.Date < DateBill.Value.Date Then
            Result = False
            ValidateMsg &= "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
        End If


        'Το κεφάλαιο προϋπολογισμού
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            ' Reached when the blank ID-0 item is selected.
            Result = False
            ValidateMsg &= "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbNewLine
        ElseIf CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator _
            AndAlso CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
            ' A cumulator is not enough by itself; its child combo must be past the ID-0
            ' placeholder.
            Result = False
            ValidateMsg &= "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbNewLine
        End If

        ' Checked by text rather than by selected item, so a typed reason that is not in the list
        ' is accepted.
        If Trim(Me.cboOutcomeType.Text).Length = 0 Then
            Result = False
            ValidateMsg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbNewLine
        End If

        If Supplier Is Nothing Then
            Result = False
            ValidateMsg &= "Δεν έχετε επιλέξει προμηθευτή." & vbNewLine
        End If

        If Trim(Me.cboInvoiceType.Text).Length = 0 Then
            Result = False
            ValidateMsg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbNewLine
        End If

        'Αν υπάρχει αρ. παραστατικού
        If Trim(txtReceipt.Text).Length = 0 Then
            ' A receipt number is required; Save also limits it to the 20 characters of @Receipt.
            Result = False
            ValidateMsg &= "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbNewLine
        End If

        ' One combined box lists every failed rule, not just the first.
        If Not Result Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & ValidateMsg, MsgBoxStyle.Exclamation, MSGActCancel)

        Return Result
    End Function

    ''' <summary>
    ''' Validates, asks for confirmation (with a stronger warning when the order exceeds the
    ''' available balance), inserts the order, creates the tax statement for the new order ID,
    ''' updates the cached balance, and then refreshes other open forms and offers to show both
    ''' reports.
    ''' </summary>
    Sub Save()
        ' Blocks a duplicate insert from a second click after a successful save.
        If OutcomeSaved Then
            MsgBox("Η δήλωση έχει ήδη καταχωρηθεί", MsgBoxStyle.Exclamation, "Ακύρωση ενέργειεας")
            Exit Sub
        End If

        Dim r As DataRow = Nothing
        Dim ni As Integer = 0
        Dim params As Integer = 0
        Dim qty As Integer = 0
        Dim i0 As Integer = 0

        ' New order ID returned by usp_CreateOutcomeInvoice; a value of 0 means the statement step
        ' and the supplier-used update are skipped.
        Dim IdOutcome As Long = 0
        ' Available balance of the chargeable code, read from the cached combo item.
        Dim Amount As Decimal = 0

        'Parameters - Identity
        Dim ParamIdBudget As VistaDBParameter
        Dim ParamIdOutcome As VistaDBParameter
        Dim ParamIdBill As VistaDBParameter

        'Parameters - Outcome
        Dim ParamType As VistaDBParameter
        Dim ParamIdDrawingBudget As VistaDBParameter
        Dim ParamIdSupplier As VistaDBParameter

        'Parameters - Member Invoice
        Dim ParamInvoiceType As VistaDBParameter
        Dim ParamReceipt As VistaDBParameter
        Dim ParamAmount As VistaDBParameter
        Dim ParamFPA As VistaDBParameter
        Dim ParamIdUser As VistaDBParameter
        Dim ParamAmountText As VistaDBParameter
        Dim ParamDateOutcome As VistaDBParameter
        Dim ParamDateBill As VistaDBParameter
        Dim ParamComments As VistaDBParameter

        'Parameters - Tax Statement
        Dim ParamTaxPercent As VistaDBParameter
        Dim ParamTaxAmount As VistaDBParameter
        Dim ParamTaxComments As VistaDBParameter
        Dim ParamMonth As VistaDBParameter
        Dim ParamTaxPurpose As VistaDBParameter

        Dim ParamMTPYPercent As VistaDBParameter
        Dim ParamMTPYStampPercent As VistaDBParameter
        Dim ParamMTPYOGAPercent As VistaDBParameter
        Dim ParamIKAEmployerPercent As VistaDBParameter
        Dim ParamIKAEmployeePercent As VistaDBParameter

        Dim ParamMTPYAmount As VistaDBParameter
        Dim ParamMTPYStampAmount As VistaDBParameter
        Dim ParamMTPYOGAAmount As VistaDBParameter
        Dim ParamIKAEmployerAmount As VistaDBParameter
        Dim ParamIKAEmployeeAmount As VistaDBParameter

        'Parameters - Statement Tax
        Dim ParamToCustSup As VistaDBParameter

        Exc = "" 'Μηδενισμός του μηνύματος εξαίρεσης

        Try
            ' Exit Sub inside Try skips everything below, so an invalid form never reaches the
            ' prompts.
            If Not FieldsValid() Then Exit Sub
            ' cboChild is enabled only when a cumulator is selected, so in that case the balance
            ' comes from the chosen child code.
            If cboChild.Enabled Then
                Amount = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                Amount = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If

        Catch ex As Exception
            Exc = ex.Message 'Αποθήκ. μηνύματος εξαίρεσης
        End Try

        If Exc.Length > 0 Then 'Αν υπάρχει μήνυμα εξαίρεσης
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' For example, a balance of 100.00 with mAmount 150.00 shows the over-balance warning,
        ' while a balance of 200.00 shows the normal confirmation.
        If mAmount > Amount Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbNewLine & vbNewLine & _
                      "ΠΡΟΣΟΧΗ!" & vbNewLine & _
                      "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbNewLine & vbNewLine & _
                      "Θέλετε οποσδήποτε να το καταχωρήσετε;", _
                      MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbNewLine & MSGSure, _
                      MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        'Έλεγχος αν το ποσό εντάλματος είναι μηδενικό
        If CType(Trim(txtAmount.Text), Decimal) = 0 Then
            ' Parses the displayed amount; zero needs an extra confirmation before anything is
            ' written.
            If MsgBox("ΠΡΟΣΟΧΗ!" & vbNewLine & _
                      "Το ποσό του εντάλματος είναι μηδενικό." & vbNewLine & _
                      "Θέλετε οποσδήποτε να το καταχωρήσετε;", _
                      MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        'Δημιουργία παραμέτρου ταυτότητας προϋπολογισμού
        ParamIdBudget = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        ' @idOutcome is not sent to the insert procedure; it is used only in the tax statement
        ' call once the new ID is known.
        ParamIdOutcome = New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
        ParamIdBill = New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)

        'Δημιουργία παραμέτρου αιτιολογίας εντάλματος
        ParamType = New VistaDBParameter("@OutcomeType", VistaDBType.NVarChar, 100, 1)

        'Δημιουργία παραμέτρου κεφαλαίου προϋπολογισμού
        ParamIdDrawingBudget = New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        ParamIdSupplier = New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)

        'Δημιουργία παραμέτρου νήματος αριθμού παραστατικού
        ParamInvoiceType = New VistaDBParameter("@InvoiceType", VistaDBType.NVarChar, 100, 1)
        ' Receipt text is capped at 20 characters by this parameter's size.
        ParamReceipt = New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 20, 1)
        ParamAmount = New VistaDBParameter("@Amount", VistaDBType.Money)
        ParamFPA = New VistaDBParameter("@FPA", VistaDBType.Money)

        ParamIdUser = New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        ParamAmountText = New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1)
        ParamDateOutcome = New VistaDBParameter("@DateOutcome", VistaDBType.Date)
        ParamDateBill = New VistaDBParameter("@DateBill", VistaDBType.Date)
        ParamComments = New VistaDBParameter("@Comments", VistaDBType.NVarChar, 150, 1)

        'Δημιουργία παραμέτρων δήλωσης
        ParamTaxPercent = New VistaDBParameter("@TaxPercent", VistaDBType.Float)
        ParamTaxAmount = New VistaDBParameter("@TaxAmount", VistaDBType.Money)
        ParamTaxComments = New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1)
        ParamMonth = New VistaDBParameter("@Month", VistaDBType.Int, 4, 1)
        ParamTaxPurpose = New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1)

        'Δημιουργία παραμέτρων δήλωσης νόμιμης κράτησης
        ParamMTPYPercent = New VistaDBParameter("@MTPYPercent", VistaDBType.Float)
        ParamMTPYStampPercent = New VistaDBParameter("@MTPYStampPercent", VistaDBType.Float)
        ParamMTPYOGAPercent = New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Float)
        ParamIKAEmployerPercent = New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Float)
        ParamIKAEmployeePercent = New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Float)

        'Δημιουργία παραμέτρων ποσών δήλωσης νόμιμης κράτησης
        ParamMTPYAmount = New VistaDBParameter("@MTPYAmount", VistaDBType.Money)
        ParamMTPYStampAmount = New VistaDBParameter("@MTPYStampAmount", VistaDBType.Money)
        ParamMTPYOGAAmount = New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Money)
        ParamIKAEmployerAmount = New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Money)
        ParamIKAEmployeeAmount = New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Money)

        'Δημιουργία παραμέτρων Phb09 Statement Tax
        ParamToCustSup = New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)

        Try
            DateOutcome.Focus()
            ParamIdBudget.Value = Organization.Budget.IdBudget
            ParamIdOutcome.Value = 0
            ParamType.Value = Trim(cboOutcomeType.Text)
            ' When a cumulator is selected, the child's ID is sent and the cumulator's own ID is
            ' never stored.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                ParamIdDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                ParamIdDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            ' Supplier.Tag holds the database ID set by InitSupplier or by the caller of
            ' SetSupplier.
            ParamIdSupplier.Value = Supplier.Tag
            ParamInvoiceType.Value = Trim(cboInvoiceType.Text)
            ' The trimmed receipt passes through GreekCharToASCII before it is stored.
            ParamReceipt.Value = GreekCharToASCII(Trim(txtReceipt.Text))
            ' The round trip through "0.00" rounds to two decimals; for example, 1234.567 becomes
            ' 1234.57, and the same rounding is used when the cached balance is reduced below.
            ParamAmount.Value = CType(mAmount.ToString("0.00"), Decimal)
            ParamFPA.Value = 0

            ' This order carries no withholdings of its own: every tax percent and amount sent
            ' below is zero.
            ParamTaxPercent.Value = 0
            ParamTaxAmount.Value = 0
            ParamTaxPurpose.Value = TaxTypes.Regular
            ParamTaxComments.Value = ""

            ParamMTPYPercent.Value = 0
            ParamMTPYStampPercent.Value = 0
            ParamMTPYOGAPercent.Value = 0
            ParamIKAEmployerPercent.Value = 0
            ParamIKAEmployeePercent.Value = 0

            ParamMTPYAmount.Value = 0
            ParamMTPYStampAmount.Value = 0
            ParamMTPYOGAAmount.Value = 0
            ParamIKAEmployerAmount.Value = 0
            ParamIKAEmployeeAmount.Value = 0

            ParamToCustSup.Value = 1

            ParamIdUser.Value = LoggedUser.IdUser
            ParamAmountText.Value = TXT.LongToEuroFullText(mAmount, EuroTextFormats.FirstPerson)
            ParamComments.Value = Trim(txtComments.Text)
            ParamDateOutcome.Value = DateOutcome.Value
            ' An unchecked bill date is stored as a database NULL rather than the picker's default
            ' value.
            If DateBill.Checked Then
                ParamDateBill.Value = DateBill.Value
            Else
                ParamDateBill.Value = DBNull.Value
            End If
            ParamIdBill.Value = 0 'Τιμή ID Δικαιούχου

            'Προσθήκη των παραμέτρων στην εντολή
            cmdSP.Parameters.AddRange(New VistaDBParameter() {ParamIdBudget _
                                                              , ParamIdBill _
                                                              , ParamType _
                                                              , ParamIdDrawingBudget _
                                                              , ParamIdSupplier _
                                                              , ParamInvoiceType _
                                                              , ParamReceipt _
                                                              , ParamAmount _
                                                              , ParamFPA _
                                                              , ParamIdUser _
                                                              , ParamAmountText _
                                                              , ParamDateOutcome _
                                                              , ParamDateBill _
                                                              , ParamComments _
                                                              , ParamTaxPurpose _
                                                              , ParamTaxPercent _
                                                              , ParamTaxAmount _
                                                              , ParamTaxComments _
                                                              , ParamMTPYPercent _
                                                              , ParamMTPYStampPercent _
                                                              , ParamMTPYOGAPercent _
                                                              , ParamIKAEmployerPercent _
                                                              , ParamIKAEmployeePercent _
                                                              , ParamMTPYAmount _
                                                              , ParamMTPYStampAmount _
                                                              , ParamMTPYOGAAmount _
                                                              , ParamIKAEmployerAmount _
                                                              , ParamIKAEmployeeAmount _
                                                              , ParamToCustSup _
                                                               })
            ' ParamMonth and ParamIdOutcome are left out of the parameter list above; they are
            ' used only by the second procedure.
            cmdSP.CommandText = "usp_CreateOutcomeInvoice" 'Ορισμός της εντολής
            Conn.Open() 'Σύνδεση

            ' The latest date is read again on the open connection and the form is revalidated
            ' just before inserting, so an order saved elsewhere since Init is taken into account;
            ' an Exit Sub here still runs Finally.
            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes" 'Βρες την ελάχιστη επιτρεπτή ημερ. - προηγούμενη
            PrevDate = cmdTXT.ExecuteScalar ' Εκτέλεσε την εντολή
            NextDate = Nothing 'Η επόμενη ημερομηνία είναι η Nothing

            'Την Επαλήθευσε παρακάτω "Function FieldsValid() As Boolean" για να δεις τις παραμέτρους
            If Not FieldsValid() Then Exit Sub

            ' The scalar is the new order's ID, converted to Long.
            IdOutcome = cmdSP.ExecuteScalar 'Το νέο ID του εντάλματος (αριθμός)
            ParamTaxPurpose.Value = TaxTypes.Regular


            If IdOutcome > 0 Then
                ' usp_CreateTaxStatement takes only budget, order, month and purpose, so the
                ' insert's parameter list is dropped; ParamIdBudget and ParamTaxPurpose are reused
                ' with their values.
                cmdSP.Parameters.Clear()
                ParamMonth.Value = mMonthNumber

                cmdSP.Parameters.Add(ParamIdBudget)
                cmdSP.Parameters.Add(ParamIdOutcome)
                cmdSP.Parameters.Add(ParamMonth)
                cmdSP.Parameters.Add(ParamTaxPurpose)

                ' Setting the value after Add works because the collection holds the parameter
                ' object itself.
                ParamIdOutcome.Value = IdOutcome
                cmdSP.CommandText = "usp_CreateTaxStatement"
                ' Statement ID that is later passed to frmStatementReport.
                i0 = cmdSP.ExecuteScalar
                LogUserAction(UserActions.AddOutcome, "ΕΝΤΑΛΜΑ " & IdOutcome & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & mAmount.ToString("C"), False)
                ' MonthNames is indexed directly by the month number the constructor received.
                LogUserAction(UserActions.AddTax, "ΔΗΛΩΣΗ " & MonthNames(mMonthNumber) & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & mAmount.ToString("C"), False)
            End If

            ' Reduces the cached balance in the combo item so the label shows it without
            ' reloading; for example, 500.00 minus an order of 120.00 leaves 380.00.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                CType(cboChild.SelectedItem, cComboItem).Amount = CType(cboChild.SelectedItem, cComboItem).Amount - CType((mAmount.ToString("0.00")), Decimal)
            Else
                CType(cboBudgetCodes.SelectedItem, cComboItem).Amount = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount - CType((mAmount.ToString("0.00")), Decimal)
            End If

        Catch ex As Exception
            Exc = ex.Message 'Αποθήκ. μηνύματος εξαίρεσης
        Finally
            ' Closes the connection and clears the shared command even after Exit Sub or an
            ' exception.
            Conn.Close() 'Κλείσιμο της σύνδεσης
            cmdSP.Parameters.Clear() 'Εκκαθάριση των παραμέτρων της eντολής
        End Try

        If Exc.Length > 0 Then 'Αν υπάρχει μήνυμα εξαίρεσης
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Only after a successful insert are the open supplier list and tax statement list
            ' brought up to date.
            If IdOutcome > 0 AndAlso Not fSuppliers Is Nothing Then fSuppliers.SetSupplierAsUsed(Supplier.Tag)
            If Not fTaxStatements Is Nothing Then fTaxStatements.LoadStatements()
            OutcomeSaved = True

            If MsgBox("Η καταχώρηση του εντάλματος πληρωμής και της δήλωσης απόδοσης παρακρατηθέντος φόρου ολοκληρώθηκε επιτυχώς." & vbNewLine & _
                      "Θέλετε να γίνει προβολή και των δύο τώρα;", _
                     MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' An already open report window is left as it is and is not pointed at the new
                ' order.
                If fReportView Is Nothing Then
                    fReportView = New frmReportView(IdOutcome, frmReportView.ReportTypes.Outcome)
                    fReportView.StartPosition = FormStartPosition.CenterScreen
                    fReportView.MdiParent = fMain
                    fReportView.Show()
                End If
                If fStatementReport Is Nothing Then
                    fStatementReport = New frmStatementReport(i0)
                    fStatementReport.StartPosition = FormStartPosition.CenterScreen
                    fStatementReport.MdiParent = fMain
                    fStatementReport.Show()
                End If

            End If


        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dependent combos whenever the budget code changes: a cumulator fills cboChild,
    ''' and an ordinary code fills the outcome types and shows its balance.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        Dim ci, cc As cComboItem
        Dim row As DataRow
        Dim cc1 As cComboItem
        If IsPopulating Then Exit Sub 'Αν βρίσκεται εν μέσω γεμίσματος

        ' Outcome types from the previous code are cleared so that a reason tied to another code
        ' cannot be saved with this one.
        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        ' ID 0 is the blank item, which empties the balance label and disables both dependent
        ' combos.
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                cc = CType(cboBudgetCodes.SelectedItem, cComboItem)
                row = Nothing
                ci = Nothing

                ' Placeholder with ID 0; FieldsValid rejects it, so a real child must be chosen.
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' Child rows are those whose CumulateTo equals the cumulator's ID, for example
                ' every code with CumulateTo=12 when the cumulator's ID is 12.
                For Each row In tblCodes.Select("CumulateTo=" & cc.ID, "Title ASC")
                    ci = New cComboItem
                    ci.ID = row.Item("idDrawingBudget")
                    ci.Amount = row("ForecastRest")
                    ci.Text = row("BudgetCode") & ": " & row("Title")
                    ci.Title = row("BudgetCode") & ": " & row("Title")
                    ci.IsCumulator = False
                    cboChild.Items.Add(ci) 'Προσθήκη του αντικειμένου στη λίστα
                Next
                ' Selecting the placeholder fires cboChild_SelectedIndexChanged, which blanks the
                ' balance label and keeps the outcome types disabled until a real child is chosen.
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")
                ' Only a strictly positive balance is shown green; zero or negative is shown red.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If
                cc1 = CType(cboBudgetCodes.SelectedItem, cComboItem)
                row = Nothing
                ci = Nothing

                ' Outcome reasons are tied to a drawing budget code and listed by title.
                For Each row In tblOutcomeTypes.Select("idDrawingBudget=" & cc1.ID, "Title ASC")
                    ci = New cComboItem(row)
                    cboOutcomeType.Items.Add(ci)
                Next
                cboOutcomeType.Enabled = True
                ' Disabling cboChild also makes Save read the balance from the parent item.
                cboChild.Enabled = False
            End If
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only one suppliers window exists; reassigning Opener makes the existing one send its choice
    ''' back to this form.
    ''' </summary>
    Private Sub btnSuppliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuppliers.Click
        If fSuppliers Is Nothing Then
            fSuppliers = New frmSuppliers(Me)
            fSuppliers.StartPosition = FormStartPosition.CenterScreen
            fSuppliers.MdiParent = fMain
            fSuppliers.Show()
        Else
            fSuppliers.Opener = Me
            fSuppliers.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Runs when a child code under a cumulator changes; it fills the outcome types for that child
    ''' and shows the child's balance.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged

        Dim ci As cComboItem
        Dim row As DataRow
        If IsPopulating Then Exit Sub 'Αν βρίσκεται εν μέσω γεμίσματος


        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        ' The placeholder has ID 0, so choosing it empties the balance and disables the outcome
        ' types.
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")
            If CType(cboChild.SelectedItem, cComboItem).Amount > 0 Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If
            Dim cc1 As cComboItem = CType(cboChild.SelectedItem, cComboItem)
            row = Nothing
            ci = Nothing

            ' Unlike the parent handler, no sort order is given, so the reasons appear in table
            ' order.
            For Each row In tblOutcomeTypes.Select("idDrawingBudget=" & cc1.ID)
                ci = New cComboItem(row)
                cboOutcomeType.Items.Add(ci)
            Next
            cboOutcomeType.Enabled = True
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
        End If
    End Sub

End Class
