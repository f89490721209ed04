' Turns a recorded labor entry into a payment order and can then send the change to the online
' service reached through WFSercice. The constructor loads lookup tables and the single
' LaborOutcomes row into DataTables; Load fills the combos, then LoadLaborOutcome shows the stored
' amounts and recomputed taxes and selects the saved budget code. Save checks FieldsValid, warns
' on budget overrun, calls usp_LaborToOutcome and, when a positive id comes back, marks the
' caller's grid row and offers an upload. The upload runs on BGW, reports through UpdateProgress
' and passes its outcome to RunWorkerCompleted in the Exc and DateUPDRet fields. IsPopulating
' silences the combo handlers while lists are filled or an upload runs.
#Region "Imports"
Imports VistaDB
Imports VistaDB.Provider
Imports System.Threading
Imports System.ComponentModel
#End Region

Public Class frmOutcomeLabor

#Region "Declarations"
    ''' <summary>
    ''' Together with mIdLabor, the key of the LaborOutcomes row this form reads, converts and later
    ''' uploads; every query here filters on both.
    ''' </summary>
    Private mIdOutcome As Integer
    Private mIdLabor As Integer
    Private mFormState As FormStates

    ''' <summary>
    ''' Row of the caller's grid. Its cells feed the header labels on Load, and Save overwrites
    ''' several of them after a successful conversion.
    ''' </summary>
    Private mGridRow As DataGridViewRow

    ''' <summary>
    ''' Holds the one LaborOutcomes row found by GetLookupData; LoadLaborOutcome reads Rows(0), so
    ''' an empty table ends in the caught exception path.
    ''' </summary>
    Private tblOutcome As DataTable

    Private tblSupplier As DataTable

    Private tblOutcomeTypes As DataTable

    Private tblInvoiceTypes As DataTable

    Private tblCumulators As DataTable

    Private tblCodes As DataTable

    Private TXT As New clsAmoutText

    ''' <summary>
    ''' Result of SELECT MAX(DateOutcome), passed to CompareDates in FieldsValid; it can be DBNull
    ''' when tblOutcomes has no rows, hence Object.
    ''' </summary>
    Private PrevDate As Object

    ''' <summary>
    ''' Set to Nothing in GetLookupData and passed as such to CompareDates.
    ''' </summary>
    Private NextDate As Object

    ''' <summary>
    ''' While True, both combo SelectedIndexChanged handlers return at once, so filling lists or
    ''' running an upload does not rebuild dependent combos.
    ''' </summary>
    Private IsPopulating As Boolean

    ''' <summary>
    ''' Built in LoadLaborOutcome from the supplier row, with the supplier id in Tag and category,
    ''' title, AFM, DOY and address as text and sub-items.
    ''' </summary>
    Private Supplier As ListViewItem

    Private BillAmount As Decimal

    Private AmountPaidForBill As Decimal

    Private AmountToPayForBill As Decimal

    ''' <summary>
    ''' Amount column of the loaded row; it feeds the tax calculator in both LoadLaborOutcome and
    ''' Save and is added back to the balance in the correction overrun check.
    ''' </summary>
    Private LoadedOutcomeAmount As Decimal

    Private ExcedingRemCaused As Boolean

    Private ExcededCodes As String

    Private AmountOfInsertedBill As Decimal

    ''' <summary>
    ''' Trimmed title of the first invoice type flagged isForAPD, or an empty string; FieldsValid
    ''' rejects any typed invoice type equal to it, ignoring case.
    ''' </summary>
    Private APDTypeTitle As String

    ''' <summary>
    ''' Id returned by usp_LaborToOutcome; a value above zero means success and is written to the
    ''' grid row's idOfficial and used to open the report. FieldsValid declares its own local Result
    ''' of another type, which hides this field there.
    ''' </summary>
    Private Result As Long = 0

    'Ενημέρωση
    Private IsWorking As Boolean

    ''' <summary>
    ''' Progress control placed on pnlTop by the constructor, shown by PrepareToUpload and hidden in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private PROG As uProgress

    Private UpdateResponse As String

    ''' <summary>
    ''' Response text from UpdateOutcomesState, or "NOCHANGES" when nothing was pending;
    ''' RunWorkerCompleted chooses its message from it, and an empty value means the service gave no
    ''' answer.
    ''' </summary>
    Private DateUPDRet As String

    ''' <summary>
    ''' Public flag set to True only after usp_LaborToOutcome returns a positive id, so callers can
    ''' tell whether the conversion happened.
    ''' </summary>
    Public LaborOutcomeConverted As Boolean

    ''' <summary>
    ''' Signature used by UpdateProgress to re-invoke itself on the UI thread.
    ''' </summary>
    Private Delegate Sub DLGProgress(ByVal MSG As String)
#End Region

