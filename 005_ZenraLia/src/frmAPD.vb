''' <summary>
''' Creates and edits expense receipts: the user picks a supplier, date, reason, amount, tax rate
''' and stamp rate, and the form works out the withholdings and the payable amount. The constructor
''' loads reason templates and the neighbouring receipt dates before any control exists, and Load
''' then either clears the fields for a new entry or fills them from a stored receipt through
''' LoadAPD. CalculateTaxes fills the shared Amount, Tax, Stamp and Payable fields whenever an
''' amount or rate box is left. Save reads those fields, validates through FieldsValid against the
''' supplier's yearly totals and the date bounds, and calls a create or update stored procedure. The
''' database methods share the module-wide Conn, cmdSP, cmdTXT, adGen, dsGen and Exc, and each
''' closes the connection in Finally before it reports any error.
''' </summary>
Public Class frmAPD

#Region "Declarations"

    ''' <summary>
    ''' Used only in Save, to spell the typed amount and the payable amount as full euro text for
    ''' the stored procedure's text parameters.
    ''' </summary>
    Dim TXT As New clsAmoutText

    ''' <summary>
    ''' Read-only view of the mode. CreateNew and LoadAPD can switch it after construction, so
    ''' callers see the current mode rather than the one passed to New.
    ''' </summary>
    Public ReadOnly Property FormState() As FormStates
        Get
            Return mFormState
        End Get
    End Property
    ''' <summary>
    ''' Decides which branch runs in GetLookupData, FieldsValid and Save: create a receipt or update
    ''' the one in mIdAPD.
    ''' </summary>
    Dim mFormState As FormStates
    Dim mIdAPD As Integer
    ''' <summary>
    ''' The caller's grid row for the receipt being edited. LoadAPD reads idOutcome and BudgetCode
    ''' from it for a paid receipt, and Save passes it back to fPDAs.UpdateAPD. It is Nothing for
    ''' new entries.
    ''' </summary>
    Dim mGridRow As DataRow

#End Region

