Public Class frmOutcomeMTPY

    Private tblOutcomeTypes As DataTable 'Πίνακας αιτιολογικών
    Private tblInvoiceTypes As DataTable 'Πίνακας τύπων παραστατικών
    Private tblCumulators As DataTable 'Πίνακας συγκεντρωτικών
    Private tblCodes As DataTable 'Πίνακας με τα κεφάλαια προϋπολογισμού που ανήκουν στο τρέχον προϋπολογισμό

    ''' <summary>
    ''' Holds the latest stored order date, read again just before saving. When tblOutcomes has no
    ''' rows the query returns a database null.
    ''' </summary>
    Private PrevDate 'A date used for validation
    Private NextDate 'A date used for validation
    ''' <summary>
    ''' While True, the selection handlers return at once, so refilling the combos does not cascade
    ''' into dependent combos.
    ''' </summary>
    Private IsPopulating As Boolean 'Flag used to avoid events triggering during population of combos
    Private Supplier As ListViewItem 'ListView item which holds the supplier info

    Private TXT As New clsAmoutText
    ''' <summary>
    ''' Fixed at construction and shown in a disabled textbox. Save stores this value, not the
    ''' textbox text.
    ''' </summary>
    Private mAmount As Decimal 'Ποσό
    ''' <summary>
    ''' Set once the payment order has been created and reset by ClearFields. While True, Save refuses to store the
    ''' same order again.
    ''' </summary>
    Private OutcomeSaved As Boolean '΄Ενδειξη ότι έχει χρησιμοποιηθεί η αποθήκευση του εντάλματος για να μην υπάρχει δεύτερη φορα

    ''' <summary>
    ''' Init runs before InitializeComponent, which works only because Init touches no control: it
    ''' fills the lookup tables and PrevDate. A control reference added to Init would still be
    ''' Nothing at that point.
    ''' </summary>
    Public Sub New(ByVal Amount As Decimal)


        'Number to be payed
        Me.mAmount = Amount

        'Run initializations
        Call Init()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmOutcomeMTPY_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        'Ενημέρωση μεταβλητής που κρατάει την ενεργή φόρμα
        myMod.ActivatedForm = Me

        'Ενημέρωση κατάστασης ενεργειών
        myMod.ButtonStates()

    End Sub

    ''' <summary>
    ''' Removes the form under the same key used when it was added in Load, and clears the shared
    ''' reference so it does not point to a closed form.
    ''' </summary>
    Private Sub frmOutcomeMTPY_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'Αφαίρεση της φόρμας από την collection
        If myMod.LoadedForms.Count > 0 Then myMod.RemoveForm("fOutcomeMTPY")

        'Ενημέρωση χαρακτηριστικών Control Box
        myMod.Deactivating()

        'Μηδενισμός μεταβλητής φόρμας στην Main
        myMod.fOutcomeMTPY = Nothing

    End Sub

    ''' <summary>
    ''' Order matters here. PopulateCombos adds the blank index 0 items that ClearFields selects.
    ''' ClearFields resets txtAmount to zero, so the amount and its text must be loaded after it.
    ''' </summary>
    Private Sub frmOutcomeMTPY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Ορισμός του γονικού παραθύρου
        Me.MdiParent = myMod.fMain

        'Προσθήκη στην Collection
        myMod.LoadedForms.Add(Me, "fOutcomeMTPY", Nothing, Nothing)

        'Τίτλος
        Me.Text = "Ένταλμα πληρωμής για την απόδοση κρατήσεων υπέρ Μ.Τ.Π.Υ."

        'Load combos
        Call PopulateCombos()

        'Εκκαθάριση κενών
        Call ClearFields()

        'Φόρτωση ποσού
        txtAmount.Text = mAmount.ToString("C")

        'Αλφαριθμητική μεταφορά Ευρώ
        lblAmountText.Text = TXT.LongToEuroFullText(mAmount, myMod.EuroTextFormats.FirstPerson)

    End Sub
    ''' <summary>
    ''' Loads one supplier by id into a ListViewItem with the layout SetSupplier expects: Text is
    ''' the category, SubItems 1 to 3 are title, AFM and DOY. Any result other than exactly one row
    ''' that is read clears Supplier, so validation then reports that no supplier is selected.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)

        Dim MyRow As DataRow = Nothing

        'Εκκαθάριση σφαλμάτων
        myMod.Exc = ""

        Try

            'Instantiation ListView
            Supplier = New ListViewItem

            'Clear dataset
            myMod.ClearDataset()

            'Set query
            myMod.adGen.SelectCommand = myMod.cmdTXT
            myMod.cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            myMod.Conn.Open()
            myMod.adGen.Fill(myMod.dsGen, "supplier")

            'Bind the row
            If myMod.dsGen.Tables("supplier").Rows.Count = 1 Then

                'Get the row
                MyRow = myMod.dsGen.Tables("supplier").Rows(0)

                'Store ID to the lvSuppliers item tag for use it during save
                Supplier.Tag = IDSupplier

                'The category is the first item of the string
                Supplier.Text = MyRow.Item("Category")

                'Load titles information from the source row
                Supplier.SubItems.Add(MyRow.Item("Title"))
                Supplier.SubItems.Add(MyRow.Item("AFM"))
                Supplier.SubItems.Add(MyRow.Item("DOY"))

                'Fun with strings
                lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text

            Else

                'It seems that we can have no data
                Supplier = Nothing
                lblSupplier.Text = ""

            End If

        Catch exc As Exception

            'Πιάσιμο εξαίρεσης
            myMod.Exc = exc.Message
            Supplier = Nothing

        Finally

            'Close connection
            myMod.Conn.Close()

        End Try

        If myMod.Exc.Length > 0 Then

            'Log the error
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")

            'Show the error
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

        End If

    End Sub
    ''' <summary>
    ''' Loads the lookups for the current budget. usp_GetOutcomeLookups must return four result sets
    ''' in this order: codes, invoice types, outcome types, cumulators. They are named by position,
    ''' so reordering them in the procedure swaps the tables.
    ''' </summary>
    Private Sub Init()

        Dim prmIDBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        'Clear error message
        myMod.Exc = ""

        ' The parameter is cleared both after use and in Finally, so the shared cmdSP is not left
        ' with @idBudget when an exception occurs.
        Try

            'Clear dataset
            myMod.ClearDataset()

            'Set the value of the parameter
            prmIDBudget.Value = myMod.Organization.Budget.IdBudget

            'Add parameter
            myMod.cmdSP.Parameters.Add(prmIDBudget)

            'Επιλογή SP
            myMod.cmdSP.CommandText = "usp_GetOutcomeLookups"

            'Προσθήκη στο Adapter
            myMod.adGen.SelectCommand = myMod.cmdSP

            'Άνοιγμα Σύνδεσης
            myMod.Conn.Open()

            'Fill dataSet
            myMod.adGen.Fill(myMod.dsGen)

            'Give table names
            myMod.dsGen.Tables(0).TableName = "codes"
            ' The names set here are the keys used by every Select on these tables in the rest of
            ' the form.
            myMod.dsGen.Tables(1).TableName = "invoicetypes"
            myMod.dsGen.Tables(2).TableName = "outcometypes"
            myMod.dsGen.Tables(3).TableName = "cums"

            'Αντικείμενα Πινάκων
            tblOutcomeTypes = myMod.dsGen.Tables("outcometypes")
            tblInvoiceTypes = myMod.dsGen.Tables("invoicetypes")
            tblCodes = myMod.dsGen.Tables("codes")
            tblCumulators = myMod.dsGen.Tables("cums")

            'Clear this parameter from the command
            myMod.cmdSP.Parameters.Clear()

            'Βρες την προηγούμενη μέρα
            myMod.cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"

            'Παραχώρησε την ημερομηνία
            PrevDate = myMod.cmdTXT.ExecuteScalar

            'Initialize next date (when adding the last day of the year is the current one)
            NextDate = Nothing

        Catch exc As Exception

            'Πιάσιμο εξαίρεσης
            myMod.Exc = exc.Message

        Finally

            'Κλείσιμο Σύνδεσης
            myMod.Conn.Close()

            'Clear command
            myMod.cmdSP.Parameters.Clear()

        End Try

        If myMod.Exc.Length > 0 Then

            'Log the error
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")

            'Show the error
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

        End If

    End Sub

    ''' <summary>
    ''' LST must have at least four columns in the same layout InitSupplier builds, and its Tag must
    ''' hold the supplier id sent on save.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)

        'Set supplier property
        Supplier = LST

        'Fun with strings 
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text

    End Sub

    ''' <summary>
    ''' Must run after PopulateCombos, because SelectedIndex = 0 needs the blank items. With
    ''' IsPopulating now False, selecting index 0 in cboBudgetCodes fires its handler, which sees ID
    ''' 0, clears the balance label and disables the dependent combos.
    ''' </summary>
    Private Sub ClearFields()

        'Ενημέρωση κουμπιών
        myMod.ButtonStates()

        'Καθαρισμός πεδίων
        txtAmount.Text = Decimal.Zero.ToString("0.00")
        txtReceipt.Text = ""
        cboBudgetCodes.SelectedIndex = 0
        cboInvoiceType.SelectedIndex = 0
        cboOutcomeType.SelectedIndex = 0
        cboBudgetCodes.Text = ""
        cboInvoiceType.Text = ""
        cboOutcomeType.Text = ""
        lblSupplier.Text = ""
        txtComments.Text = ""

        'Clear subcodes combo
        cboChild.Items.Clear()
        cboChild.Enabled = False

        'Disable outcome types combo until the selection of budget code
        cboOutcomeType.Enabled = False

        ' When the budget year is not the current year, both dates default to the last day of the
        ' budget year, so the order date passes the in-year check. The string is converted to a
        ' date using the current culture, so this relies on day-first date order.
        If Now.Year <> myMod.Organization.Budget.BudgetYear Then

            'Ορισμός ημερομηνίας εντάλματος
            DateOutcome.Value = "31/12/" & myMod.Organization.Budget.BudgetYear

            'Ορισμός ημερομηνίας παραστατικού
            DateBill.Value = "31/12/" & myMod.Organization.Budget.BudgetYear

        Else

            'Ορισμός ημερομηνίας εντάλματος
            DateOutcome.Value = Now

            'Ορισμός ημερομηνίας παραστατικού
            DateBill.Value = Now

        End If

        'Enable and clear bill date
        DateBill.Enabled = True
        ' An unchecked bill date means none was given. Validation then skips the bill date check,
        ' and Save sends DBNull.
        DateBill.Checked = False

        'Clear supplier
        Supplier = Nothing

        'Reset the outcome saved flag
        OutcomeSaved = False

    End Sub

    ''' <summary>
    ''' Fills the budget code and invoice type combos, each with a blank first item whose ID is 0.
    ''' Validation treats ID 0 as "nothing selected". Outcome types are not filled here; they are
    ''' loaded per chosen code by the selection handlers.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim MyRow As DataRow = Nothing 'A table row
        Dim MyItem As cComboItem = Nothing 'An item object
        Dim i As Integer = 0
        Dim SR() As DataRow = Nothing

        'Clear error message
        myMod.Exc = ""

        Try

            'Ορισμός ότι δέν θα τρέξουν γεγονότα αλλαγής δείκτη του combo
            IsPopulating = True

            'Clear the combos and their text
            cboBudgetCodes.Items.Clear()
            cboInvoiceType.Items.Clear()
            cboOutcomeType.Items.Clear()
            cboBudgetCodes.Text = ""
            cboInvoiceType.Text = ""
            cboOutcomeType.Text = ""

            'Προσθήκη αδειανού
            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboInvoiceType.Items.Add(New cComboItem("", 0))
            cboOutcomeType.Items.Add(New cComboItem("", 0))

            'Load leaves security codes combo
            SR = tblCodes.Select("CumulateTo=0", "Title ASC")

            'Βρόχος επεξεργασίας
            For i = 0 To SR.Length - 1

                'Promote row
                MyRow = SR(i)

                'Instantiate a new item object
                MyItem = New cComboItem

                'Load item object properties
                MyItem.ID = MyRow("idDrawingBudget")
                ' ForecastRest is the available balance of a leaf code. Save compares the amount
                ' against it and the handlers show it in lblForecastRest.
                MyItem.Amount = MyRow("ForecastRest")
                MyItem.Text = MyRow("BudgetCode") & ": " & MyRow("Title")

                'Cumulative code is used for displaying subcodes
                MyItem.IsCumulator = False

                'Add item to the combo
                cboBudgetCodes.Items.Add(MyItem)

            Next

            'Load cumulative security codes combo
            For Each MyRow In tblCumulators.Rows

                'Instantiate a new item object
                MyItem = New cComboItem

                'Load item object properties
                MyItem.ID = MyRow("idDrawingBudget")
                MyItem.Text = MyRow("BudgetCode") & ": " & MyRow("Title")
                ' Cumulators carry no balance of their own. The expense must go to one of their
                ' child codes, which are listed in cboChild.
                MyItem.Amount = 0
                MyItem.IsCumulator = True

                'Add item to the combo
                cboBudgetCodes.Items.Add(MyItem)

            Next

            'Συμπλήρωση combo Τύποι παραστατικών
            For Each MyRow In tblInvoiceTypes.Rows

                'Exclude invoice types with the flag "isForAPD" set to true
                If Not MyRow("isForAPD") Then

                    'Φόρτωσε πάνω στο αντικείμενο τα χαρακτηριστικά
                    'του πράξεως
                    cboInvoiceType.Items.Add(New cComboItem(MyRow))

                End If

            Next

            'Επίλεξε από το combo
            cboBudgetCodes.SelectedIndex = 0
            cboInvoiceType.SelectedIndex = 0
            cboOutcomeType.SelectedIndex = 0

            'Ενημέρωση ότι τελειώσαν οι μαζικές εισαγωγές στο combo
            IsPopulating = False

        Catch exc As Exception

            'Πιάσιμο εξαίρεσης
            myMod.Exc = exc.Message

        End Try

        If myMod.Exc.Length > 0 Then

            'Κατάγραψε το σφάλμα
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")

            'Define message
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

        End If

    End Sub


    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so one message lists all
    ''' problems. The message box is shown here, so callers only need to exit on False. Checks after
    ''' the date comparison can only turn the result to False, never back to True.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim Result As clsCompareResult 'Dates compare result

        'This function checks the validity of the fields of the form

        'Αρχικοποίηση αποτελέσματος
        FieldsValid = True

        'Initialize error message
        Dim ErrMSG As String = ""

        'Έλεγχος ορθότητας ημερομηνίας εντάλματος v1.3.5 - Αντικατάσταση ελέγχων από συνάρτηση
        Result = myMod.CompareDates(DateOutcome.Value, PrevDate, NextDate, myMod.FormStates.CreateNew, myMod.Purposes.OUTCOME, Nothing)

        'Ανάγνωση αποτελέσματος
        FieldsValid = Result.Result

        'Συλλογή μυνήματος
        ErrMSG = ErrMSG & Result.Message & vbNewLine

        'Έλεγχος αν η ημερομηνία είναι εντός χρήσης
        If myMod.Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & myMod.Organization.Budget.BudgetYear & ")." & vbNewLine
        End If

        'If bill date is entered assure that it is not later than the outcome date
        If DateBill.Checked Then
            ' A bill dated the same as the order passes; only a later bill date is rejected.
            If DateOutcome.Value.Date < DateBill.Value.Date Then
                FieldsValid = False
                ErrMSG = ErrMSG & "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbNewLine
            End If
        End If

        'Έλεγχος Επιλογής Κεφαλαίου
        If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbNewLine
        Else
            'If this code is a cumulator is needed to select a proper subcode,  because the expense will be done in a lower level budget code
            If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then

                'If there is no sub code selected
                If DirectCast(cboChild.SelectedItem, cComboItem).ID = 0 Then
                    FieldsValid = False
                    ErrMSG = ErrMSG & "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbNewLine
                End If

            End If
        End If

        'Έλεγχος Επιλογής Αιτιολογίας
        If Trim(cboOutcomeType.Text).Length = 0 Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία." & vbNewLine
        End If

        'Έλεγχος επιλογής προμηθευτή
        If Supplier Is Nothing Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Δεν έχετε επιλέξει προμηθευτή." & vbNewLine
        End If

        'Έλεγχος Επιλογής τύπου παραστατικού
        If Trim(cboInvoiceType.Text).Length = 0 Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Δεν έχετε επιλέξει ή πληκτρολογήσει το είδος παραστατικού." & vbNewLine
        End If

        'Έλεγχος Συμπλήρωσης αρ. παραστατικού
        If Trim(txtReceipt.Text).Length = 0 Then
            FieldsValid = False
            ErrMSG = ErrMSG & "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό." & vbNewLine
        End If

        'If the fields contain errors gather this information
        If Not FieldsValid Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & ErrMSG, MsgBoxStyle.Exclamation, myMod.MSGActCancel)

    End Function

    ''' <summary>
    ''' Saves in two stages. First it validates, reads the available balance of the chosen leaf code
    ''' and asks for confirmation. Then it creates the payment order and, only if the order gets an
    ''' id above zero, the withholding remittance statement. OutcomeSaved is set once the order has
    ''' been created, so only an attempt that created no order can be retried.
    ''' </summary>
    Public Sub Save()

        'Check whether the outcome is already saved
        If OutcomeSaved Then
            MsgBox("Η δήλωση έχει ήδη καταχωρηθεί", MsgBoxStyle.Exclamation, "Ακύρωση ενέργειεας")
            Exit Sub
        End If

        Dim MyRow As DataRow = Nothing 'Χρησιμοποιείται για την εύρεση της εγγραφής που αντιστοιχεί στο επιλεγμένο στο combo
        Dim RowsAffected As Integer = 0 'Αριθμός εγγραφών που επηρεάστηκαν από την ενημέρωση

        'Local variables
        Dim idOutcome As Long = 0 'To idOutcome του καταχωρηθέντος αντλήματος πληρωμής
        Dim TmpAmount As Decimal = 0 'A temporary placeholder for the amount
        Dim idStatement As Integer = 0
        Dim idOutcome2 As Integer = 0
        Dim TaxAmount As Integer = 0

        'Αδειάστε το αρχικό μήνυμα λάθους
        myMod.Exc = ""

        Try

            'Recheck fields validity
            If Not FieldsValid() Then Exit Sub

            'Retrieve Available forecast $ whether the code has been selected from the main combo or subcodes combo
            If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                TmpAmount = DirectCast(cboChild.SelectedItem, cComboItem).Amount
            Else
                TmpAmount = DirectCast(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If

        Catch exc As Exception

            'Πιάσιμο εξαίρεσης
            myMod.Exc = exc.Message

        End Try

        If myMod.Exc.Length > 0 Then

            'Κατάγραψε το σφάλμα
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")

            'Define message
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

            'Έξοδος
            Exit Sub

        Else

            'Έλεγχος αποθέματος γι' αυτό το είδος και ψηλά
            If mAmount > TmpAmount Then

                'Αντιδρομικό μήνυμα
                If (MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & "" & vbNewLine & vbNewLine & _
                               "ΠΡΟΣΟΧΗ!" & vbNewLine & "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbNewLine & vbNewLine & _
                               "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.No) Then

                    'Jump to the exit
                    Exit Sub

                End If

            Else

                'Απλό μήνυμα αν όλα εντος ...

                'Αντιδρομικό μήνυμα
                If (MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbNewLine & myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.No) Then

                    'Jump to the exit
                    Exit Sub

                End If

            End If

            'Έλεγχος αν το Ποσό είναι μηδέν
            If CDec(Trim(txtAmount.Text)) = 0 Then

                'Αντιδρομικό μήνυμα
                If (MsgBox("ΠΡΟΣΟΧΗ!" & vbNewLine & "Το ποσό του εντάλματος είναι μηδενικό." & vbNewLine & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.No) Then

                    'Έξοδος
                    Exit Sub

                End If

            End If

        End If

        'Configure input parameters
        Dim prmIDBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIDOutcome As New VistaDB.Provider.VistaDBParameter("@idOutcome", VistaDB.VistaDBType.BigInt, 8, 1)
        Dim prmIDBill As New VistaDB.Provider.VistaDBParameter("@idBill", VistaDB.VistaDBType.BigInt, 8, 1)
        Dim prmOutcomeType As New VistaDB.Provider.VistaDBParameter("@OutcomeType", VistaDB.VistaDBType.NVarChar, 100, 1)
        Dim prmIDDrawingBudget As New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIDSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmInvoiceType As New VistaDB.Provider.VistaDBParameter("@InvoiceType", VistaDB.VistaDBType.NVarChar, 100, 1)
        Dim prmReceipt As New VistaDB.Provider.VistaDBParameter("@Receipt", VistaDB.VistaDBType.NVarChar, 20, 1)
        Dim prmAmount As New VistaDB.Provider.VistaDBParameter("@Amount", VistaDB.VistaDBType.Money)
        Dim prmFPA As New VistaDB.Provider.VistaDBParameter("@FPA", VistaDB.VistaDBType.Money)
        Dim prmIDUser As New VistaDB.Provider.VistaDBParameter("@idUser", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmAmountText As New VistaDB.Provider.VistaDBParameter("@AmountText", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim prmDateOutcome As New VistaDB.Provider.VistaDBParameter("@DateOutcome", VistaDB.VistaDBType.DateTime)
        Dim prmDateBill As New VistaDB.Provider.VistaDBParameter("@DateBill", VistaDB.VistaDBType.DateTime)
        Dim prmComments As New VistaDB.Provider.VistaDBParameter("@Comments", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim prmTaxPercent As New VistaDB.Provider.VistaDBParameter("@TaxPercent", VistaDB.VistaDBType.Decimal)
        Dim prmTaxAmount As New VistaDB.Provider.VistaDBParameter("@TaxAmount", VistaDB.VistaDBType.Money)
        Dim prmTaxComments As New VistaDB.Provider.VistaDBParameter("@TaxComments", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim prmTaxPurpose As New VistaDB.Provider.VistaDBParameter("@TaxPurpose", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmMTPYPercent As New VistaDB.Provider.VistaDBParameter("@MTPYPercent", VistaDB.VistaDBType.Decimal)
        Dim prmMTPYStampPercent As New VistaDB.Provider.VistaDBParameter("@MTPYStampPercent", VistaDB.VistaDBType.Decimal)
        Dim prmMTPYOGAPercent As New VistaDB.Provider.VistaDBParameter("@MTPYOGAPercent", VistaDB.VistaDBType.Decimal)
        Dim prmIKAEmployerPercent As New VistaDB.Provider.VistaDBParameter("@IKAEmployerPercent", VistaDB.VistaDBType.Decimal)
        Dim prmIKAEmployeePercent As New VistaDB.Provider.VistaDBParameter("@IKAEmployeePercent", VistaDB.VistaDBType.Decimal)
        Dim prmMTPYAmount As New VistaDB.Provider.VistaDBParameter("@MTPYAmount", VistaDB.VistaDBType.Money)
        Dim prmMTPYStampAmount As New VistaDB.Provider.VistaDBParameter("@MTPYStampAmount", VistaDB.VistaDBType.Money)
        Dim prmMTPYOGAAmount As New VistaDB.Provider.VistaDBParameter("@MTPYOGAAmount", VistaDB.VistaDBType.Money)
        Dim prmIKAEmployerAmount As New VistaDB.Provider.VistaDBParameter("@IKAEmployerAmount", VistaDB.VistaDBType.Money)
        Dim prmIKAEmployeeAmount As New VistaDB.Provider.VistaDBParameter("@IKAEmployeeAmount", VistaDB.VistaDBType.Money)
        Dim prmToCustSup As New VistaDB.Provider.VistaDBParameter("@ToCustSup", VistaDB.VistaDBType.Bit, 1, 1)

        ' Exit Sub inside this Try still runs Finally, so the connection is closed and the shared
        ' cmdSP parameters are cleared on every exit path.
        Try

            'Πήγαινε την εστίαση στο πεδίο της ημερομηνίας εντάλματος
            DateOutcome.Focus()

            'Φόρτωση παραμέτρων
            prmIDBudget.Value = myMod.Organization.Budget.IdBudget
            prmIDOutcome.Value = 0
            prmOutcomeType.Value = Trim(cboOutcomeType.Text)
            ' For a cumulator, the expense is booked on the selected child code, never on the
            ' cumulator itself.
            If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                prmIDDrawingBudget.Value = DirectCast(cboChild.SelectedItem, cComboItem).ID
            Else
                prmIDDrawingBudget.Value = DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            prmIDSupplier.Value = Supplier.Tag
            prmInvoiceType.Value = Trim(cboInvoiceType.Text)
            prmReceipt.Value = myMod.GreekCharToASCII(Trim(txtReceipt.Text))
            ' Rounds to two decimals through formatting, e.g. 120.456 becomes 120.46. The format
            ' and CDec use the same culture, so the round trip holds.
            prmAmount.Value = CDec(mAmount.ToString("0.00"))
            ' This order records no VAT, tax or withholding amounts of its own; all of these are
            ' sent as zero.
            prmFPA.Value = 0
            prmTaxPercent.Value = 0
            prmTaxAmount.Value = 0
            prmTaxPurpose.Value = myMod.TaxTypes.Regular
            prmTaxComments.Value = ""
            prmMTPYPercent.Value = 0
            prmMTPYStampPercent.Value = 0
            prmMTPYOGAPercent.Value = 0
            prmIKAEmployerPercent.Value = 0
            prmIKAEmployeePercent.Value = 0
            prmMTPYAmount.Value = 0
            prmMTPYStampAmount.Value = 0
            prmMTPYOGAAmount.Value = 0
            prmIKAEmployerAmount.Value = 0
            prmIKAEmployeeAmount.Value = 0
            prmToCustSup.Value = 1
            prmIDUser.Value = myMod.LoggedUser.IdUser
            ' This is the same amount-in-words text shown in lblAmountText.
            prmAmountText.Value = TXT.LongToEuroFullText(mAmount, myMod.EuroTextFormats.FirstPerson)
            prmComments.Value = Trim(txtComments.Text)
            prmDateOutcome.Value = DateOutcome.Value

            'Φόρτωση παραμέτρου Ημερομηνίας στοιχείου
            If DateBill.Checked Then
                prmDateBill.Value = DateBill.Value
            Else
                prmDateBill.Value = DBNull.Value
            End If

            'Fix value for idBill that should stay zero for Budget Code Outcomes
            prmIDBill.Value = 0

            'Φόρτωση παραμέτρων στο αντικείμενο Διαδικασίας
            myMod.cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() { _
                                            prmIDBudget, _
                                            prmIDBill, _
                                            prmOutcomeType, _
                                            prmIDDrawingBudget, _
                                            prmIDSupplier, _
                                            prmInvoiceType, _
                                            prmReceipt, _
                                            prmAmount, _
                                            prmFPA, _
                                            prmIDUser, _
                                            prmAmountText, _
                                            prmDateOutcome, _
                                            prmDateBill, _
                                            prmComments, _
                                            prmTaxPurpose, _
                                            prmTaxPercent, _
                                            prmTaxAmount, _
                                            prmTaxComments, _
                                            prmMTPYPercent, _
                                            prmMTPYStampPercent, _
                                            prmMTPYOGAPercent, _
                                            prmIKAEmployerPercent, _
                                            prmIKAEmployeePercent, _
                                            prmMTPYAmount, _
                                            prmMTPYStampAmount, _
                                            prmMTPYOGAAmount, _
                                            prmIKAEmployerAmount, _
                                            prmIKAEmployeeAmount, _
                                            prmToCustSup})

            'Ορισμός εντολής
            myMod.cmdSP.CommandText = "usp_CreateOutcomeInvoice"

            'Άνοιξε σύνδεση
            myMod.Conn.Open()

            'Βρες την προηγούμενη μέρα
            myMod.cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"

            'Παραχώρησε την ημερομηνία
            PrevDate = myMod.cmdTXT.ExecuteScalar

            'Initialize next date (when adding the last day of the year is the current one)
            NextDate = Nothing

            'Run validations
            If Not FieldsValid() Then Exit Sub

            'Τρέξε την εντολή
            idOutcome = myMod.cmdSP.ExecuteScalar

            'Set Tax Purpose to regular before creating statement
            prmTaxPurpose.Value = myMod.TaxTypes.Regular

            ' The order procedure returns the new order id. Zero or less means nothing was
            ' created, and then no statement is created and no actions are logged.
            If idOutcome > 0 Then

                'The order exists from here on, so it must not be stored again
                OutcomeSaved = True

                'Clear commands parameters
                myMod.cmdSP.Parameters.Clear()

                'Configure statement parameters
                myMod.cmdSP.Parameters.Add(prmIDBudget)
                ' prmIDOutcome is not in the order's parameter list. It is used only here, to link
                ' the statement to the order just created.
                myMod.cmdSP.Parameters.Add(prmIDOutcome)
                prmIDBudget.Value = myMod.Organization.Budget.IdBudget
                prmIDOutcome.Value = idOutcome

                'Get statement id
                myMod.cmdSP.CommandText = "usp_CreateMTPYStatement"
                ' idStatement is kept for the statement report offered after a successful save.
                idStatement = myMod.cmdSP.ExecuteScalar

                'Καταγραφή ενέργειας Εντάλματος
                myMod.LogUserAction(myMod.UserActions.OutcomeInsert, "ΕΝΤΑΛΜΑ " & idOutcome & ", " & DateOutcome.Value.ToString(myMod.FormatDateSimple) & ", " & mAmount.ToString("C"), False)

                'Καταγραφή ενέργειας Κατάστασης
                myMod.LogUserAction(myMod.UserActions.MTPYStatementInsert, "ΚΑΤΑΣΤΑΣΗ ΑΠΟΔΟΣΗΣ ΚΡΑΤΗΣΕΩΝ Μ.Τ.Π.Υ. " & idStatement & " , " & DateOutcome.Value.ToString(myMod.FormatDateSimple) & ", " & mAmount.ToString("C"), False)

            End If

            'Μείωσε το διαθέσιμο υπόλοιπο όσο αφορά το μονάδικο είδος για ασφάλεια
            If idOutcome > 0 Then
                If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    DirectCast(cboChild.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
                Else
                    DirectCast(cboBudgetCodes.SelectedItem, cComboItem).Amount -= CDec(mAmount.ToString("0.00"))
                End If
            End If

        Catch exc As Exception

            'Πιάσιμο εξαίρεσης
            myMod.Exc = exc.Message

        Finally

            'Κλείσιμο Σύνδεσης
            myMod.Conn.Close()

            'Clear the parameters for next run
            myMod.cmdSP.Parameters.Clear()

        End Try

        ' The error is reported only after Finally, so the connection is already closed when the
        ' message box appears.
        If myMod.Exc.Length > 0 Then

            'Κατάγραψε το σφάλμα
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")

            'Define message
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

        Else

            'Success... Refresh suppliers form
            If idOutcome > 0 Then
                ' The supplier is marked as used only when an order was actually created.
                If Not myMod.fSuppliers Is Nothing Then myMod.fSuppliers.SetSupplierAsUsed(Supplier.Tag)

            'Refresh the statements
            If Not myMod.fMTPY Is Nothing Then myMod.fMTPY.LoadStatements()

            'Set the value to true
            OutcomeSaved = True

            'Display a confirmation message
            If (MsgBox("Η καταχώρηση του εντάλματος πληρωμής και της δήλωσης απόδοσης κρατήσεων υπέρ Μ.Τ.Π.Υ. ολοκληρώθηκε επιτυχώς." & vbNewLine & "Θέλετε να γίνει προβολή και των δύο τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes) Then

                'Check if there is an instance of report
                If myMod.fReportView Is Nothing Then
                    'Instantiate and display the form
                    myMod.fReportView = New frmReportView(idOutcome, frmReportView.ReportTypes.Outcome)
                    ' A report form that is already open is left as it is and not reloaded with
                    ' this order.
                    myMod.fReportView.StartPosition = FormStartPosition.CenterScreen
                    myMod.fReportView.MdiParent = myMod.fMain
                    myMod.fReportView.Show()
                End If

                'Check if there is an instance of report
                If myMod.fMTPYStatementReport Is Nothing Then
                    'Instantiate and display the form
                    myMod.fMTPYStatementReport = New frmMTPYStatementReport(idStatement)
                    myMod.fMTPYStatementReport.StartPosition = FormStartPosition.CenterScreen
                    myMod.fMTPYStatementReport.MdiParent = myMod.fMain
                    myMod.fMTPYStatementReport.Show()
                End If

            End If

            Else

                'Nothing was created
                MsgBox("Το ένταλμα πληρωμής δεν καταχωρήθηκε.", MsgBoxStyle.Exclamation, myMod.MSGActCancel)

            End If

        End If

    End Sub

    ''' <summary>
    ''' For a leaf code, this loads the code's outcome types and shows its balance. For a cumulator,
    ''' it fills cboChild with a prompt item plus the codes whose CumulateTo equals the cumulator's
    ''' ID, sorted by title, and leaves outcome types disabled. Selecting the prompt fires
    ''' cboChild's handler, which keeps outcome types disabled until a real subcode is picked.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged

        'Return if the combo is populated
        If IsPopulating Then Exit Sub

        'Καθαρίστε το πλήκτρο αιτιολογίας και προσθέστε το κενό είδος
        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        'Παρακολούθηση έκβασης Κεφαλαίου Προϋπολογισμού
        If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then

            'In case the current code is a cumulative is needed to populate the child codes combo and
            'to disable the outcome type combo
            If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then

                'Local variables
                Dim MyRow As DataRow
                Dim MyItem As cComboItem

                'Instantiate object for the temporary loading of data into items
                Dim RefItem As cComboItem = Nothing
                RefItem = cboBudgetCodes.SelectedItem
                MyItem = Nothing
                MyRow = Nothing

                'Add the prompt item to the child codes combo
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))

                'Φόρτωση Συγκεντρωτικής κατάταξης Κωδικού Αρμοδιοτήτων
                For Each MyRow In tblCodes.Select("CumulateTo=" & RefItem.ID, "Title ASC")

                    'Create item object
                    MyItem = New cComboItem

                    'Πληρώστε τα χαρακτηριστικά
                    MyItem.ID = MyRow("idDrawingBudget")
                    MyItem.Amount = MyRow("ForecastRest")
                    MyItem.Text = MyRow("BudgetCode") & ": " & MyRow("Title")
                    MyItem.Title = MyRow("BudgetCode") & ": " & MyRow("Title")
                    MyItem.IsCumulator = False

                    'Load the item to the combobox
                    cboChild.Items.Add(MyItem)

                Next

                'Οριοθέτησε τον δείκτη στο πρώτο Στοιχείο
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True

            Else

                'Αλλιώς ορίζουμε τη ροή με τους κωδικούς προϋπολογισμού που έχουν επιλεγεί

                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & DirectCast(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")

                'Αλλάξτε το χρώμα κειμένου
                If DirectCast(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    ' Zero counts as no balance: 0.00 shows red, and only a positive amount shows
                    ' green.
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If

                'Local variables
                Dim MyRow As DataRow
                Dim MyItem As cComboItem

                'Instantiate object for the temporary loading of data into items
                Dim RefItem As cComboItem = Nothing
                ' The ID is numeric, so the filter string takes the form "idDrawingBudget=12".
                RefItem = cboBudgetCodes.SelectedItem
                MyRow = Nothing
                MyItem = Nothing

                'Φόρτωση αιτιολογικών - Test with budget code
                For Each MyRow In tblOutcomeTypes.Select("idDrawingBudget=" & RefItem.ID, "Title ASC")

                    'Create item object
                    MyItem = New cComboItem(MyRow)

                    'Add item to the combo
                    cboOutcomeType.Items.Add(MyItem)

                Next

                'Enable outcome type combo
                cboOutcomeType.Enabled = True

            End If


        Else

            'Αν είναι επιλεγμένος ο πρώτος δείκτης, στείλε και ομάδα 
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Only one supplier form is kept. A new one receives this form in its constructor, and an
    ''' existing one has Opener pointed back here before being activated.
    ''' </summary>
    Private Sub btnSuppliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuppliers.Click

        'Αν η φόρμα Προμηθευτών είναι κλειστή...
        If myMod.fSuppliers Is Nothing Then

            'Ενημέρωση του σχετικού αντικειμένου
            myMod.fSuppliers = New frmSuppliers(Me)

            'Σημείο Εμφάνισης
            myMod.fSuppliers.StartPosition = FormStartPosition.CenterScreen

            'Εμφάνιση φόρμας
            myMod.fSuppliers.MdiParent = myMod.fMain
            myMod.fSuppliers.Show()

        Else

            'Ενημέρωση της ιδιότητας που ορίζει τον Αποστολέα της φόρμας
            myMod.fSuppliers.Opener = Me

            'Εστίαση στη φόρμα
            myMod.fSuppliers.Activate()

        End If

    End Sub

    ''' <summary>
    ''' Same as the budget code handler, but for subcodes. Its balance and outcome types replace
    ''' those of the parent cumulator.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged

        'Return if the combo is populating
        If IsPopulating Then Exit Sub

        'Clear out combos
        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        'Παρακολούθηση έκβασης Υποκατηγορίας Κεφαλαίου Προϋπολογισμού
        If DirectCast(cboChild.SelectedItem, cComboItem).ID > 0 Then

            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & DirectCast(cboChild.SelectedItem, cComboItem).Amount.ToString("c")

            'Αλλάξτε το χρώμα κειμένου
            If DirectCast(cboChild.SelectedItem, cComboItem).Amount > 0 Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If

            'Local variables
            Dim MyRow As DataRow = Nothing
            Dim MyItem As cComboItem = Nothing

            'Instantiate object for the temporary loading of data into items
            Dim RefItem As cComboItem = Nothing
            RefItem = cboChild.SelectedItem
            MyItem = Nothing
            MyRow = Nothing

            'Φόρτωση αιτιολογικών
            For Each MyRow In tblOutcomeTypes.Select("idDrawingBudget=" & RefItem.ID)

                'Create item object
                MyItem = New cComboItem(MyRow)

                'Add item to the combo
                cboOutcomeType.Items.Add(MyItem)

            Next

            'Enable outcome types combo
            cboOutcomeType.Enabled = True

        Else

            'Αν είναι επιλεγμένος ο πρώτος δείκτης
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False

        End If

    End Sub

End Class
