' Creates or edits a payment order that settles one expense receipt (mIdAPD) and charges it to a
' budget code. The constructor stores the ids and runs GetLookupData, which loads the budget
' codes, the cumulators and the dates of neighbouring orders. Load then runs PopulateCombos,
' ClearFields and LoadOutcome in that order, because each step relies on the one before it:
' tblCodes must exist before the combos are built, and the combos must exist before an existing
' order's code can be selected. Save validates with FieldsValid, asks for confirmation, calls the
' create or update procedure, refreshes the calling grid and reloads the form in Edit mode. Every
' database step goes through the shared connection, commands, adapter, dataset and error string in
' myMod, so each method clears the command parameters in Finally to leave them empty for the next
' caller.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmOutcomeAPD

    ''' <summary>
    ''' Id of the expense receipt this order settles; it is passed to usp_GetAPD and, on create, to
    ''' the save procedure.
    ''' </summary>
    Private mIdAPD As Int32
    ''' <summary>
    ''' CreateNew or Edit; after a successful save, Save switches it to Edit.
    ''' </summary>
    Private mFormState As myMod.FormStates
    ''' <summary>
    ''' 0 while creating; after a successful save it holds the id returned by the procedure.
    ''' </summary>
    Private mIdOutcome As Int64
    ''' <summary>
    ''' First result set of usp_GetOutcomeLookups. Rows with CumulateTo=0 are standalone codes; any
    ''' other row belongs under the cumulator whose idDrawingBudget equals its CumulateTo.
    ''' </summary>
    Private tblCodes As DataTable
    Private tblOutcomeTypes As DataTable
    Private tblInvoiceTypes As DataTable
    ''' <summary>
    ''' Fourth result set; each row becomes a cumulator entry in cboBudgetCodes with no balance of
    ''' its own.
    ''' </summary>
    Private tblCumulators As DataTable
    ''' <summary>
    ''' Row of the calling grid. It is used for the receipt date check and for the grid refresh
    ''' after a save, and it becomes Nothing once the form reloads after its first save.
    ''' </summary>
    Private mGridRow As DataRow
    Private AmoutText As clsAmoutText
    ''' <summary>
    ''' Net amount to pay, computed as Amount - (TaxAmount + StampAmount). For example, 100 - (20 +
    ''' 3.60) = 76.40.
    ''' </summary>
    Private Payable As Decimal
    Private IdSupplier As Integer
    ''' <summary>
    ''' Receipt row loaded by LoadOutcome; Save reads Amount, TaxAmount and StampAmount from it, so
    ''' LoadOutcome must have succeeded before Save runs.
    ''' </summary>
    Private APDRow As DataRow
    ''' <summary>
    ''' Lower and upper date bounds passed to CompareDates. They are typed Object because
    ''' ExecuteScalar returns DBNull when MAX or MIN finds no rows.
    ''' </summary>
    Private PrevDate, NextDate As Object
    ''' <summary>
    ''' While True, both combo SelectedIndexChanged handlers return at once, so rebuilding the item
    ''' lists does not trigger child lists or balance labels.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Top-level combo id of the loaded order, which is the parent cumulator's id when the order
    ''' uses a child code. Save compares the current selection with it to decide whether to warn
    ''' about overspending.
    ''' </summary>
    Private RegIdDrawingBudget As Integer

    Public Sub New(ByVal FormState As myMod.FormStates, ByVal IdAPD As Int32, Optional ByVal IdOutcome As Int64 = 0, Optional ByVal GridRow As DataRow = Nothing)

        mIdAPD = IdAPD
        mFormState = FormState
        mIdOutcome = IdOutcome
        mGridRow = GridRow

        ' Runs before InitializeComponent; it touches no controls, only the lookup tables and date
        ' fields that Load needs.
        GetLookupData()

        InitializeComponent()

    End Sub

    Private Sub frmOutcomeAPD_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Registers this form as the active one so the main toolbar buttons follow its state.
        myMod.ActivatedForm = Me
        myMod.ButtonStates()
    End Sub

    Private Sub frmOutcomeAPD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form and clears the shared reference in myMod.
        myMod.RemoveForm("fOutcomeAPD")
        myMod.Deactivating()
        myMod.fOutcomeAPD = Nothing
    End Sub

    Private Sub frmOutcomeAPD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S follows the same gate as the toolbar: nothing happens for a cancelled order or
        ' while the main Save button is disabled.
        If Not lblCancelled.Visible AndAlso e.Control Then
            If e.KeyCode = Keys.S Then
                If myMod.fMain.btnSave.Enabled Then
                    Save()
                End If
            End If
        End If
    End Sub

    Private Sub frmOutcomeAPD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MdiParent = myMod.fMain
        myMod.fMain.btnSave.Enabled = True
        myMod.LoadedForms.Add(Me, "fOutcomeAPD", Nothing, Nothing)

        AmoutText = New clsAmoutText()
        RegIdDrawingBudget = 0

        ' PopulateCombos must come before ClearFields, which selects index 0 of cboBudgetCodes and
        ' so needs the blank item added there.
        PopulateCombos()

        ClearFields()

        If mFormState = myMod.FormStates.CreateNew Then
            Me.Text = "Ένταλμα πληρωμής για απόδειξη δαπανών (νέα καταχώρηση)"
        Else
            Me.Text = "Ένταλμα πληρωμής για απόδειξη δαπανών (επεξεργασία) | No " & mIdOutcome
        End If

        LoadOutcome(mFormState, mIdAPD, mIdOutcome, mGridRow)

    End Sub

    Private Sub GetLookupData()

        ' The value is set inside the Try, just before the parameter is added to cmdSP.
        Dim slParams As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        myMod.Exc = ""

        Try

            myMod.ClearDataset()

            'Εκτέλεση της usp_GetOutcomeLookups
            slParams.Value = myMod.Organization.Budget.IdBudget
            myMod.cmdSP.Parameters.Add(slParams)
            myMod.cmdSP.CommandText = "usp_GetOutcomeLookups"
            myMod.adGen.SelectCommand = myMod.cmdSP
            ' One open connection serves the procedure and the date queries that follow; Finally
            ' closes it on both success and failure.
            myMod.Conn.Open()
            myMod.adGen.Fill(myMod.dsGen)
            ' Tables are renamed by position, so the procedure must return its result sets in the
            ' order codes, invoice types, outcome types, cumulators.
            myMod.dsGen.Tables(0).TableName = "codes"
            myMod.dsGen.Tables(1).TableName = "invoicetypes"
            myMod.dsGen.Tables(2).TableName = "outcometypes"
            myMod.dsGen.Tables(3).TableName = "cums"
            tblOutcomeTypes = myMod.dsGen.Tables("outcometypes")
            tblInvoiceTypes = myMod.dsGen.Tables("invoicetypes")
            tblCodes = myMod.dsGen.Tables("codes")
            tblCumulators = myMod.dsGen.Tables("cums")
            myMod.cmdSP.Parameters.Clear()

            'Retrieve the prev & next ids
            If mFormState = myMod.FormStates.CreateNew Then
                'Διαδικασία προσθήκης νέου
                myMod.cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
                ' For a new order, the lower bound is the latest date of any existing order and
                ' there is no upper bound.
                PrevDate = myMod.cmdTXT.ExecuteScalar
                NextDate = Nothing
            Else
                'Επεξεργασία υπάρχοντος
                Dim idOutcomeParam As New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
                idOutcomeParam.Value = mIdOutcome
                ' The same @idOutcome parameter serves both queries below and is removed in
                ' Finally.
                myMod.cmdTXT.Parameters.Add(idOutcomeParam)
                'Επιλογή μέγιστης ημερομηνίας 
                myMod.cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes WHERE idOutcome<@idOutcome ORDER BY idOutcome ASC"
                ' PrevDate is the latest date among orders with a smaller id, and NextDate is the
                ' earliest date among orders with a larger id.
                PrevDate = myMod.cmdTXT.ExecuteScalar
                'Επιλογή ελάχιστης ημερομηνίας
                myMod.cmdTXT.CommandText = "SELECT MIN(DateOutcome) FROM tblOutcomes WHERE idOutcome>@idOutcome ORDER BY idOutcome DESC"
                NextDate = myMod.cmdTXT.ExecuteScalar
            End If

        Catch ex As Exception
            ' The exception is kept in myMod.Exc and reported after Finally, so the connection is
            ' already closed while the message box is open.
            myMod.Exc = ex.Message
        Finally
            myMod.Conn.Close()
            myMod.cmdSP.Parameters.Clear()
            myMod.cmdTXT.Parameters.Clear()
        End Try

        ' Exc was reset at the start, so only an error from this call is logged and shown.
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, vbCritical, myMod.MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds cboBudgetCodes: a blank item with id 0 first, then the standalone codes sorted by
    ''' Title, then the cumulators. Child codes appear only in cboChild, which is filled when a
    ''' cumulator is selected.
    ''' </summary>
    Private Sub PopulateCombos()

        Dim dRow As DataRow = Nothing
        Dim combo As cComboItem = Nothing
        Dim types() As DataRow = Nothing

        myMod.Exc = ""

        Try

            IsPopulating = True

            'Απορρόφηση κεφαλαίων προϋπολογισμού
            cboBudgetCodes.Items.Clear()
            cboChild.Items.Clear()

            ' Id 0 is what FieldsValid treats as no code chosen.
            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboBudgetCodes.Text = ""

            types = tblCodes.Select("CumulateTo=0", "Title ASC")

            For i As Integer = 0 To types.Length - 1
                dRow = types(i)
                combo = New cComboItem
                combo.ID = CInt(dRow("idDrawingBudget"))
                ' ForecastRest is the remaining balance that Save compares with the payable
                ' amount.
                combo.Amount = CDec(dRow("ForecastRest"))
                combo.Text = dRow("BudgetCode") & ": " & dRow("Title")
                combo.IsCumulator = False
                cboBudgetCodes.Items.Add(combo)
            Next

            For Each dRow In tblCumulators.Rows
                combo = New cComboItem
                combo.ID = CInt(dRow("idDrawingBudget"))
                combo.Text = dRow("BudgetCode") & ": " & dRow("Title")
                ' A cumulator's balance is 0 here; its available amount comes from the child code
                ' the user selects.
                combo.Amount = 0
                combo.IsCumulator = True
                cboBudgetCodes.Items.Add(combo)
            Next

            ' Still inside IsPopulating, so the selection handler ignores this change.
            cboBudgetCodes.SelectedIndex = 0

            IsPopulating = False

        Catch ex As Exception
            myMod.Exc = ex.Message
        End Try

        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, vbCritical, myMod.MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Resets the form for a new or reloaded order. Selecting index 0 leaves the id-0 item
    ''' selected, and that item has no balance or children.
    ''' </summary>
    Private Sub ClearFields()

        lblForecastRest.Text = ""
        lblPayable.Text = ""
        lblReason.Text = ""
        lblSupplier.Text = ""
        myMod.ButtonStates()
        lblCancelled.Visible = False
        cboBudgetCodes.SelectedIndex = 0
        cboChild.Items.Clear()
        cboChild.Enabled = False

        ' When chkPersistDate is checked, the last date entered is kept across clears.
        If Not chkPersistDate.Checked Then
            ' Outside the budget year the default is the last day of that year, which passes
            ' FieldsValid's year check. CDate parses "31/12/..." with the current culture, so it
            ' relies on a day-first format.
            If Date.Now.Year <> myMod.Organization.Budget.BudgetYear Then
                DateOutcome.Value = CDate("31/12/" & myMod.Organization.Budget.BudgetYear)
            Else
                DateOutcome.Value = Date.Now
            End If
        End If

        ' Payable is recomputed by LoadOutcome.
        Payable = 0

    End Sub

    ''' <summary>
    ''' Reuses an open form for another receipt or order. It does not call GetLookupData, so
    ''' tblCodes and the date bounds stay as they were loaded at construction or after the last
    ''' save.
    ''' </summary>
    Public Sub NewAPDOutcome(ByVal FormState As myMod.FormStates, ByVal IdAPD As Int32, Optional ByVal IdOutcome As Int64 = 0, Optional ByVal GridRow As DataRow = Nothing)

        mIdAPD = IdAPD
        mFormState = FormState
        mIdOutcome = IdOutcome
        mGridRow = GridRow

        AmoutText = New clsAmoutText()
        myMod.fMain.btnSave.Enabled = True

        ClearFields()

        If mFormState = myMod.FormStates.CreateNew Then
            Me.Text = "Ένταλμα πληρωμής για απόδειξη δαπανών (νέα καταχώρηση)"
        Else
            Me.Text = "Ένταλμα πληρωμής για απόδειξη δαπανών (επεξεργασία) | No " & mIdOutcome
        End If

        LoadOutcome(mFormState, mIdAPD, mIdOutcome, mGridRow)

    End Sub

    ''' <summary>
    ''' Scans the items linearly and selects the first one whose ID matches; with no match the
    ''' selection stays unchanged. Selecting in cboBudgetCodes fires its handler, which rebuilds
    ''' cboChild, so a parent must be selected before its child.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        Dim Item As cComboItem
        For Each Item In CBO.Items
            If Item.ID = ID Then
                CBO.SelectedItem = Item
                CBO.Text = Item.Text
                Exit For
            End If
        Next
    End Sub

    Public Sub LoadOutcome(ByVal FormState As myMod.FormStates, ByVal IdAPD As Int32, Optional ByVal IdOutcome As Int64 = 0, Optional ByVal GridRow As DataRow = Nothing)

        Dim outcome As DataRow = Nothing
        Dim idSlParam As New VistaDBParameter("@idAPD", VistaDBType.Int, 4, 1)

        myMod.Exc = ""
        mIdAPD = IdAPD
        mFormState = FormState
        mIdOutcome = IdOutcome
        mGridRow = GridRow

        ' Clears first so fields from a previously shown order do not remain.
        ClearFields()

        Try
            myMod.ClearDataset()
            'Εκτέλεση της usp_GetAPD
            idSlParam.Value = mIdAPD
            lblReason.Text = "Εξόφληση απόδειξης δαπανών Νο " & mIdAPD
            myMod.cmdSP.CommandText = "usp_GetAPD"
            myMod.cmdSP.Parameters.Add(idSlParam)
            myMod.adGen.SelectCommand = myMod.cmdSP
            myMod.Conn.Open()
            myMod.adGen.Fill(myMod.dsGen, "apd")
            ' Rows(0) throws when usp_GetAPD returns no row; the Catch reports it like any other
            ' failure.
            APDRow = myMod.dsGen.Tables("apd").Rows(0)
            Payable = CDec(APDRow("Amount") - (APDRow("TaxAmount") + APDRow("StampAmount")))
            IdSupplier = CInt(APDRow("idSupplier"))

            lblSupplier.Text = APDRow("Supplier") & vbCrLf
            lblSupplier.Text &= "Επάγγελμα: " & APDRow("Category") & "    Δ.Ο.Υ.: " & APDRow("DOY") & vbCrLf
            lblSupplier.Text &= "Διεύθυνση: " & APDRow("Address") & "    Α.Φ.Μ.: " & APDRow("AFM")

            lblAPDReason.Text = APDRow("Reason")

            ' Same value as Payable, formatted as currency in the current culture.
            lblPayable.Text = CDec(APDRow("Amount") - (APDRow("TaxAmount") + APDRow("StampAmount"))).ToString("c")
            lblCancelled.BackColor = Color.Gainsboro
            lblCancelled.Text = ""
            ' Tag records whether the order is cancelled; lblCancelled's visibility is set
            ' separately by SetOutcomeCancelled and ClearFields.
            lblCancelled.Tag = False

            'Εκτέλεση parameterized SQL text για επιλογή εντάλματος
            If FormState = myMod.FormStates.Edit Then

                Dim idOutcomeParam As New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
                idOutcomeParam.Value = mIdOutcome
                myMod.cmdTXT.Parameters.Add(idOutcomeParam)
                myMod.cmdTXT.CommandText = "SELECT * FROM tblOutcomes WHERE idOutcome=@idOutcome"
                ' The shared adapter is switched to the text command and reuses the connection
                ' opened above.
                myMod.adGen.SelectCommand = myMod.cmdTXT
                myMod.adGen.Fill(myMod.dsGen, "outcome")
                outcome = myMod.dsGen.Tables("outcome").Rows(0)

                Me.Text = "Ένταλμα πληρωμής για εξόφληση απόδειξης δαπανών (επεξεργασία) | No: " & mIdOutcome &
                          " | Ημερομηνία: " & CDate(outcome("DateOutcome")).ToString(myMod.FormatDateSimple)

                DateOutcome.Value = CDate(outcome("DateOutcome"))

                ' A standalone code (CumulateTo=0) is selected directly. For a child code, its
                ' cumulator is selected first so cboChild gets filled, and then the child is
                ' selected. If the stored code is missing from tblCodes, indexing (0) throws and
                ' the error is reported.
                If tblCodes.Select("idDrawingBudget=" & outcome("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                    SelectComboItem(cboBudgetCodes, CInt(outcome("idDrawingBudget")))
                Else
                    SelectComboItem(cboBudgetCodes, CInt(tblCodes.Select("idDrawingBudget=" & outcome("idDrawingBudget"))(0)("CumulateTo")))
                    SelectComboItem(cboChild, CInt(outcome("idDrawingBudget")))
                End If
                ' For a child code this stores the parent's id, because it reads the top-level
                ' combo.
                RegIdDrawingBudget = CType(cboBudgetCodes.SelectedItem, cComboItem).ID

                If CBool(outcome("isCancelled")) Then
                    lblCancelled.BackColor = Color.Maroon
                    lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
                    lblCancelled.Tag = True
                End If

                ' A cancelled order cannot be saved, and Ctrl+S respects the same button state.
                myMod.fMain.btnSave.Enabled = CBool(Not outcome("isCancelled"))
            End If

        Catch ex As Exception
            myMod.Exc = ex.Message
        Finally
            myMod.Conn.Close()
            myMod.cmdSP.Parameters.Clear()
            myMod.cmdTXT.Parameters.Clear()
        End Try

        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, vbCritical, myMod.MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Collects every failure into one message instead of stopping at the first, then shows it
    ''' once.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim isValid As Boolean = True
        Dim errMsg As String = ""

        'Ερώτημα για αποδοχή ημερομηνίας και αποθήκευσης
        Dim compareResult As clsCompareResult = myMod.CompareDates(DateOutcome.Value, PrevDate, NextDate, mFormState, myMod.Purposes.OUTCOME, Nothing)
        ' The date comparison sets the starting result; every later check can only turn it to
        ' False.
        isValid = compareResult.Result
        errMsg = errMsg & compareResult.Message & vbCrLf

        ' The order's date must fall inside the organisation's budget year.
        If myMod.Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
            isValid = False
            errMsg = errMsg & "Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης (" & myMod.Organization.Budget.BudgetYear & ")." & vbCrLf
        End If

        'Check if Outcome's Date is prior to APD's Date
        myMod.USCulture()

        If mIdAPD > 0 And Not mGridRow Is Nothing Then
            ' DateAPD is formatted with myMod.DBDateFormat and parsed back by CDate while US
            ' culture is active, so the parse follows that culture's date order; GreekCulture
            ' restores the culture afterwards. The check runs only while a grid row exists, so it
            ' is skipped after the form reloads from its first save.
            If DateOutcome.Value < CDate(CDate(mGridRow("DateAPD")).ToString(myMod.DBDateFormat)) Then
                isValid = False
                errMsg = errMsg & "Η ημερομηνία του εντάλματος είναι προγενέσετρη της ημερομηνίας της απόδειξης δαπανών." & vbCrLf
            End If
        End If

        myMod.GreekCulture()

        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
            isValid = False
            errMsg = errMsg & "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
        Else
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                ' For a cumulator, the child placeholder item (id 0) counts as no subcategory
                ' chosen.
                If CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
                    isValid = False
                    errMsg = errMsg & "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
                End If
            End If
        End If

        If Not isValid Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & errMsg, MsgBoxStyle.Exclamation, myMod.MSGActCancel)
        End If

        myMod.GreekCulture()

        Return isValid

    End Function

    ''' <summary>
    ''' Called from outside the form to mark an open order as cancelled. This only has an effect in
    ''' Edit mode, and the visible label also blocks Ctrl+S.
    ''' </summary>
    Public Sub SetOutcomeCancelled()
        If mFormState = myMod.FormStates.Edit Then
            lblCancelled.Visible = True
            myMod.fMain.btnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Validates, checks the balance and asks for confirmation, then runs the create or update
    ''' procedure. On success it refreshes the calling grid, reloads lookups and the order in Edit
    ''' mode, and offers to print.
    ''' </summary>
    Public Sub Save()

        Dim ResultValue As Int32 = 0
        Dim TaxSum, StamSum, TaxTotal As Decimal
        TaxSum = 0
        StamSum = 0
        Dim slParam1 As VistaDBParameter
        Dim slParam2 As VistaDBParameter
        Dim slParam3 As VistaDBParameter
        Dim slParam4 As VistaDBParameter
        Dim slParam5 As VistaDBParameter
        Dim slParam6 As VistaDBParameter
        Dim slParam7 As VistaDBParameter
        Dim slParam8 As VistaDBParameter
        Dim slParam9 As VistaDBParameter
        Dim slParam10 As VistaDBParameter
        Dim slParam11 As VistaDBParameter
        Dim CheckForecast As Decimal = 0
        Dim _payable As Decimal = 0

        myMod.Exc = ""

        Try

            ' When validation fails, FieldsValid has already shown its message, so Save just
            ' returns.
            If Not FieldsValid() Then Exit Sub

            ' Rounds to two decimals for the balance comparison, for example 76.404 becomes 76.40.
            ' ToString and CDec use the same culture, so the round trip is consistent.
            _payable = CDec(Payable.ToString("0.00"))

            ' cboChild is enabled only when a cumulator is selected, so the balance then comes
            ' from the chosen child.
            If cboChild.Enabled Then
                CheckForecast = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                CheckForecast = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If

        Catch ex As Exception
            myMod.Exc = ex.Message
        End Try

        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, vbCritical, myMod.MSGError)
            Exit Sub
        End If

        'Messagebox για αποθήκευση
        If mFormState = myMod.FormStates.CreateNew Then
            ' A new order gets an overspend warning when the rounded payable exceeds the balance.
            ' For example, a payable of 76.40 against a balance of 50 asks for explicit
            ' confirmation.
            If _payable > CheckForecast Then
                If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής για εξόφληση απόδειξης δαπανών." & vbCrLf & vbCrLf &
                          "ΠΡΟΣΟΧΗ!" & vbCrLf & "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbCrLf & vbCrLf &
                          "Θέλετε οποσδήποτε να το καταχωρήσετε;", vbYesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής για εξόφληση απόδειξης δαπανών." & vbCrLf & myMod.MSGSure, vbYesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        Else
            ' An edit warns about overspending only when the top-level code differs from the one
            ' loaded. Switching between children of the same cumulator therefore gets the plain
            ' confirmation.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).ID <> RegIdDrawingBudget Then
                If _payable > CheckForecast Then
                    If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος πληρωμής για εξόφληση απόδειξης δαπανών." & vbCrLf & vbCrLf &
                          "ΠΡΟΣΟΧΗ!" & vbCrLf & "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbCrLf & vbCrLf &
                          "Θέλετε οποσδήποτε να πραγματοποιηθεί η τροποποίηση;", vbYesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος πληρωμής για εξόφληση απόδειξης δαπανών." & vbCrLf & myMod.MSGSure, vbYesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος πληρωμής για εξόφληση απόδειξης δαπανών." & vbCrLf & myMod.MSGSure, vbYesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' Each branch uses only part of these parameters: create passes ten of them, and update
        ' passes only @idOutcome and @idDrawingBudget.
        slParam1 = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        slParam2 = New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
        slParam3 = New VistaDBParameter("@idAPD", VistaDBType.Int, 4, 1)
        slParam4 = New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        slParam5 = New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        slParam6 = New VistaDBParameter("@Amount", VistaDBType.Decimal)
        slParam7 = New VistaDBParameter("@TaxSum", VistaDBType.Decimal)
        slParam8 = New VistaDBParameter("@TaxSumText", VistaDBType.VarChar, 150, 1)
        slParam9 = New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        slParam10 = New VistaDBParameter("@AmountText", VistaDBType.VarChar, 150, 1)
        slParam11 = New VistaDBParameter("@DateOutcome", VistaDBType.DateTime)

        Try
            lblPayable.Focus()

            TaxSum = CDec(APDRow("TaxAmount"))
            StamSum = CDec(APDRow("StampAmount"))

            ' Tax and stamp are each rounded to two decimals before they are added, for example
            ' 20.00 + 3.60 = 23.60.
            TaxTotal = CDec(TaxSum.ToString("0.00")) + CDec(StamSum.ToString("0.00"))

            slParam1.Value = myMod.Organization.Budget.IdBudget
            slParam2.Value = mIdOutcome
            slParam3.Value = mIdAPD
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                ' A child code, never the cumulator itself, is stored when a cumulator is
                ' selected.
                slParam5.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                slParam5.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            slParam4.Value = IdSupplier
            ' @Amount is the receipt's gross amount, while @AmountText spells out the net Payable.
            slParam6.Value = CDec(APDRow("Amount"))
            slParam7.Value = CDec(TaxTotal.ToString("0.00"))
            slParam8.Value = AmoutText.LongToEuroFullText(CDec(TaxTotal.ToString("0.00")), myMod.EuroTextFormats.FirstPerson)
            slParam9.Value = myMod.LoggedUser.IdUser
            slParam10.Value = AmoutText.LongToEuroFullText(CDec(Payable.ToString("0.00")), myMod.EuroTextFormats.FirstPerson)
            slParam11.Value = DateOutcome.Value

            If mFormState = myMod.FormStates.CreateNew Then
                'Δημιουργία νέου εντάλματος πληρωμής

                myMod.cmdSP.Parameters.AddRange(New VistaDBParameter() {slParam1, slParam3, slParam4, slParam5, slParam9, slParam6, slParam7, slParam8, slParam10, slParam11})
                ' The array order defines the order in which the parameters are added to cmdSP.
                myMod.cmdSP.CommandText = "usp_CreateOutcomeAPDInvoice"

            Else
                'Επεξεργασία υπάρχοντος εντάλματος πληρωμής
                myMod.cmdSP.Parameters.AddRange(New VistaDBParameter() {slParam2, slParam5})
                myMod.cmdSP.CommandText = "usp_UpdateOutcomeAPDInvoice"

            End If

            myMod.Conn.Open()

            ' The procedure returns the order's id; a value above 0 counts as success. A DBNull
            ' result makes CInt throw, and the Catch reports it.
            ResultValue = CInt(myMod.cmdSP.ExecuteScalar())

            If mFormState = myMod.FormStates.CreateNew Then
                ' Adjusts the cached balance of the selected item; on success, PopulateCombos then
                ' replaces all items with fresh ones.
                CType(cboBudgetCodes.SelectedItem, cComboItem).Amount = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount - CDec(Payable.ToString("0.00"))
            Else
                CType(cboBudgetCodes.SelectedItem, cComboItem).Amount = (CType(cboBudgetCodes.SelectedItem, cComboItem).Amount - CDec(Payable.ToString("0.00"))) + Payable
            End If

        Catch ex As Exception
            myMod.Exc = ex.Message
        Finally
            myMod.Conn.Close()
            myMod.cmdSP.Parameters.Clear()
        End Try

        'Reload form after save
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, vbCritical, myMod.MSGError)
        Else
            If ResultValue > 0 Then

                ' A new order (mIdOutcome was 0) refreshes the receipt list, and an edited order
                ' refreshes the voucher list, each only when that form is open.
                If Not mGridRow Is Nothing And mIdAPD > 0 And mIdOutcome = 0 Then
                    If Not myMod.fPDAs Is Nothing Then
                        myMod.fPDAs.UpdateAPD(mIdAPD, mGridRow)
                    End If
                ElseIf Not mGridRow Is Nothing And mIdAPD > 0 And mIdOutcome > 0 Then
                    If Not myMod.fVouchers Is Nothing Then
                        myMod.fVouchers.UpdateVoucher(True, mIdOutcome, mGridRow)
                    End If
                End If

                ' The form switches to Edit with the returned id, then lookups are reloaded so the
                ' balances include this order, and mGridRow becomes Nothing, so later saves skip
                ' the grid refresh.
                mFormState = myMod.FormStates.Edit
                mIdOutcome = ResultValue
                GetLookupData()
                PopulateCombos()
                ' Passes Nothing as the grid row, which ends the grid-based date check and the
                ' grid refresh for this form.
                LoadOutcome(myMod.FormStates.Edit, mIdAPD, ResultValue, Nothing)

                'Έλεγχος για εκτύπωση οριστικής εκκαθάρισης
                If MsgBox("Η καταχώρηση του εντάλματος πληρωμής ολοκληρώθηκε επιτυχώς." & vbCrLf &
                              "Θέλετε να εκτυπωθεί τώρα;", vbYesNo, "Επιτυχία") = vbYes Then

                    ' The report opens only when no report form exists yet; if one is already
                    ' open, nothing new is shown.
                    If myMod.fReportView Is Nothing Then
                        myMod.fReportView = New frmReportView(ResultValue, frmReportView.ReportTypes.Outcome)
                        myMod.fReportView.StartPosition = FormStartPosition.CenterScreen
                        myMod.fReportView.MdiParent = myMod.fMain
                        myMod.fReportView.Show()
                    End If

                End If
            Else
                ' Reached when no exception occurred but the procedure returned 0 or less.
                myMod.LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
                MsgBox("Απροσδιόριστο σφάλμα", vbCritical, myMod.MSGError)
            End If
        End If

    End Sub

    Private Sub chkPersistDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPersistDate.CheckedChanged
        ' With the date persisted, the picker is locked so ClearFields and the user both keep the
        ' same date.
        DateOutcome.Enabled = Not (chkPersistDate.Checked)
    End Sub

    ''' <summary>
    ''' Ignored while PopulateCombos runs. For a cumulator it rebuilds cboChild with a placeholder
    ''' (id 0) followed by its children sorted by Title. For a standalone code it disables cboChild
    ''' and shows the balance, green when above 0 and red at 0 or below.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        Dim parentCumulator As cComboItem
        Dim dRow As DataRow
        Dim combo As cComboItem
        Dim types() As DataRow

        If IsPopulating Then Exit Sub

        cboChild.Items.Clear()

        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then

            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                parentCumulator = CType(cboBudgetCodes.SelectedItem, cComboItem)
                dRow = Nothing
                combo = Nothing

                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))

                types = tblCodes.Select("CumulateTo=" & parentCumulator.ID, "Title ASC")

                For i As Integer = 0 To types.Length - 1
                    dRow = types(i)
                    combo = New cComboItem
                    combo.ID = CInt(dRow("idDrawingBudget"))
                    combo.Amount = CDec(dRow("ForecastRest"))
                    combo.Text = dRow("BudgetCode") & ": " & dRow("Title")
                    combo.Title = dRow("BudgetCode") & ": " & dRow("Title")
                    combo.IsCumulator = False
                    cboChild.Items.Add(combo)
                Next

                ' Selecting the placeholder fires cboChild's handler, which blanks the balance
                ' label because the id is 0.
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True

            Else
                cboChild.Enabled = False
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")
                If CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If
            End If

        Else
            lblForecastRest.Text = ""
            cboChild.Enabled = False
        End If

    End Sub

    Private Sub cboChild_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged
        If IsPopulating Then Exit Sub

        ' Shows the selected child's remaining balance, using the same colour rule as standalone
        ' codes; the placeholder clears the label.
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")
            If CType(cboChild.SelectedItem, cComboItem).Amount > 0 Then
                lblForecastRest.ForeColor = Color.DarkGreen
            Else
                lblForecastRest.ForeColor = Color.Red
            End If
        Else
            lblForecastRest.Text = ""
        End If

    End Sub

End Class