#Region "Form"

    ''' <summary>
    ''' The fields are set before GetLookupData because that method reads mFormState and mIdAPD to
    ''' choose its date queries. It runs before InitializeComponent, so it may only fill dsGen and
    ''' the date fields and must not touch controls.
    ''' </summary>
    Sub New(ByVal FormState As FormStates, Optional ByVal IdAPD As Integer = 0, Optional ByVal GridRow As DataRow = Nothing)

        ' Αρχικοποίηση μεταβλητών
        mFormState = FormState
        mIdAPD = IdAPD
        mGridRow = GridRow

        ' Leaves the "categories" table in dsGen. PopulateCombos, which runs from Load, reads that
        ' table to fill the reason combo.
        GetLookupData()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs each time the form comes to the front, so the shared ActivatedForm and the button
    ''' states follow whichever child window is active.
    ''' </summary>
    Private Sub frmAPD_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load set up: it re-enables the menu entry, drops the "fAPD" entry from
    ''' LoadedForms and clears fAPD, so the next menu click builds a fresh form.
    ''' </summary>
    Private Sub frmAPD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuAPD.Enabled = True
        RemoveForm("fAPD")
        Deactivating()
        fAPD = Nothing
    End Sub


    ''' <summary>
    ''' Ctrl+N and Ctrl+S act only while the matching main-window button is enabled, so the
    ''' shortcuts obey the same rules as the toolbar.
    ''' </summary>
    Private Sub frmAPD_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu entry is disabled while the form is open, which keeps it to one instance.
    ''' FormClosing turns it back on.
    ''' </summary>
    Private Sub frmAPD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Ανανέωση καταστάσεων
        MdiParent = fMain
        fMain.mnuAPD.Enabled = False
        LoadedForms.Add(Me, "fAPD")

        Me.Text = "Απόδειξη δαπανών"

        ' Προετοιμασία πεδίων
        PopulateCombos()
        ' Must follow PopulateCombos, because ClearFields selects index 0 of cboCategory, which
        ' exists only once the placeholder item has been added.
        ClearFields()

        ' Άνοιγμα σε αλλαγή
        If mFormState = FormStates.CreateNew Then
            Me.Text = "Απόδειξη δαπανών (νέα καταχώρηση)"
        Else
            Me.Text = "Απόδειξη δαπανών (επεξεργασία)" & " | No " & mIdAPD
            ' The title set just above is temporary. LoadAPD replaces it with one that also shows
            ' the receipt date.
            LoadAPD(mFormState, mIdAPD, mGridRow)
        End If

    End Sub

    ''' <summary>
    ''' Fills the reason templates and the date bounds that FieldsValid passes to CompareDates. For
    ''' a new receipt, PrevDate is the latest date of any receipt and NextDate is Nothing. When
    ''' editing id 10, PrevDate is the latest date among ids below 10 and NextDate is the earliest
    ''' date among ids above 10. With no such rows, the aggregate returns a database null.
    ''' </summary>
    Private Sub GetLookupData()

        Exc = ""

        Try
            ClearDataset()

            adGen.SelectCommand = cmdSP
            Conn.Open()

            ' Επιλέξαμε κατηγορία
            cmdTXT.CommandText = "SELECT idReason,Category FROM tblAPDReasons ORDER BY Category"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "categories")

            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs"
                PrevDate = cmdTXT.ExecuteScalar
                NextDate = Nothing
            Else
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs WHERE idAPD<" & mIdAPD & " ORDER BY idAPD ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateAPD) FROM tblAPDs WHERE idAPD>" & mIdAPD & " ORDER BY idAPD DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' The error is shown only after Finally has closed the connection, so the modal box never
        ' holds it open.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' Works only from data that is already loaded, with no query of its own. It builds the
    ''' stamp-rate hint from the visible, non-zero entries of the StampPercents arrays, and the
    ''' category combo from the "categories" table that GetLookupData filled.
    ''' </summary>
    Private Sub PopulateCombos()

        Dim dr As DataRow = Nothing
        Dim thisItem As cComboItem = Nothing
        Dim Msg As String = ""

        Exc = ""

        Try

            ' While this flag is set, cboCategory_SelectedIndexChanged skips GetReason. Refilling
            ' the combo therefore does not overwrite txtReason.
            IsPopulating = True

            ' Λιστα χαρτόσημων
            lblStampHint.Text = Msg
            ' Rates are kept as whole percentages, so dividing by 100 suits the "P" format. For
            ' example, 3.6 becomes 0.036 and is shown as 3.60 with the culture's percent sign.
            For i = 0 To StampPercents.Length - 1
                If Not StampVisibles(i) Then Continue For
                If StampPercents(i) > 0 Then Msg &= (StampPercents(i) / 100D).ToString("P") & " " & StampLabels(i) & ", "
            Next
            ' Every entry ends with ", ", so trimming and cutting at the last comma removes the
            ' trailing separator. For example, "1.20 % A, 3.60 % B, " becomes "1.20 % A, 3.60 %
            ' B". An empty list stays empty.
            If Msg.Length > 0 Then
                Msg = Trim(Msg)
                Msg = Msg.Substring(0, Msg.LastIndexOf(","))
            End If
            lblStampHint.Text = Msg

            ' Κατηγορίες
            cboCategory.Items.Clear()
            ' The placeholder has ID 0, and GetReason ignores ID 0, so choosing it never replaces
            ' the reason text.
            cboCategory.Items.Add(New cComboItem("Επιλέξτε υπόδειγμα αιτιολογίας...", 0))
            For Each dr In dsGen.Tables("categories").Rows
                cboCategory.Items.Add(New cComboItem(dr.Item("Category"), dr.Item("idReason")))
            Next
            cboCategory.SelectedIndex = 0

            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' This loads the supplier's details and yearly receipt totals by id. Supplier.Tag holds the id
    ''' that Save sends. If there is no single matching row that is read, Supplier is cleared so FieldsValid
    ''' rejects the entry.
    ''' </summary>
    Public Sub InitSupplier(ByVal IDSupplier As Integer)

        Dim prmSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim drSupplier As DataRow = Nothing
        Dim drSummary As DataRow = Nothing

        Exc = ""

        Try

            ' A bare item is created first. It receives its Tag, the supplier id, only when
            ' exactly one supplier row is found.
            Supplier = New ListViewItem

            ClearDataset()
            prmSupplier.Value = IDSupplier
            ' The stored procedure sums receipts per budget, so the totals cover only the current
            ' budget.
            idBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(idBudget)
            cmdSP.Parameters.Add(prmSupplier)
            cmdSP.CommandText = "usp_GetSupplierSumary"

            ' Both queries run on one open connection. adGen.SelectCommand is swapped between the
            ' text command and the stored procedure before each Fill.
            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & IDSupplier
            Conn.Open()
            adGen.Fill(dsGen, "supplier")

            adGen.SelectCommand = cmdSP
            adGen.Fill(dsGen, "sumaries")

            If dsGen.Tables("supplier").Rows.Count = 1 Then

                drSupplier = dsGen.Tables("supplier").Rows(0)
                ' Assumes the summary procedure returns at least one row whenever the supplier
                ' exists.
                drSummary = dsGen.Tables("sumaries").Rows(0)

                ' These totals are the base that FieldsValid adds the new amount to when it checks
                ' the sales and services limits.
                TotalAPDServices = drSummary.Item("APDTotalServices")
                TotalAPDSales = drSummary.Item("APDTotalSales")

                Supplier.Tag = IDSupplier
                lblSupplier.Text = drSupplier.Item("Category") & ": " & drSupplier.Item("Title") & vbCrLf & "Α.Φ.Μ.: " & drSupplier.Item("AFM") & "    Δ.Ο.Υ.: " & drSupplier.Item("DOY") & vbCrLf _
                & "Αποδείξεις δαπανών για παροχή υπηρεσιών: " & TotalAPDServices.ToString("c") & vbCrLf _
                & "Αποδείξεις δαπανών για πώληση αγαθών: " & TotalAPDSales.ToString("c")
            Else
                Supplier = Nothing
                TotalAPDServices = 0
                TotalAPDSales = 0
                lblSupplier.Text = ""
            End If

        Catch ex As Exception
            Exc = ex.Message
            Supplier = Nothing
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Does the same loading as GetLookupData but also rebuilds the category combo, so it can run
    ''' once the controls exist. Categories and both date bounds come from a single connection.
    ''' </summary>
    Public Sub Init(Optional ByVal IDSupplier As Integer = 0)


        Dim dr As DataRow = Nothing
        Dim drvArray As Data.DataRow() = Nothing
        Dim thisItem As cComboItem = Nothing
        Dim GetInstructions As Object = Nothing

        Exc = ""

        Try

            IsPopulating = True

            ' Κατηγορίες
            cboCategory.Items.Clear()
            cboCategory.Items.Add(New cComboItem("Επιλέξτε υπόδειγμα αιτιολογίας...", 0))
            ClearDataset()
            adGen.SelectCommand = cmdSP
            Conn.Open()

            ' Επιλέξαμε κατηγορία
            cmdTXT.CommandText = "SELECT idReason,Category FROM tblAPDReasons ORDER BY Category"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "categories")

            ' Βρήκαμε ημερομηνίες
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs"
                PrevDate = cmdTXT.ExecuteScalar
                NextDate = Nothing
            Else
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs WHERE idAPD<" & mIdAPD & " ORDER BY idAPD ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateAPD) FROM tblAPDs WHERE idAPD>" & mIdAPD & " ORDER BY idAPD DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If

            For Each dr In dsGen.Tables("categories").Rows
                cboCategory.Items.Add(New cComboItem(dr.Item("Category"), dr.Item("idReason")))
            Next
            cboCategory.SelectedIndex = 0

            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Switches the open form to a blank new entry without reopening it. Resetting mIdAPD and
    ''' mGridRow makes Save take the create branch. PrevDate and NextDate are not reloaded here;
    ''' Save reloads them before its final validation.
    ''' </summary>
    Public Sub CreateNew()
        mFormState = myMod.FormStates.CreateNew
        Me.Text = "Απόδειξη δαπανών (νέα καταχώρηση)"
        mIdAPD = 0
        mGridRow = Nothing
        ClearFields()
    End Sub

    ''' <summary>
    ''' Resets the money fields, the supplier and every input to defaults. Supplier becomes Nothing,
    ''' so FieldsValid rejects a save until a supplier is chosen again.
    ''' </summary>
    Private Sub ClearFields()

        Amount = 0
        Tax = 0
        Stamp = 0
        Payable = 0
        APDIsPaid = False
        RemAmount = 0
        cboCategory.SelectedIndex = 0
        ' When "keep date" is checked, the date picker keeps its value, so a run of receipts can
        ' share one date.
        If Not chkPersistDate.Checked Then
            ' Outside the budget year, the default date is 31 December of the budget year, which
            ' passes the year check in FieldsValid.
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateAPD.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateAPD.Value = Date.Now
            End If
        End If
        LoadedAPDAmount = 0
        lblPayable.Text = Decimal.Zero.ToString("C")
        txtAmount.Text = ""
        ' The default tax rate comes from Organization and the default stamp rate is the second
        ' StampPercents entry. For example, a TaxPercent of 20 shows as 20.00 %.
        txtTaxPercent.Text = (Organization.TaxPercent / 100D).ToString("p")
        txtStampPercent.Text = (StampPercents(1) / 100D).ToString("p")
        lblSupplier.Text = ""
        lblStamp.Text = ""
        lblAttention.Text = ""
        txtReason.Text = ""
        ' Assigning Nothing to a Decimal sets it to 0.
        TotalAPDSales = Nothing
        TotalAPDServices = Nothing
        Supplier = Nothing
        ShowEuro(txtAmount)

    End Sub

    ''' <summary>
    ''' Rebuilds only the reason combo from tblAPDReasons, without touching the date bounds. It adds
    ''' no cmdSP parameters, so it has none to clear.
    ''' </summary>
    Public Sub PopulateReasons()

        Dim dr As DataRow = Nothing

        Exc = ""

        Try

            IsPopulating = True

            ' Κατηγορίες
            cboCategory.Items.Clear()
            cboCategory.Items.Add(New cComboItem("Επιλέξτε υπόδειγμα αιτιολογίας...", 0))
            ClearDataset()

            cmdTXT.CommandText = "SELECT idReason,Category FROM tblAPDReasons ORDER BY Category"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "categories")
            For Each dr In dsGen.Tables("categories").Rows
                cboCategory.Items.Add(New cComboItem(dr.Item("Category"), dr.Item("idReason")))
            Next
            cboCategory.SelectedIndex = 0
            IsPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If


    End Sub

    ''' <summary>
    ''' Puts the form into the given mode and receipt, clears it, then fills every field from the
    ''' stored row and the supplier's current totals. If no receipt row exists, Rows(0) throws, the
    ''' error is shown and the fields stay cleared.
    ''' </summary>
    Public Sub LoadAPD(ByVal FormState As FormStates, ByVal IdAPD As Integer, ByVal GridRow As DataRow)

        Dim idSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim drAPD As DataRow = Nothing
        Dim drSupplier As DataRow = Nothing
        Dim drSummary As DataRow = Nothing
        Dim idDrawingBudget As Integer = Nothing
        Dim tRate As Decimal = Nothing
        Dim sRate As Decimal = Nothing

        RemAmount = 0
        Exc = ""
        mFormState = FormState
        mIdAPD = IdAPD
        mGridRow = GridRow
        Me.Text = "Απόδειξη δαπανών (επεξεργασία)"
        ' Clearing first means a supplier or total left from an earlier receipt cannot carry over
        ' when the same form loads another one.
        ClearFields()

        Try

            ' Απόδειξη
            cmdTXT.CommandText = "SELECT * FROM tblAPDs WHERE idAPD=" & mIdAPD
            adGen.SelectCommand = cmdTXT
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "apd")
            drAPD = dsGen.Tables("apd").Rows(0)

            ' A paid receipt already has a payment voucher. Save uses this flag to choose its
            ' confirmation path.
            APDIsPaid = drAPD.Item("isPaid")

            ' Αν έχει εκδοθεί απόδειξη, βρες πόσο απομένει (μόνο αν πρέπει)
            If APDIsPaid Then
                ' The outcome linked to this receipt gives the drawing budget code whose balance
                ' is checked.
                cmdTXT.CommandText = "SELECT idDrawingBudget FROM tblOutcomes WHERE idAPD=" & mIdAPD
                idDrawingBudget = cmdTXT.ExecuteScalar
                ' Remaining balance equals the forecast for this code in the current budget minus
                ' the sum of its non-cancelled outcomes. ISNULL counts no outcomes as 0. For
                ' example, a forecast of 1000 with outcomes of 700 gives a RemAmount of 300, and
                ' that 300 still includes this receipt's own amount.
                cmdTXT.CommandText = "SELECT (SELECT AmountForecast FROM tblBudgetCodes WHERE idBudget=" & Organization.Budget.IdBudget & " AND idDrawingBudget=" & idDrawingBudget & ")" &
                     "-ISNULL((SELECT SUM(Amount) FROM tblOutcomes WHERE isCancelled=0 AND idBudget=" & Organization.Budget.IdBudget & " AND idDrawingBudget=" & idDrawingBudget & "),0)"
                RemAmount = cmdTXT.ExecuteScalar
            End If

            ' Προμηθευτής
            idSupplier.Value = drAPD.Item("idSupplier")
            ' Takes the same supplier lookup path as InitSupplier, keyed by the receipt's stored
            ' supplier.
            idBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(idBudget)
            cmdSP.Parameters.Add(idSupplier)
            cmdSP.CommandText = "usp_GetSupplierSumary"

            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & drAPD.Item("idSupplier")
            adGen.Fill(dsGen, "supplier")

            adGen.SelectCommand = cmdSP
            adGen.Fill(dsGen, "sumaries")

            If dsGen.Tables("supplier").Rows.Count = 1 Then

                Supplier = New ListViewItem
                drSupplier = dsGen.Tables("supplier").Rows(0)
                drSummary = dsGen.Tables("sumaries").Rows(0)

                TotalAPDServices = drSummary.Item("APDTotalServices")
                TotalAPDSales = drSummary.Item("APDTotalSales")

                Supplier.Tag = drAPD.Item("idSupplier")
                lblSupplier.Text = drSupplier.Item("Category") & ": " & drSupplier.Item("Title") & ", Α.Φ.Μ.: " & drSupplier.Item("AFM") & ", Δ.Ο.Υ.: " & drSupplier.Item("DOY") & vbCrLf _
                & "Αποδείξεις δαπανών για παροχή υπηρεσιών: " & TotalAPDServices.ToString("c") & vbCrLf _
                & "Αποδείξεις δαπανών για πώληση αγαθών: " & TotalAPDSales.ToString("c")

            Else

                Supplier = Nothing
                TotalAPDServices = 0
                TotalAPDSales = 0
                lblSupplier.Text = ""

            End If

            ' These stored values are overwritten when CalculateTaxes runs below, because it
            ' recomputes them from the text boxes filled here.
            Amount = drAPD.Item("Amount")
            Tax = drAPD.Item("TaxAmount")
            Stamp = drAPD.Item("StampAmount")
            Payable = drAPD.Item("PureAmount")
            tRate = drAPD.Item("TaxPercent")
            sRate = drAPD.Item("StampPercent")
            ' The stamp rate decides the receipt's purpose, and the first matching entry wins. If
            ' no entry matches, LoadedAPDPurpose keeps the value it already had.
            For i = 0 To StampPercents.Length - 1
                If sRate = StampPercents(i) Then
                    LoadedAPDPurpose = StampPurposes(i)
                    Exit For
                End If
            Next

            txtReason.Text = drAPD.Item("Reason")
            txtAmount.Text = drAPD.Item("Amount")
            txtTaxPercent.Text = (tRate / 100D).ToString("P")
            txtStampPercent.Text = (sRate / 100D).ToString("P")
            DateAPD.Value = drAPD.Item("DateAPD")
            ' Kept so that, while editing, FieldsValid and Save can take the receipt's own old
            ' amount out of the supplier totals and the remaining balance.
            LoadedAPDAmount = drAPD.Item("Amount")

            ShowEuro(txtAmount)

            ' Κατάσταση εντάλματος
            If drAPD.Item("isPaid") Then
                ' For a paid receipt, the caller's grid row must carry idOutcome and BudgetCode.
                lblAttention.Text = "Προσοχή! Έχει εκδοθεί ένταλμα πληρωμής (Νο: " & GridRow("idOutcome") & ", κεφ. προϋπ.: " & GridRow("BudgetCode") & ")"
            Else
                lblAttention.Text = ""
            End If

            ' Recomputes tax, stamp and payable from the boxes just filled and rebuilds the
            ' breakdown label.
            CalculateTaxes()
            lblPayable.Text = Payable.ToString("c")

            Me.Text = "Απόδειξη δαπανών (επεξεργασία)" & " | No: " & mIdAPD & " | Ημερομηνία: " & CDate(drAPD.Item("DateAPD")).ToString(FormatDateSimple)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

#End Region

#Region "Variables"

    ''' <summary>
    ''' Amount, Tax, Stamp and Payable hold the unrounded results of the last CalculateTaxes. Save
    ''' rounds them to two decimals before sending.
    ''' </summary>
    Dim Amount As Decimal = 0
    Dim Tax As Decimal = 0
    Dim Stamp As Decimal = 0
    Dim Payable As Decimal = 0
    ''' <summary>
    ''' The supplier's receipt totals for the current budget, split by purpose. They are set by
    ''' InitSupplier, LoadAPD or GetSupplierAPDs.
    ''' </summary>
    Dim TotalAPDServices As Decimal = 0
    Dim TotalAPDSales As Decimal = 0
    ''' <summary>
    ''' Typed Object because the date queries may return a date, a database null or Nothing. All
    ''' three go unchanged to CompareDates.
    ''' </summary>
    Dim PrevDate As Object
    Dim NextDate As Object
    ''' <summary>
    ''' Set while the reason combo is being refilled, so SelectedIndexChanged does not load a
    ''' template.
    ''' </summary>
    Dim IsPopulating As Boolean
    ''' <summary>
    ''' The chosen supplier. Its Tag is the supplier id sent by Save, and Nothing means no supplier
    ''' is chosen.
    ''' </summary>
    Dim Supplier As ListViewItem
    ''' <summary>
    ''' Amount of the receipt as loaded, or 0 for a new one.
    ''' </summary>
    Dim LoadedAPDAmount As Decimal
    ''' <summary>
    ''' Purpose found from the loaded stamp rate. It is compared with the purpose of the current
    ''' rate in FieldsValid.
    ''' </summary>
    Dim LoadedAPDPurpose As StampTypes
    ''' <summary>
    ''' Balance left on the paid receipt's budget code when it was loaded, or 0 when the receipt is
    ''' unpaid.
    ''' </summary>
    Dim RemAmount As Decimal
    ''' <summary>
    ''' Decides whether Save runs the balance overrun check instead of the plain edit confirmation.
    ''' </summary>
    Dim APDIsPaid As Boolean

#End Region

#Region "Save"

    ''' <summary>
    ''' Runs every check and gathers all failures into one message instead of stopping at the first.
    ''' It shows that message once and returns False if any check failed. The CDec calls throw on
    ''' non-numeric text, so callers wrap it in a Try.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim dRes As clsCompareResult
        Dim Msg As String = ""
        Dim Result As Boolean = True
        Dim Percent As Decimal = 0
        Dim StampPercent As Decimal = 0
        Dim FoundPercent As Boolean = False
        Dim FoundStampPercent As Boolean = False

        ' The date check's result seeds Result. Later checks can only turn it to False.
        dRes = CompareDates(DateAPD.Value, PrevDate, NextDate, mFormState, Purposes.APD, mGridRow)
        Result = dRes.Result
        Msg = Msg & dRes.Message & vbCrLf

        ' The receipt date must fall in the budget year, whatever the neighbouring dates allow.
        If Organization.Budget.BudgetYear <> DateAPD.Value.Year Then
            Result = False
            Msg = Msg & "Η ημερομηνία της απόδειξης δαπανών είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        If Supplier Is Nothing Then
            Result = False
            Msg = Msg & "Δεν έχετε επιλέξει προμηθευτή." & vbCrLf
        End If

        If Trim(txtReason.Text).Length = 0 Then
            Result = False
            Msg = Msg & "Η αιτιολογία είναι κενή." & vbCrLf
        End If

        If Trim(txtAmount.Text).Length = 0 Then
            Result = False
            Msg = Msg & "Το ποσό είναι κενό." & vbCrLf
        ElseIf CDec(Trim(txtAmount.Text)) <= 0 Then
            Result = False
            Msg = Msg & "Το ποσό είναι ίσο ή μικρότερο του μηδενός." & vbCrLf
        End If

        ' Έλεγχος συντελεστή φόρου
        If Trim(txtTaxPercent.Text).Length = 0 Then
            Result = False
            Msg = Msg & "Ο συντελεστής παρακράτησης φόρου είναι κενός." & vbCrLf
        Else

            ' The "%" is stripped and the value must equal a TaxAPDPercents entry exactly. For
            ' example, "20.00 %" parses to 20.00, which matches an entry of 20.
            Percent = CDec(Trim(txtTaxPercent.Text).Replace("%", ""))
            For Each p In TaxAPDPercents
                If p = Percent Then
                    FoundPercent = True
                    Exit For
                End If
            Next

            If Not FoundPercent Then
                Result = False
                Msg = Msg & "Ο συντελεστής παρακράτησης φόρου δεν είναι αποδεκτός." & vbCrLf
                Dim taxpercents As String = ""
                ' Hidden rates are still accepted by the loop above. Only this list of allowed
                ' values in the message leaves them out.
                For i = 0 To TaxAPDPercents.Length - 1
                    If Not TaxAPDVisibles(i) Then Continue For
                    taxpercents &= "  " & TaxAPDPercents(i).ToString("0.00") & "% " & vbCrLf
                Next
                Msg = Msg & "Θα πρέπει να έχει μία από τις πιο κάτω τιμές:" & vbCrLf & taxpercents & vbCrLf
            End If

        End If

        ' Έλεγχος συντελεστή χαρτοσήμου
        If Trim(txtStampPercent.Text).Length = 0 Then
            Result = False
            Msg = Msg & "Ο συντελεστής χαρτοσήμου είναι κενός." & vbCrLf
        Else

            ' Parsed the same way as the tax rate, but matched against StampPercents.
            StampPercent = CDec(Trim(txtStampPercent.Text).Replace("%", ""))
            For Each p In StampPercents
                If p = StampPercent Then
                    FoundStampPercent = True
                    Exit For
                End If
            Next

            If Not FoundStampPercent Then

                Result = False
                Msg = Msg & "Ο συντελεστής χαρτοσήμου δεν είναι αποδεκτός." & vbCrLf
                Dim StampPercentsList As String = ""

                For i = 0 To StampPercents.Length - 1
                    If Not StampVisibles(i) Then Continue For
                    StampPercentsList &= "  " & StampPercents(i).ToString("0.00") & "% " & StampLabels(i) & vbCrLf
                Next

                Msg = Msg & "  Θα πρέπει να έχει μία από τις πιο κάτω τιμές:" & vbCrLf & StampPercentsList & vbCrLf

            Else

                ' Products is the fallback purpose. It is replaced by the purpose of the matching
                ' stamp rate, and that rate's label is lower-cased for the message.
                Dim St As StampTypes = StampTypes.Products
                Dim stLabel As String = ""

                For i = 0 To StampPercents.Length - 1
                    If StampPercent = StampPercents(i) Then
                        St = StampPurposes(i)
                        stLabel = StampLabels(i)
                        stLabel = LCase(stLabel)
                        Exit For
                    End If
                Next

                If mFormState = FormStates.CreateNew Then

                    If St = StampTypes.Products Then
                        ' New receipt: the supplier's existing total plus this amount must not
                        ' pass the limit. For example, a limit of 1500, a sales total of 1200 and
                        ' an amount of 400 give 1600, which is rejected.
                        If TotalAPDSales + CDec(txtAmount.Text) > Organization.APDSalesLimit Then
                            Result = False
                            Msg = Msg & "Το ποσό της απόδειξης δαπανών προκαλεί υπέρβαση του χρηματικού ορίου (" & Organization.APDSalesLimit.ToString("c") & ") " & stLabel & "." & vbCrLf
                        End If
                    ElseIf St = StampTypes.Services Then
                        If TotalAPDServices + CDec(txtAmount.Text) > Organization.APDServicesLimit Then
                            Result = False
                            Msg = Msg & "Το ποσό της απόδειξης δαπανών προκαλεί υπέρβαση του χρηματικού ορίου (" & Organization.APDServicesLimit.ToString("c") & ") " & stLabel & "." & vbCrLf
                        End If
                    End If

                Else

                    ' The loaded amount is only in the total of the purpose it was stored under.
                    Dim LoadedPart As Decimal = 0
                    If St = LoadedAPDPurpose Then LoadedPart = LoadedAPDAmount

                    ' For example, editing a 300 sales receipt to 400 with a sales total of 1200
                    ' checks 1200 + 400 - 300 = 1300. If the purpose changed, nothing is
                    ' subtracted. Purposes other than Products and Services are not limit-checked.
                    If St = StampTypes.Products Then
                        If TotalAPDSales + CDec(txtAmount.Text) - LoadedPart > Organization.APDSalesLimit Then
                            Result = False
                            Msg = Msg & "Το ποσό της απόδειξης δαπανών προκαλεί υπέρβαση του χρηματικού ορίου (" & Organization.APDSalesLimit.ToString("c") & ") " & stLabel & "." & vbCrLf
                        End If
                    ElseIf St = StampTypes.Services Then
                        If TotalAPDServices + CDec(txtAmount.Text) - LoadedPart > Organization.APDServicesLimit Then
                            Result = False
                            Msg = Msg & "Το ποσό της απόδειξης δαπανών προκαλεί υπέρβαση του χρηματικού ορίου (" & Organization.APDServicesLimit.ToString("c") & ") " & stLabel & "." & vbCrLf
                        End If
                    End If


                End If

            End If
        End If

        If Result = False Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Fills txtReason with the template text of the chosen category, replacing whatever was typed.
    ''' The query also runs for the placeholder, but its result is ignored for ID 0.
    ''' </summary>
    Private Sub GetReason()

        Dim dr As DataRow = Nothing
        Dim Reason As String = Nothing
        Dim SelectedItem As cComboItem = Nothing

        Exc = ""

        Try
            SelectedItem = cboCategory.SelectedItem
            cmdTXT.CommandText = "SELECT Reason FROM tblAPDReasons WHERE idReason=" & SelectedItem.ID
            Conn.Open()
            Reason = CStr(cmdTXT.ExecuteScalar)

            ' When no row matches, ExecuteScalar gives Nothing and the reason text is left alone.
            If SelectedItem.ID > 0 Then
                If Not Reason Is Nothing Then
                    txtReason.Text = Reason
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Order of work: recompute, validate, confirm, reload the date bounds, validate again, call
    ''' the create or update procedure, then refresh the other forms and offer printing.
    ''' </summary>
    Public Sub Save()

        ' Αποθήκευση απόδειξης δαπανών.

        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        ' Several locals here share names with form members. Inside Save, a bare Amount or DateAPD
        ' means the parameter, so Me. is needed to reach the form's Amount field and date picker.
        Dim idAPD As New VistaDB.Provider.VistaDBParameter("@idAPD", VistaDB.VistaDBType.Int, 4, 1)
        Dim idUser As New VistaDB.Provider.VistaDBParameter("@idUser", VistaDB.VistaDBType.Int, 4, 1)
        Dim idSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim APDType As New VistaDB.Provider.VistaDBParameter("@APDType", VistaDB.VistaDBType.Int, 4, 1)
        Dim Reason As New VistaDB.Provider.VistaDBParameter("@Reason", VistaDB.VistaDBType.NVarChar, 800, 1)
        Dim Amount As New VistaDB.Provider.VistaDBParameter("@Amount", VistaDB.VistaDBType.Money)
        Dim TaxPercent As New VistaDB.Provider.VistaDBParameter("@TaxPercent", VistaDB.VistaDBType.Real)
        Dim TaxAmount As New VistaDB.Provider.VistaDBParameter("@TaxAmount", VistaDB.VistaDBType.Money)
        Dim StampPercent As New VistaDB.Provider.VistaDBParameter("@StampPercent", VistaDB.VistaDBType.Real)
        Dim StampAmount As New VistaDB.Provider.VistaDBParameter("@StampAmount", VistaDB.VistaDBType.Money)
        Dim PureAmount As New VistaDB.Provider.VistaDBParameter("@PureAmount", VistaDB.VistaDBType.Money)
        Dim PureAmountText As New VistaDB.Provider.VistaDBParameter("@PureAmountText", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim PayAmountText As New VistaDB.Provider.VistaDBParameter("@PayAmountText", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim DateAPD As New VistaDB.Provider.VistaDBParameter("@DateAPD", VistaDB.VistaDBType.DateTime)
        Dim StampPercentTax As New VistaDB.Provider.VistaDBParameter("@StampPercentTax", VistaDB.VistaDBType.Real)
        Dim StampPercentOGA As New VistaDB.Provider.VistaDBParameter("@StampPercentOGA", VistaDB.VistaDBType.Real)
        Dim StampAmountTax As New VistaDB.Provider.VistaDBParameter("@StampAmountTax", VistaDB.VistaDBType.Money)
        Dim StampAmountOGA As New VistaDB.Provider.VistaDBParameter("@StampAmountOGA", VistaDB.VistaDBType.Money)
        Dim returnValue As Integer = 0
        Dim sTaxPercent As Decimal = 0
        Dim sStampPercent As Decimal = 0
        Dim sStampForTax As Decimal = 0
        Dim sStampForOGA As Decimal = 0
        Dim sStampAmtForTax As Decimal = 0
        Dim sStampAmtForOGA As Decimal = 0
        Dim Purpose As StampTypes = StampTypes.Products

        ' Moving focus off the amount and rate boxes fires their Leave handlers, which run
        ' CalculateTaxes and reformat the text. CalculateTaxes is also run directly, since a
        ' disabled date picker cannot take focus. Only after that do Amount, Tax, Stamp and Payable
        ' match what is on screen, including when Ctrl+S is pressed while typing.
        Me.DateAPD.Focus()
        CalculateTaxes()
        Exc = ""

        ' Έλεγχος γνησιότητας πεδίων.
        Try
            ' FieldsValid sits inside a Try because its CDec calls throw on malformed text. A
            ' throw is logged and stops the save.
            If Not FieldsValid() Then Exit Sub
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' Ερώτηση επιβεβαίωσης
        If mFormState = FormStates.CreateNew Then

            ' Each branch of this If can end the save on "No". New receipts always ask for
            ' confirmation.
            If MsgBox("Πρόκειται να καταχωρήσετε μία νέα απόδειξη δαπανών." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

            ' Έλεγχος διαθέσιμου υπολοιπου
        ElseIf APDIsPaid Then

            ' Πρέπει να ελεγχθεί εάν υπάρχει διαθέσιμο υπόλοιπο
            ' Υπόλοιπο + Ποσό που χρησιμοποιήθηκε (απόδειξης) - Νέο ποσό που προστέθηκε
            If RemAmount + LoadedAPDAmount - CDec(Me.Amount.ToString("0.00")) < 0 Then
                ' Balance after the edit equals the remaining balance plus the old amount minus
                ' the new amount. For example, 300 + 500 - 900 = -100 warns of the overrun. A paid
                ' receipt that stays within its balance is saved without any confirmation.
                If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία της απόδειξης δαπανών." & vbCrLf & vbCrLf & "ΠΡΟΣΟΧΗ!" & vbCrLf & "Έχει ήδη εκδοθεί ένταλμα πληρωμής για την απόδειξη αυτή." & vbCrLf & "Με την τροποποίηση της απόδειξης, θα ενημερωθεί και το ένταλμα πληρωμής ενώ θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbCrLf & vbCrLf & "Θέλετε οποσδήποτε να πραγματοποιηθεί η τροποποίηση;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            End If

        Else

            ' Unpaid receipts being edited get a plain confirmation.
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία της απόδειξης δαπανών." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        End If

        Exc = ""

        Try
            ' Moves focus again so the Leave handlers have run before the boxes are read.
            Me.DateAPD.Focus()

            ' Δημιουργία παραμέτρων
            idBudget.Value = Organization.Budget.IdBudget
            idAPD.Value = mIdAPD
            idUser.Value = LoggedUser.IdUser
            idSupplier.Value = Supplier.Tag
            Reason.Value = Trim(txtReason.Text)
            ' Amounts are rounded by formatting with "0.00" and parsing back, so 12.345 is sent as
            ' 12.35.
            Amount.Value = CDec(Me.Amount.ToString("0.00"))
            sTaxPercent = CDec(Trim(txtTaxPercent.Text).Replace("%", ""))
            sStampPercent = CDec(Trim(txtStampPercent.Text).Replace("%", ""))

            ' Αντιστοίχιση χαρτοσήμου με αυτοτελή
            For i = 0 To StampPercents.Length - 1
                If sStampPercent = StampPercents(i) Then
                    sStampForTax = StampsForTax(i)
                    sStampForOGA = StampsForOGA(i)
                    Exit For
                End If
            Next

            ' The stamp rate is split into two parts through the parallel arrays. For example, an
            ' amount of 1000 with parts of 3 and 0.6 gives 30 and 6. If no rate matches, both
            ' parts stay 0.
            sStampAmtForTax = Me.Amount * sStampForTax / 100
            sStampAmtForOGA = Me.Amount * sStampForOGA / 100

            ' Εύρεση τύπου
            APDType.Value = Purpose
            ' The type starts as Products and takes the purpose of the matching stamp rate, the
            ' same lookup FieldsValid uses for the limit check.
            For i = 0 To StampPercents.Length - 1
                If sStampPercent = StampPercents(i) Then
                    APDType.Value = StampPurposes(i)
                    Exit For
                End If
            Next

            ' The split parts go alongside the total stamp rate and amount, so the stored row
            ' keeps both the whole stamp and its breakdown.
            StampPercentTax.Value = sStampForTax
            StampPercentOGA.Value = sStampForOGA
            StampAmountTax.Value = sStampAmtForTax
            StampAmountOGA.Value = sStampAmtForOGA
            TaxPercent.Value = sTaxPercent
            TaxAmount.Value = CDec(Tax.ToString("0.00"))
            StampPercent.Value = sStampPercent
            StampAmount.Value = CDec(Stamp.ToString("0.00"))
            PureAmount.Value = CDec(Payable.ToString("0.00"))
            ' The amount words come from the text box, while PayAmountText comes from the rounded
            ' Payable.
            PureAmountText.Value = TXT.LongToEuroFullText(CDec(Trim(txtAmount.Text)), EuroTextFormats.FirstPerson)
            PayAmountText.Value = TXT.LongToEuroFullText(CDec(Payable.ToString("0.00")), EuroTextFormats.FirstPerson)
            DateAPD.Value = Me.DateAPD.Value

            If mFormState = FormStates.CreateNew Then
                ' The create call has no idAPD or PayAmountText. The update call sends both.
                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() _
                                              {idBudget, idUser, idSupplier, APDType, Reason, Amount, TaxPercent, TaxAmount, StampPercent, StampPercentTax, StampPercentOGA, StampAmountTax, StampAmountOGA, StampAmount, PureAmount, PureAmountText, DateAPD})
                cmdSP.CommandText = "usp_CreateAPD"
            Else
                ' In the update branch, PureAmountText is spelled from Payable, so it holds the
                ' same words as PayAmountText.
                PureAmountText.Value = TXT.LongToEuroFullText(CDec(Payable.ToString("0.00")), EuroTextFormats.FirstPerson)
                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() _
                                              {idBudget, idAPD, idUser, idSupplier, APDType, Reason, Amount, TaxPercent, TaxAmount, StampPercent, StampPercentTax, StampPercentOGA, StampAmountTax, StampAmountOGA, StampAmount, PureAmount, PureAmountText, PayAmountText, DateAPD})
                cmdSP.CommandText = "usp_UpdateAPD"
            End If

            ' One connection serves both the date-bound refresh and the stored procedure call.
            Conn.Open()

            ' Reloading the neighbouring dates just before writing makes the second FieldsValid
            ' check the date against the table as it stands now.
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs"
                PrevDate = cmdTXT.ExecuteScalar
                NextDate = Nothing
            Else
                cmdTXT.CommandText = "SELECT MAX(DateAPD) FROM tblAPDs WHERE idAPD<" & mIdAPD & " ORDER BY idAPD ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateAPD) FROM tblAPDs WHERE idAPD>" & mIdAPD & " ORDER BY idAPD DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If

            ' Exit Sub here still runs Finally, which closes the connection and clears the
            ' parameters, but skips the result handling below.
            If Not FieldsValid() Then Exit Sub
            ' The procedure returns the receipt id on success, -2 when the expense would overrun
            ' the available balance, and anything else for an unexpected failure.
            returnValue = cmdSP.ExecuteScalar

            ' The log entry records the returned id, the date and the amount as typed.
            If returnValue > 0 Then
                If mFormState = FormStates.CreateNew Then
                    LogUserAction(UserActions.AddNewAPD, "ΑΠ.Δ. " & returnValue & ", " & Me.DateAPD.Value.ToString(FormatDateSimple) & ", " & Me.txtAmount.Text, False)
                Else
                    LogUserAction(UserActions.EditAPD, "ΑΠ.Δ. " & returnValue & ", " & Me.DateAPD.Value.ToString(FormatDateSimple) & ", " & Me.txtAmount.Text, False)
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        Else

            ' Handled after Finally, so the connection is closed before any message box or report
            ' window opens.
            Select Case returnValue
                Case Is > 0

                    If mFormState = FormStates.CreateNew Then
                        ' Supplier.Tag is read before CreateNew, because CreateNew clears
                        ' Supplier.
                        If fSuppliers IsNot Nothing Then fSuppliers.SetSupplierAsUsed(CInt(Supplier.Tag))
                        ' After a successful insert the form is cleared for the next entry. A kept
                        ' date survives because ClearFields respects chkPersistDate.
                        CreateNew()
                    Else

                        ' Ανανέωση φόρμας ΔΑΠ
                        If mGridRow IsNot Nothing AndAlso fPDAs IsNot Nothing Then fPDAs.UpdateAPD(mIdAPD, mGridRow)

                        ' Ανανέωση φόρμας εντάλματος
                        If fVouchers IsNot Nothing Then fVouchers.UpdateVoucher(mIdAPD)

                    End If

                    ' Ρώτησε για εμφάνιση παραστατικού
                    If MsgBox("Η καταχώρηση της απόδειξης δαπανών ολοκληρώθηκε επιτυχώς." & vbCrLf & "Θέλετε να εκτυπωθεί τώρα;", vbYesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                        ' A print view opens only if none is open already; otherwise the "Yes"
                        ' answer has no effect.
                        If fReportView Is Nothing Then
                            fReportView = New frmReportView(returnValue, frmReportView.ReportTypes.APD)
                            fReportView.StartPosition = FormStartPosition.CenterScreen
                            fReportView.MdiParent = fMain
                            fReportView.Show()
                        End If
                    End If

                ' The procedure reports a balance overrun with -2. It is logged and shown but
                ' changes nothing on the form.
                Case -2
                    LogError(New StackTrace, Me.Name, "Η δαπάνη προκαλεί υπέρβαση του διαθέσιμου υπόλοιπου.", "")
                    MsgBox("Η δαπάνη προκαλεί υπέρβαση του διαθέσιμου υπόλοιπου.", MsgBoxStyle.Critical, MSGError)

                Case Else
                    LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
                    MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
            End Select
        End If

    End Sub

#End Region

#Region "Calculate taxes"

    ''' <summary>
    ''' Parses the three boxes, computes tax and stamp as percentages of the amount, and sets
    ''' Payable to the amount minus both. It writes the shared money fields and the two labels that
    ''' Save and LoadAPD rely on.
    ''' </summary>
    Private Sub CalculateTaxes()

        Dim dTax As Decimal = 0
        Dim dStamp As Decimal = 0
        Dim sStampForTax As Decimal = 0
        Dim sStampForOGA As Decimal = 0
        Dim sStampAmtForTax As Decimal = 0
        Dim sStampAmtForOGA As Decimal = 0

        Exc = ""

        Try

            ' Αν δεν είναι έγκυρος ο αριθμός, αντικαταστήστε τον με ένα μηδέν. Σε συντελεστές φόρου, ορισμένος.
            If Not IsNumeric(Trim(txtAmount.Text.Replace("€", ""))) Then
                ' Bad amount text falls back to zero, while bad rate text falls back to the
                ' defaults that ClearFields uses. The "C" and "P" forms are parsed back after
                ' their symbols are stripped.
                txtAmount.Text = Decimal.Zero.ToString("C")
            End If
            If Not IsNumeric(Trim(txtTaxPercent.Text).Replace("%", "")) Then
                txtTaxPercent.Text = (Organization.TaxPercent / 100D).ToString("p")    ' Ανάγκη παράγοντα 100
            End If
            If Not IsNumeric(Trim(txtStampPercent.Text).Replace("%", "")) Then
                txtStampPercent.Text = (StampPercents(1) / 100D).ToString("p")    ' Ανάγκη παράγοντα 100
            End If

            ' Εύρεση αποδοχών, φόρου και συντελεστών χαρτοσήμου
            Amount = Trim(txtAmount.Text.Replace("€", ""))
            ' Rates are read as whole percentages, the same scale as StampPercents and
            ' TaxAPDPercents.
            dTax = Trim(txtTaxPercent.Text).Replace("%", "")
            dStamp = Trim(txtStampPercent.Text).Replace("%", "")

            ' Υπολογισμός φόρου και χαρτοσήμου
            Tax = Amount * dTax / 100
            Stamp = Amount * dStamp / 100
            ' For example, an amount of 1000 at 20% tax and 3.6% stamp gives Tax 200, Stamp 36 and
            ' Payable 764.
            Payable = Amount - (Tax + Stamp)

            ' Αντιστοίχιση χαρτοσήμου με αυτοτελή
            For i = 0 To StampPercents.Length - 1
                ' Same rate-to-parts lookup as in Save, used here only to show the breakdown.
                If dStamp = StampPercents(i) Then
                    sStampForTax = StampsForTax(i)
                    sStampForOGA = StampsForOGA(i)
                    Exit For
                End If
            Next

            sStampAmtForTax = Amount * sStampForTax / 100
            sStampAmtForOGA = Amount * sStampForOGA / 100

            ' Ερμηνεία και εμφάνιση
            lblPayable.Text = Payable.ToString("c")
            ' The label shows the tax, then the stamp split into its two parts, and then the total
            ' withheld, which is Tax + Stamp.
            lblStamp.Text = "Φόρος: (" & dTax.ToString("0.00") & "%) " & Tax.ToString("c") & ControlChars.NewLine & " + Χαρτόσημο: (" & sStampForTax.ToString("0.00") & "%) " & sStampAmtForTax.ToString("c") & vbCrLf & " + Ο.Γ.Α.: (" & sStampForOGA.ToString("0.00") & "%) " & sStampAmtForOGA.ToString("c") & vbCrLf & "Σύνολο κρατήσεων: " & (Tax + Stamp).ToString("c")

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