#Region "New"
    ''' <summary>
    ''' Stores the keys, mode and grid row before anything else, since GetLookupData uses mIdLabor
    ''' and mIdOutcome in its queries.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, ByVal IdOutcome As Integer, ByVal IdLabor As Integer, ByVal GridRow As DataGridViewRow)
        mFormState = FormState
        mIdOutcome = IdOutcome
        mIdLabor = IdLabor
        mGridRow = GridRow

        PROG = New uProgress
        PROG.Visible = False
        LaborOutcomeConverted = False

        ' Runs before InitializeComponent; it only fills DataTables and touches no controls, so it
        ' does not need them to exist yet.
        GetLookupData()
        InitializeComponent()

        ' Must follow InitializeComponent, which creates pnlTop.
        pnlTop.Controls.Add(PROG)

        PROG.BringToFront()
        ' Centres the progress control in the panel, for example a 600-wide panel and a 200-wide
        ' control give Left = 300 - 100 = 200; PrepareToUpload repeats this in case the panel was
        ' resized.
        PROG.Left = (pnlTop.Width / 2) - (PROG.Width / 2)
        PROG.Top = (pnlTop.Height / 2) - (PROG.Height / 2)
    End Sub
#End Region

#Region "FormEvents"
    Private Sub frmOutcomeLabor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before refreshing the main window's buttons, so the
        ' main Save button reaches this form's Save.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmOutcomeLabor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While an upload is running, closing needs confirmation; answering No cancels the close
        ' and leaves the form and its registration intact.
        If (fOutcomeLabor IsNot Nothing) Then
            'Ελέγχουμε αν εκτελείται σύνδεση.
            If (IsWorking) Then
                If (MsgBox("Πραγματοποιείται αυτή τη στιγμή αποστολή στοιχείων και με το κλείσιμο αυτή της φόρμας θα τερματιστεί." + vbCrLf + "Θέλετε οπωσδήποτε να κλείσετε τη φόρμα αυτή;", MsgBoxStyle.YesNo, "Εργασίες σε εξέλιξη") = MsgBoxResult.No) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Unregisters the form and clears the fOutcomeLabor reference, so a later request creates
        ' a new instance.
        If (LoadedForms.Count > 0) Then
            RemoveForm("fOutcomeLabor")
        End If

        Deactivating()
        fOutcomeLabor = Nothing
    End Sub

    Private Sub frmOutcomeLabor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S goes through the same gate as the main Save button; after a successful save that
        ' button is disabled, so pressing the keys again does nothing.
        If ((e.Control) AndAlso (e.KeyCode = Keys.S)) Then
            If (fMain.btnSave.Enabled) Then
                Save()
            End If
        End If
    End Sub

    Private Sub frmOutcomeLabor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form lives inside fMain and is registered under the same key that FormClosing
        ' removes.
        MdiParent = fMain
        LoadedForms.Add(Me, "fOutcomeLabor")

        lblLabor.Text = mGridRow.Cells("Labor").Value
        lblState.Text = mGridRow.Cells("STATE").Value

        ' SentStatus 1 means initial send and 2 means correction; any other value, including 0,
        ' falls back to the initial-send text.
        If (mGridRow.Cells("SentStatus").Value = 1) Then
            lblRequest.Text = "ΑΡΧΙΚΗ ΑΠΟΣΤΟΛΗ"
        ElseIf (mGridRow.Cells("SentStatus").Value = 2) Then
            lblRequest.Text = "ΔΙΟΡΘΩΣΗ / ΟΡΘΗ ΕΠΑΝΑΛΗΨΗ"
        Else
            'Ποτέ δεν πρέπει να μπεί η τιμή 0 στη λίστα.
            'Όμως αν ΥΠΑΡΧΕΙ θέτουμε την προεπιλεγμένη τιμή ως αρχική αποστολή.
            lblRequest.Text = "ΑΡΧΙΚΗ ΑΠΟΣΤΟΛΗ"
        End If

        ' The combos must be filled before LoadLaborOutcome, which selects the stored ids in them.
        PopulateCombos()

        If (mFormState = FormStates.CreateNew) Then
            Me.Text = "Ενταλματοποίηση δαπάνης (νέα καταχώρηση)"
        Else
            Me.Text = "Ορθή επανάληψη - διόρθωση εντάλματος πληρωμής"
        End If

        LoadLaborOutcome()
    End Sub
#End Region

#Region "General"
    ''' <summary>
    ''' Loads every table the form needs in one open connection. cmdSP, cmdTXT and adGen are reused
    ''' across calls, so their parameters are cleared in Finally; any error is kept in Exc and
    ''' reported once after the connection closes.
    ''' </summary>
    Private Sub GetLookupData()
        Dim row As DataRow = Nothing
        Dim prmOrg As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        Exc = ""

        Try
            ClearDataset()

            'Θέτουμε τον προϋπολογισμό
            APDTypeTitle = ""
            prmOrg.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(prmOrg)

            cmdSP.CommandText = "usp_GetOutcomeLookups"

            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)

            ' The stored procedure returns four result sets that are named by position, so their
            ' order must stay codes, invoice types, outcome types, cumulators.
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"

            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")

            cmdSP.Parameters.Clear()

            cmdTXT.CommandText = "SELECT * FROM LaborOutcomes WHERE idLabor=" & mIdLabor & " AND idOutcome=" & mIdOutcome
            adGen.SelectCommand = cmdTXT

            adGen.Fill(dsGen, "outcome")
            tblOutcome = dsGen.Tables("outcome")
            ' Rows(0) throws when no LaborOutcomes row matches the two ids; the Catch turns that
            ' into a logged error message.
            row = tblOutcome.Rows(0)

            ' The supplier is found by the AFM stored on the outcome row, and its category title
            ' comes from a subquery; LoadLaborOutcome later reads Rows(0) of this result.
            cmdTXT.CommandText = "SELECT idSupplier,Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE AFM=@SupAFM"
            cmdTXT.Parameters.Add(New VistaDBParameter("@SupAFM", row("SupAFM")))
            adGen.Fill(dsGen, "supplier")
            cmdTXT.Parameters.Clear()
            tblSupplier = dsGen.Tables("supplier")

            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            PrevDate = cmdTXT.ExecuteScalar()

            NextDate = Nothing

            cmdSP.Parameters.Clear()
            cmdTXT.CommandText = "SELECT TOP 1 Title FROM LookupInvoiceTypes WHERE isForAPD=1"
            ' ExecuteScalar gives Nothing when no invoice type is flagged isForAPD; comparing a
            ' String with Nothing is also true for an empty string, so both end up as "".
            APDTypeTitle = cmdTXT.ExecuteScalar()

            If (APDTypeTitle = Nothing) Then
                APDTypeTitle = ""
            Else
                APDTypeTitle = Trim(APDTypeTitle)
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
            cmdTXT.Parameters.Clear()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Linear search by ID; when no item matches, the combo keeps its current selection. Setting
    ''' SelectedItem raises SelectedIndexChanged, which fills dependent lists when IsPopulating is
    ''' False.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        For Each Item As cComboItem In CBO.Items
            If (Item.ID = ID) Then
                CBO.SelectedItem = Item
                CBO.Text = Item.Text
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the stored row and its taxes. It runs after PopulateCombos, with IsPopulating back to
    ''' False, so selecting a budget code here fires the handler that fills the child and
    ''' outcome-type lists.
    ''' </summary>
    Private Sub LoadLaborOutcome()
        Dim Amount As Decimal = 0
        Dim FPA As Decimal = 0
        Dim Row As DataRow = Nothing
        Dim Supplier As DataRow = Nothing

        Dim TaxPercent As Decimal = 0
        Dim IKAEmployeePercent As Decimal = 0
        Dim IKAEmployerPercent As Decimal = 0
        Dim MTPYPercent As Decimal = 0

        Dim TaxCalculator As clsTaxCalculator

        Exc = ""

        Try
            Row = tblOutcome.Rows(0)

            LoadedOutcomeAmount = Row("Amount")

            TaxPercent = Row("TaxPercent")

            FPA = Row("FPA")

            MTPYPercent = Row("MTPYPercent")
            IKAEmployeePercent = Row("IKAEmployeePercent")
            IKAEmployerPercent = Row("IKAEmployerPercent")

            ' The calculator works from the stored amount, VAT and percentages; Save later
            ' rebuilds it the same way so the saved amounts match what is shown here.
            TaxCalculator = New clsTaxCalculator(LoadedOutcomeAmount, FPA, TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
            TaxCalculator.CalculateTaxes()

            'Οικονομικά στοιχεία
            txtAmount.Text = LoadedOutcomeAmount.ToString("C")

            txtComments.Text = Row("Comments")

            txtFPA.Text = FPA.ToString("C")

            txtReceipt.Text = Row("Receipt")

            ' Format "P" multiplies by 100, so the stored percent is divided first; for example 20
            ' becomes 0.2 and shows as 20%.
            txtTaxPercent.Text = (TaxPercent / 100).ToString("P")

            DateBill.Text = CDate(Row("DateBill")).ToString(FormatDateSimple)

            ShowEuro(txtAmount)
            ShowEuro(txtFPA)

            ' A code whose CumulateTo is 0 sits directly in cboBudgetCodes. Otherwise its parent
            ' cumulator is selected first, which fills cboChild, and only then can the code itself
            ' be selected in cboChild.
            If (tblCodes.Select("idDrawingBudget=" & Row("idDrawingBudget"))(0)("CumulateTo") = 0) Then
                SelectComboItem(cboBudgetCodes, Row("idDrawingBudget"))
            Else
                SelectComboItem(cboBudgetCodes, tblCodes.Select("idDrawingBudget=" & Row("idDrawingBudget"))(0)("CumulateTo"))
                SelectComboItem(cboChild, Row("idDrawingBudget"))
            End If

            SelectComboItem(cboOutcomeType, Row("idOutcomeType"))
            SelectComboItem(cboInvoiceType, Row("idInvoiceType"))

            'Προμηθευτής
            Supplier = tblSupplier.Rows(0)

            Me.Supplier = New ListViewItem
            Me.Supplier.Tag = Supplier("idSupplier")
            Me.Supplier.Text = "" & Supplier("Category")
            Me.Supplier.SubItems.Add("" & Supplier("Title"))
            Me.Supplier.SubItems.Add("" & Supplier("AFM"))
            Me.Supplier.SubItems.Add("" & Supplier("DOY"))
            Me.Supplier.SubItems.Add("" & Supplier("Address"))

            lblSupplier.Text = Supplier("Category") & ": " & Supplier("Title") & ", Α.Φ.Μ.: " & Supplier("AFM") & ", Δ.Ο.Υ.: " & Supplier("DOY")

            ' These parses undo the currency and percent formatting above by stripping the symbol;
            ' this relies on the current culture showing the euro sign and percent in that form.
            Amount = CDec(Trim(txtAmount.Text.Replace("€", "")))

            TaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))

            If (Trim(txtFPA.Text).Length > 0) Then
                FPA = CDec(Trim(txtFPA.Text.Replace("€", "")))
            End If

            ' Same divide-by-100 trick as for the tax percent; Save parses these texts back into
            ' percentages.
            txtMTPYPercent.Text = CDec(Row("MTPYPercent") / 100).ToString("P")
            txtIKAEmployerPercent.Text = CDec(Row("IKAEmployerPercent") / 100).ToString("P")
            txtIKAEmployeePercent.Text = CDec(Row("IKAEmployeePercent") / 100).ToString("P")

            ' The MTPY figure shown is the sum of the three MTPY parts the calculator produces,
            ' while Save sends each part separately.
            lblMTPYAmount.Text = (TaxCalculator.MTPYAmount + TaxCalculator.MTPYStampAmount + TaxCalculator.MTPYOGAAmount).ToString("C")
            lblIKAEmployerAmount.Text = (TaxCalculator.IKAEmployerAmount).ToString("C")
            lblIKAEmployeeAmount.Text = (TaxCalculator.IKAEmployeeAmount).ToString("C")

            lblPayable.Text = TaxCalculator.Payable.ToString("C")
            ' Tag keeps the unformatted payable Decimal, which Save reads back as the amount to
            ' check against the available balance.
            lblPayable.Tag = TaxCalculator.Payable

            If (TaxCalculator.TaxAmount > 0) Then
                txtTaxComments.Text = "Παρακρατήθηκε φόρος " & (TaxPercent / 100).ToString("P") & " ποσό " & TaxCalculator.TaxAmount.ToString("C")
                lblTaxAmount.Text = TaxCalculator.TaxAmount.ToString("C")
            Else
                txtTaxComments.Text = ""
                lblTaxAmount.Text = TaxCalculator.TaxAmount.ToString("C")
            End If

            ' When the current year is outside the budget year, the outcome date defaults to 31
            ' December of the budget year, so FieldsValid's year check passes without editing.
            If (Date.Now.Year <> Organization.Budget.BudgetYear) Then
                DateOutcome.Value = "31/12/" & Organization.Budget.BudgetYear
            Else
                DateOutcome.Value = Date.Now
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the budget and invoice combos under IsPopulating. Each combo starts with
    ''' a blank item of ID 0, which FieldsValid treats as nothing chosen; outcome types stay empty
    ''' until a budget code is picked.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim Row As DataRow = Nothing
        Dim Item As cComboItem = Nothing
        Dim StartIndex As Integer = 0
        Dim Dates() As DataRow = Nothing

        Exc = ""

        Try
            IsPopulating = True

            cboBudgetCodes.Items.Clear()

            cboInvoiceType.Items.Clear()

            cboOutcomeType.Items.Clear()

            cboChild.Items.Clear()

            cboBudgetCodes.Text = ""

            cboInvoiceType.Text = ""

            cboOutcomeType.Text = ""

            cboBudgetCodes.Items.Add(New cComboItem("", 0))

            cboInvoiceType.Items.Add(New cComboItem("", 0))

            cboOutcomeType.Items.Add(New cComboItem("", 0))

            'Προϋπολογισμός
            cboChild.Enabled = False

            ' Top-level codes have CumulateTo = 0 and carry their available balance (ForecastRest)
            ' in Amount; codes under a cumulator appear only in cboChild.
            For Each Row In tblCodes.Select("CumulateTo=0", "Title ASC")
                Item = New cComboItem

                Item.ID = Row("idDrawingBudget")
                Item.Amount = Row("ForecastRest")
                Item.Text = Row("BudgetCode") & ": " & Row("Title")
                Item.IsCumulator = False

                cboBudgetCodes.Items.Add(Item)

                Item = Nothing
            Next

            'Συσσωρευτές
            For Each Row In tblCumulators.Rows
                Item = New cComboItem

                Item.ID = Row("idDrawingBudget")
                Item.Text = Row("BudgetCode") & ": " & Row("Title")
                Item.Amount = 0D
                Item.IsCumulator = True

                cboBudgetCodes.Items.Add(Item)

                Item = Nothing
            Next

            'Είδος παραστατικού
            For Each Row In tblInvoiceTypes.Rows
                ' Invoice types flagged isForAPD are left out of the list; FieldsValid also blocks
                ' that title if it is typed in.
                If (Not Row("isForAPD")) Then
                    cboInvoiceType.Items.Add(New cComboItem(Row))
                End If
            Next

            cboBudgetCodes.SelectedIndex = 0

            cboInvoiceType.SelectedIndex = 0

            cboOutcomeType.SelectedIndex = 0

            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Runs every check, gathers all failure messages and shows them in one box, returning False if
    ''' any check failed.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim Res As Boolean = True
        Dim Message As String = ""
        Dim Amount As Decimal = 0

        'Έλεγχοι ημερομηνίας (αντικατάσταση της CheckDates())
        Dim Result As clsCompareResult = CompareDates(DateOutcome.Value, PrevDate, NextDate, FormStates.CreateNew, Purposes.OUTCOME, Nothing)

        Res = Result.Result

        Message = Message & Result.Message & vbCrLf

        If (DateOutcome.Value.Year() <> Organization.Budget.BudgetYear) Then
            Res = False
            Message = Message & "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        ' DateBill holds text in FormatDateSimple, parsed back with CDate in the current culture.
        If (DateOutcome.Value < CDate(DateBill.Text)) Then
            Res = False
            Message = Message & "Η ημερομηνία του παραστατικού είναι μεταγενέστερη του εντάλματος." & vbCrLf
        End If

        'Έλεγχοι επιλογής κεφαλαίου προϋπολογισμού
        If (CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0) Then
            Res = False
            Message = Message & "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
        Else
            ' A cumulator is only a grouping; the actual spending code must be picked from
            ' cboChild.
            If (CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator) Then
                If (CType(cboChild.SelectedItem, cComboItem).ID = 0) Then
                    Res = False
                    Message = Message & "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
                End If
            End If
        End If

        If (Trim(cboInvoiceType.Text).Length = 0) Then
            'Δεν επιτρέπουμε να πατήσουν το κουμπί αποθήκευσης εαν δε συμπληρώσουν το Είδος παραστατικού
            Res = False
            Message = Message & "Δεν έχετε επιλέξει το είδος παραστατικού." & vbCrLf
        Else
            ' Comparison is case-insensitive after trimming, so a typed " APD-title " with other
            ' casing is still rejected.
            If (Trim(LCase(cboInvoiceType.Text)).Equals(LCase(APDTypeTitle))) Then
                Res = False
                Message = Message & "Το είδος παραστατικού """ & Trim(cboInvoiceType.Text) & """ που πληκτρολογήσατε είναι δεσμευμένο και δεν μπορεί να χρησιμοποιηθεί." & vbCrLf
            End If
        End If

        If (Not Res) Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Message, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        FieldsValid = Res
    End Function

    ''' <summary>
    ''' Validates, confirms with an overrun warning where needed, then calls usp_LaborToOutcome with
    ''' ids and rounded tax amounts. Two Try blocks keep validation errors from reaching the
    ''' database step, and the Exit Subs after the dialogs let the user cancel before any write.
    ''' </summary>
    Public Sub Save()
        Dim LaborAmount As Decimal = 0
        Dim FPA As Decimal = 0
        Dim TaxPercent As Decimal = 0
        Dim MTPYPercent As Decimal = 0
        Dim IKAEmployerPercent As Decimal = 0
        Dim IKAEmployeePercent As Decimal = 0
        Dim Row As DataRow = Nothing

        Dim index As Integer = 0
        Dim OnePercent As Integer = 0

        Dim CurrentTaxPurpose As Integer = 0

        Dim TaxCalculator As clsTaxCalculator

        Dim FinancialSate As Decimal = 0D

        Exc = ""

        Try
            If (Not FieldsValid()) Then
                Exit Sub
            End If

            ' cboChild is enabled only when a cumulator is chosen, so the balance comes from the
            ' child code in that case and from the top-level code otherwise.
            If (cboChild.Enabled) Then
                'Πρέπει να πάρουμε το υπόλοιπο υποκατηγορίας
                FinancialSate = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                'Παίρνουμε το διαθέσιμο υπόλοιπο του επιλεγμένου κεφαλαίου προϋπολογισμού
                FinancialSate = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If

            LaborAmount = CDec(lblPayable.Tag)

        Catch ex As Exception
            Exc = ex.Message()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        'Μηνύματα επιβεβαίωσης
        If (mFormState = FormStates.CreateNew) Then
            'Αν γίνει υπέρβαση
            If (LaborAmount > FinancialSate) Then
                If (MsgBox("Πρόκειται να ενταλματοποιήσετε την επιλεγμένη κίνηση." + vbCrLf + vbCrLf + "ΠΡΟΣΟΧΗ!" + vbCrLf + "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." + vbCrLf + vbCrLf + "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            Else
                If (MsgBox("Πρόκειται να ενταλματοποιήσετε την επιλεγμένη κίνηση." + vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If
        Else
            'Αφαιρώντας την αρχική κατά την υποκίνηση του παραστατικού και προσθέτοντας τη διορθωμένη αν η διαφορά είναι αρνητική τότε υπάρχει υπέρβαση;
            If ((FinancialSate + LoadedOutcomeAmount - LaborAmount) < 0D) Then
                If (MsgBox("Πρόκειται διορθώσετε στοιχεία του εντάλματος πληρωμής για την επιλεγμένη κίνηση." + vbCrLf + vbCrLf + "ΠΡΟΣΟΧΗ!" + vbCrLf + "Με την διόρθωση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." + vbCrLf + vbCrLf + "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            Else
                If (MsgBox("Πρόκειται διορθώσετε στοιχεία του εντάλματος πληρωμής για την επιλεγμένη κίνηση." + vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If
        End If

        Dim TaxPurpose As TaxTypes = TaxTypes.Regular

        FPA = 0

        MTPYPercent = 0
        IKAEmployerPercent = 0
        IKAEmployeePercent = 0

        TaxCalculator = Nothing

        Exc = ""

        Try
            ' TaxPercents and TaxPurposes are parallel arrays; the entry at the first matching
            ' index is taken, and with no match TaxPurpose stays Regular.
            For i = 0 To TaxPercents.Length - 1
                If (TaxPercents(i) = CDec(TaxPercent.ToString("0.00"))) Then
                    TaxPurpose = TaxPurposes(i)
                    Exit For
                End If
            Next

            If (Trim(txtFPA.Text).Length > 0) Then
                FPA = CDec(Trim(txtFPA.Text.Replace("€", "")))
            End If

            TaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))

            MTPYPercent = CDec(Trim(txtMTPYPercent.Text.Replace("%", "")))
            IKAEmployerPercent = CDec(Trim(txtIKAEmployerPercent.Text.Replace("%", "")))
            IKAEmployeePercent = CDec(Trim(txtIKAEmployeePercent.Text.Replace("%", "")))

            ' Built from the loaded amount and the percentages parsed back from the text boxes,
            ' the same inputs LoadLaborOutcome used, so the figures sent match those shown.
            TaxCalculator = New clsTaxCalculator(LoadedOutcomeAmount, FPA, TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
            TaxCalculator.CalculateTaxes()

            cmdSP.CommandText = "usp_LaborToOutcome"
            cmdSP.Parameters.Add(New VistaDBParameter("@idBudget", VistaDBType.BigInt, 8, 1))
            cmdSP.Parameters.Add(New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1))
            cmdSP.Parameters.Add(New VistaDBParameter("@idlabor", VistaDBType.Int, 4, 1))

            cmdSP.Parameters.Add(New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1))
            cmdSP.Parameters.Add(New VistaDBParameter("@idOutcomeType", VistaDBType.Int, 4, 1))
            cmdSP.Parameters.Add(New VistaDBParameter("@idInvoiceType", VistaDBType.Int, 4, 1))

            cmdSP.Parameters.Add(New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1))

            cmdSP.Parameters.Add(New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1))
            cmdSP.Parameters.Add(New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1))

            cmdSP.Parameters.Add(New VistaDBParameter("@DateOutcome", VistaDBType.Date))
            cmdSP.Parameters.Add(New VistaDBParameter("@TaxAmount", VistaDBType.Decimal))

            cmdSP.Parameters.Add(New VistaDBParameter("@MTPYAmount", VistaDBType.Decimal))
            cmdSP.Parameters.Add(New VistaDBParameter("@MTPYStampAmount", VistaDBType.Decimal))
            cmdSP.Parameters.Add(New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Decimal))

            cmdSP.Parameters.Add(New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Decimal))
            cmdSP.Parameters.Add(New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Decimal))

            cmdSP.Parameters("@idBudget").Value = Organization.Budget.IdBudget
            cmdSP.Parameters("@idOutcome").Value = mIdOutcome
            cmdSP.Parameters("@idlabor").Value = mIdLabor

            cmdSP.Parameters("@idUser").Value = LoggedUser.IdUser

            ' With a cumulator the child id is stored, since FieldsValid has already required a
            ' non-zero child.
            If (CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator) Then
                cmdSP.Parameters("@idDrawingBudget").Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                cmdSP.Parameters("@idDrawingBudget").Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If

            cmdSP.Parameters("@idOutcomeType").Value = CType(cboOutcomeType.SelectedItem, cComboItem).ID
            cmdSP.Parameters("@idInvoiceType").Value = CType(cboInvoiceType.SelectedItem, cComboItem).ID

            cmdSP.Parameters("@AmountText").Value = TXT.LongToEuroFullText(TaxCalculator.Payable, EuroTextFormats.FirstPerson)
            cmdSP.Parameters("@TaxComments").Value = txtTaxComments.Text

            cmdSP.Parameters("@DateOutcome").Value = DateOutcome.Value

            ' Formatting to "0.00" and parsing back rounds each amount to two decimals before it
            ' reaches the database.
            cmdSP.Parameters("@TaxAmount").Value = CDec(TaxCalculator.TaxAmount.ToString("0.00"))

            cmdSP.Parameters("@MTPYAmount").Value = CDec(TaxCalculator.MTPYAmount.ToString("0.00"))
            cmdSP.Parameters("@MTPYStampAmount").Value = CDec(TaxCalculator.MTPYStampAmount.ToString("0.00"))
            cmdSP.Parameters("@MTPYOGAAmount").Value = CDec(TaxCalculator.MTPYOGAAmount.ToString("0.00"))

            cmdSP.Parameters("@IKAEmployerAmount").Value = CDec(TaxCalculator.IKAEmployerAmount.ToString("0.00"))
            cmdSP.Parameters("@IKAEmployeeAmount").Value = CDec(TaxCalculator.IKAEmployeeAmount.ToString("0.00"))

            Conn.Open()

            ' The procedure's scalar result is taken as the new official id; zero or less is
            ' reported below as an unspecified error.
            Result = cmdSP.ExecuteScalar()

        Catch ex As Exception
            Exc = ex.Message()
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf (Result > 0) Then
            ' Disabling the main Save button blocks a second conversion from the toolbar or
            ' Ctrl+S.
            fMain.btnSave.Enabled = False

            LaborOutcomeConverted = True

            If (fWFSendReceive IsNot Nothing) Then
                ' Updates the send/receive grid row to show the approved, changed state; the empty
                ' Catch lets a missing column or cell pass without stopping the upload prompt.
                Try
                    'Ενημερώνουμε το γραμμή του DataGridView της στιγμιαίας παρουσίασης των μεταβολών προς αποστολή
                    mGridRow.DefaultCellStyle.ForeColor = Color.DarkGreen

                    mGridRow.Cells("isApproved").Value = True
                    mGridRow.Cells("idOfficial").Value = Result
                    mGridRow.Cells("hasChanges").Value = True
                    mGridRow.Cells("SentStatus").Value = 0

                    'Το status ENABLED/DISABLED κρατιέται και το υπολειπόμενο ποσό,
                    'αλλά οι άλλες αλλαγές προστίθεντια στο status των Inserted,Deleted,Updated
                    mGridRow.Cells("STATE").Value = "ΕΓΚΡΙΘΗΚΕ / ΑΠΑΙΤΕΙ ΕΝΕΡΓΕΙΑ"
                Catch exr As Exception
                End Try

                ' Lets the send/receive form recount pending local changes after the row edits.
                fWFSendReceive.CheckLocalChanges()
            End If

            'Ρωτάμε το χρήστη επιθυμεί να στείλει αμέσως τις διαφορές στην ηλεκτρονική υπηρεσία
            If (MsgBox("Η ενταλματοποίηση της επιλεγμένης κίνησης ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να στείλετε τις αλλαγές στην ηλεκτρονική υπηρεσία τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes) Then
                PrepareToUpload()
            Else
                If (MsgBox("Θέλετε να εκτυπωθεί το ένταλμα πληρωμής τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes) Then
                    ' A report viewer that is already open is left as it is, not replaced.
                    If (fReportView Is Nothing) Then
                        fReportView = New frmReportView(Result, frmReportView.ReportTypes.Outcome)
                        fReportView.StartPosition = FormStartPosition.CenterScreen
                        fReportView.MdiParent = fMain
                        fReportView.Show()
                    End If
                End If
            End If
        Else
            MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Sets IsPopulating so the combo handlers stay idle and IsWorking so FormClosing asks first,
    ''' then starts BGW; RunWorkerAsync throws if the worker is still busy.
    ''' </summary>
    Private Sub PrepareToUpload()
        IsPopulating = True
        IsWorking = True

        PROG.BringToFront()
        PROG.Left = (pnlTop.Width / 2) - (PROG.Width / 2)
        PROG.Top = (pnlTop.Height / 2) - (PROG.Height / 2)

        PROG.Show()

        BGW.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' DoWork runs off the UI thread, so the call is marshalled with Invoke, which waits until the
    ''' label is updated.
    ''' </summary>
    Private Sub UpdateProgress(ByVal MSG As String)
        If (PROG.InvokeRequired) Then
            Me.Invoke(New DLGProgress(AddressOf UpdateProgress), MSG)
        Else
            PROG.Progress = MSG
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dependent lists for the chosen code: a cumulator fills cboChild, whose own
    ''' handler then fills outcome types; a plain code shows its balance and fills outcome types
    ''' directly; the blank item disables both.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        If (IsPopulating) Then
            Exit Sub
        End If

        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        If (CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0) Then
            'Αν έχει επιλεχθεί Συσσωρευτής
            If (CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator) Then
                Dim OB As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                Dim Row As DataRow = Nothing
                Dim Item As cComboItem = Nothing

                'Αρχικοποιούμε τη λίστα των υποκατηγοριών για το επιλεγμένο κεφάλαιο προϋπολογισμού
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))

                For Each Row In tblCodes.Select("CumulateTo=" & OB.ID, "Title ASC")
                    Item = New cComboItem

                    Item.ID = Row("idDrawingBudget")
                    Item.Amount = Row("ForecastRest")
                    Item.Text = Row("BudgetCode") & ": " & Row("Title")
                    Item.Title = Row("BudgetCode") & ": " & Row("Title")
                    Item.IsCumulator = False

                    cboChild.Items.Add(Item)

                    Item = Nothing
                Next

                cboChild.SelectedIndex = 0

                cboChild.Enabled = True
            Else
                cboChild.Enabled = False
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")

                ' Only a positive balance is green; zero or negative shows red.
                If (CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0) Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If

                'Αρχικοποιούμε τη λίστα των επιλογών του τύπου εξόδου για το επιλεγμένο κεφάλαιο προϋπολογισμού
                Dim OutCodeID As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                Dim Row As DataRow = Nothing
                Dim Item As cComboItem = Nothing

                'Παίρνουμε τον επιλεγμένο τύπο εξόδου
                For Each Row In tblOutcomeTypes.Select("idDrawingBudget=" & OutCodeID.ID, "Title ASC")
                    Item = New cComboItem(Row)

                    cboOutcomeType.Items.Add(Item)

                    Item = Nothing
                Next

                cboOutcomeType.Enabled = True
            End If
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: ping the service, collect this entry's pending rows, send them,
    ''' and on a response without "ERROR" mark the local row as sent. Errors go to Exc and the reply
    ''' to DateUPDRet, both read by RunWorkerCompleted.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Dim UPDRows As Integer = 0
        Dim CheckRow As DataRow = Nothing
        Dim InsertRow As DataRow = Nothing
        Dim UpdateRow As DataRow = Nothing
        Dim index As Integer = 0
        Dim OutcomesAllCount As Integer = 0
        Dim CurColumn As DataColumn = Nothing
        Dim CurPayment As DataSet = Nothing

        Exc = ""

        Try
            DateUPDRet = ""

            ClearDataset()

            Conn.Open()

            UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
            Thread.Sleep(500)

            CreateWFService()

            UPDRows = WFSercice.Ping()

            ' If the ping reply differs from the configured value, nothing is sent and DateUPDRet
            ' stays empty, which RunWorkerCompleted reports as no response.
            If (UPDRows = Globals.clsSettings.Pingresponse) Then
                UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
                Thread.Sleep(500)

                UpdateProgress("Συλλογή στοιχείων...")
                Thread.Sleep(500)

                Try
                    ClearDataset()

                    'Διαβάζουμε τα εντάλματα και δημιουργούμε τον πίνακα μεταβολών.
                    CurPayment = New DataSet()

                    ' Only rows with hasChanges=1 for this outcome, labor entry and budget are
                    ' sent; zero rows leads to "NOCHANGES" below.
                    cmdTXT.CommandText = "SELECT idOfficial,idOutcome,idLabor,isDeleted,isApproved,isRejected,isCancelled,requestSatisfied,RejectReason,idDrawingBudget,idOutcomeType,idInvoiceType FROM LaborOutcomes " & _
                                         " WHERE hasChanges=1 AND idOutcome = " & mIdOutcome & " AND idLabor = " & mIdLabor & " And idBudget = " & Organization.Budget.IdBudget
                    adGen.SelectCommand = cmdTXT

                    'Συλλεγμένος πίανακας παραστατικών
                    Conn.Close()
                    Conn.Open()
                    adGen.Fill(CurPayment, "Outcomes")

                Catch ex As Exception
                    Exc = ex.Message
                Finally
                    'Κλείνουμε τη σύνδεση
                    Conn.Close()
                End Try

                If (Exc.Length = 0) Then
                    index = 0
                    OutcomesAllCount = CurPayment.Tables("Outcomes").Rows.Count

                    If (OutcomesAllCount > 0) Then
                        UpdateProgress("Αποστολή στοιχείων...")
                        Thread.Sleep(500)

                        'Κάνουμε την αποστολή των στοιχείων
                        DateUPDRet = WFSercice.UpdateOutcomesState(Organization.AFM, CurPayment, Organization.WFAccessCode, WFPassword)

                        If (DateUPDRet.Length > 0) Then
                            'Εαν το response δεν περιέχει σφάλμα οριστικοποιούμε τις αλλαγές.
                            If (DateUPDRet.IndexOf("ERROR") = -1) Then
                                UpdateProgress("Οριστικοποίηση...")
                                Thread.Sleep(500)

                                Try
                                    'Θέτουμε hasChanges=0 και requestSatisfied=1
                                    cmdTXT.CommandText = "UPDATE LaborOutcomes SET hasChanges=0,requestSatisfied=1,DateUPD=@DateUPD WHERE idOutcome = " & mIdOutcome & " AND idLabor = " & mIdLabor & " And idBudget = " & Organization.Budget.IdBudget
                                    cmdTXT.Parameters.Clear()
                                    cmdTXT.Parameters.Add(New VistaDBParameter("@DateUPD", DateUPDRet))
                                    Conn.Open()
                                    cmdTXT.ExecuteNonQuery()

                                    UpdateProgress("Ολοκληρώθηκε.")
                                    Thread.Sleep(500)

                                Catch ex As Exception
                                    Exc = ex.Message
                                Finally
                                    Conn.Close()
                                    cmdTXT.Parameters.Clear()
                                End Try
                            End If
                        End If
                    Else
                        DateUPDRet = "NOCHANGES"
                    End If
                End If

            End If

        Catch ex As Exception
            Exc = ex.Message()
        Finally
            Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, hides the progress control and picks the message from
    ''' Exc first, then from DateUPDRet; IsPopulating is reset only when DoWork recorded no error.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        IsWorking = False

        PROG.Hide()

        If (Exc.Length = 0) Then


            IsPopulating = False

            If (DateUPDRet.Length > 0) Then
                If (DateUPDRet.IndexOf("ERROR") = -1) Then
                    ' "NOCHANGES" is set by DoWork itself, not by the service, when no pending
                    ' rows were found.
                    If (DateUPDRet.Equals("NOCHANGES")) Then
                        MsgBox("Δεν πραγματοποιήθηκαν αλλαγές στις κινήσεις και η αποστολή ακυρώθηκε.", MsgBoxStyle.Information, "Ακυρώθηκε η αποστολή")
                    Else
                        If (MsgBox("Θέλετε να εκτυπωθεί το ένταλμα πληρωμής τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes) Then
                            If (fReportView Is Nothing) Then
                                fReportView = New frmReportView(Result, frmReportView.ReportTypes.Outcome)
                                fReportView.StartPosition = FormStartPosition.CenterScreen
                                fReportView.MdiParent = fMain
                                fReportView.Show()
                            End If
                        End If
                    End If
                Else
                    MsgBox("Η ηλεκτρονική υπηρεσία αποκρίθηκε με σφάλμα (DateUPDRet Error)." & vbCrLf & DateUPDRet, MsgBoxStyle.Exclamation, "Αποτυχία")
                End If
            Else
                MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (Response = Empty).", MsgBoxStyle.Exclamation, "Αποτυχία")
            End If

        Else
            LogError(New StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Same job as the budget-code handler for the child code: shows its balance and colour and
    ''' loads the outcome types tied to it, or clears and disables when the prompt item with ID 0 is
    ''' chosen.
    ''' </summary>
    Private Sub cboChild_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        If (IsPopulating) Then
            Exit Sub
        End If

        cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0

        If (CType(cboChild.SelectedItem, cComboItem).ID > 0) Then
            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")

            If (CType(cboChild.SelectedItem, cComboItem).Amount > 0) Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If

            Dim Sub_OB As cComboItem = CType(cboChild.SelectedItem, cComboItem)

            Dim Row As DataRow = Nothing
            Dim Item As cComboItem = Nothing

            'Παίρνουμε τον επιλεγμένο τύπο εξόδου
            For Each Row In tblOutcomeTypes.Select("idDrawingBudget=" & Sub_OB.ID)
                Item = New cComboItem(Row)

                cboOutcomeType.Items.Add(Item)

                Item = Nothing
            Next

            cboOutcomeType.Enabled = True
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
        End If
    End Sub
#End Region

End Class