#End Region

#Region "Taxable and pure amount"

    ''' <summary>
    ''' The euro sign is removed on entry so the user edits a plain number. ShowEuro puts it back on
    ''' Enter or Leave.
    ''' </summary>
    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        Me.txtAmount.Text = Trim(Me.txtAmount.Text.Replace("€", ""))
    End Sub

    ''' <summary>
    ''' Enter recalculates without leaving the box. Leave does the same when focus moves elsewhere.
    ''' </summary>
    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Enter Then
            CalculateTaxes()
            ShowEuro(txtAmount)
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        CalculateTaxes()
        ShowEuro(txtAmount)
    End Sub


#End Region

#Region "Get supplier APDs"

    ''' <summary>
    ''' Reloads only the supplier's yearly totals. The supplier's details come from the list item
    ''' itself, which must have a Tag with the id and at least four sub-items, since indexes 1 to 3
    ''' are read.
    ''' </summary>
    Private Sub GetSupplierAPDs()

        Dim idSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim dr As DataRow = Nothing

        Exc = ""

        Try
            ClearDataset()
            idSupplier.Value = Supplier.Tag
            idBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(idBudget)
            cmdSP.Parameters.Add(idSupplier)
            cmdSP.CommandText = "usp_GetSupplierSumary"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "sumaries")

            ' Assumes the summary procedure always returns a row for the supplier.
            dr = dsGen.Tables("sumaries").Rows(0)
            TotalAPDServices = dr.Item("APDTotalServices")
            TotalAPDSales = dr.Item("APDTotalSales")
            lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text & vbCrLf _
            & "Αποδείξεις δαπανών για παροχή υπηρεσιών: " & TotalAPDServices.ToString("c") & vbCrLf _
            & "Αποδείξεις δαπανών για πώληση αγαθών: " & TotalAPDSales.ToString("c")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Takes a supplier row from the caller and refreshes the totals and label from it. Its Tag
    ''' becomes the id that Save sends.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        GetSupplierAPDs()
    End Sub

#End Region

#Region "Toggle date"

    ''' <summary>
    ''' A kept date disables the picker, and ClearFields then leaves its value alone.
    ''' </summary>
    Private Sub chkPersistDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPersistDate.CheckedChanged
        DateAPD.Enabled = Not chkPersistDate.Checked
    End Sub

#End Region

#Region "Get supplier"

    ''' <summary>
    ''' Opens one suppliers window with this form as its opener. If the window is already open, it
    ''' is pointed back at this form and brought forward.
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

#End Region

#Region "Get reason and fill"

    ''' <summary>
    ''' Loads a template only on a user choice, not while the combo is being filled.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        If Not IsPopulating Then GetReason()
    End Sub

#End Region

#Region "Taxes"

    ''' <summary>
    ''' The "%" sign is removed on entry so the user edits a plain number. ShowPercent adds it back
    ''' on Leave.
    ''' </summary>
    Private Sub txtTaxPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.GotFocus
        Me.txtTaxPercent.Text = Trim(Me.txtTaxPercent.Text.Replace("%", ""))
    End Sub

    ''' <summary>
    ''' Enter moves focus to the stamp box, so this box's Leave handler recalculates.
    ''' </summary>
    Private Sub txtTaxPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTaxPercent.KeyUp
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Enter Then
            txtStampPercent.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The percent is formatted first. CalculateTaxes strips the sign again before parsing.
    ''' </summary>
    Private Sub txtTaxPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.Leave
        ShowPercent(txtTaxPercent)
        CalculateTaxes()
    End Sub

#End Region

#Region "Stamps"

    ''' <summary>
    ''' Same plain-number editing as the tax rate box.
    ''' </summary>
    Private Sub txtStampPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStampPercent.GotFocus
        Me.txtStampPercent.Text = Trim(Me.txtStampPercent.Text.Replace("%", ""))
    End Sub

    ''' <summary>
    ''' Enter moves focus back to the tax box, so Enter switches between the two rate boxes and
    ''' recalculates on each move.
    ''' </summary>
    Private Sub txtStampPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStampPercent.KeyUp
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Enter Then
            txtTaxPercent.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Formats the rate and then recalculates. A rate not in StampPercents still computes, but its
    ''' breakdown parts show as 0.
    ''' </summary>
    Private Sub txtStampPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStampPercent.Leave
        ShowPercent(txtStampPercent)
        CalculateTaxes()
    End Sub

#End Region

End Class
