' Lets the user build a list of amendments to one budget year and then write them all to a VistaDB
' database in one pass. Init loads the budget codes twice. One copy is a working table that every
' list change edits; the other is left untouched so changes can be undone. ShowResults recomputes
' the forecast and actual totals from the working table and the pending list after each change.
' Items go through FieldsValid(False) and then InsertModifItem or UpdateModifItem, and
' ShowModifDetails puts the form into edit mode. Save runs FieldsValid(True) before
' ApplyBudgetModification issues the database commands and refreshes other open budget forms.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmModifyBudget
    ''' <summary>
    ''' Budget being amended, supplied by the constructor; its IdBudget, Funds and UsedFunds drive
    ''' loading, validation and the balance formulas.
    ''' </summary>
    Dim mBudget As cBudget
    ''' <summary>
    ''' List item currently selected in lstModifications, or Nothing; Delete, UpdateModifItem and
    ''' ShowModifDetails all act on it, so they must only run while an item is selected.
    ''' </summary>
    Dim SelModifItem As cBudgetModifItem
    ''' <summary>
    ''' CreateNew while adding a fresh item, Edit after ShowModifDetails; it decides whether
    ''' btnAddToList inserts or updates, and whether the duplicate checks in FieldsValid run.
    ''' </summary>
    Dim mFormState As FormStates
    Dim SelBudget As cBudget
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Working copy of the budget codes: InsertModifItem and UpdateModifItem change AmountForecast
    ''' or add rows here, ShowResults sums it, and ApplyBudgetModification writes its forecasts
    ''' back.
    ''' </summary>
    Dim tblCodes As DataTable
    ''' <summary>
    ''' Filled from the same query but never edited, so Delete can restore a code's earlier forecast
    ''' from it.
    ''' </summary>
    Dim tblCodesOriginal As DataTable

    ''' <summary>
    ''' Totals recomputed from zero by each ShowResults call; ForecastBallance is also the value
    ''' FieldsValid(True) requires to be exactly zero before saving.
    ''' </summary>
    Dim ForecastIncome As Decimal = 0
    Dim ForecastOutcome As Decimal = 0
    Dim DoneIncome As Decimal = 0
    Dim DoneOutcome As Decimal = 0
    Dim ForecastBallance As Decimal = 0
    Dim DoneBallance As Decimal = 0
    ''' <summary>
    ''' Set when an item is inserted and cleared after a successful apply; FormClosing uses it to
    ''' warn about unsaved work.
    ''' </summary>
    Dim hasChanges As Boolean = False
    Public mSelBudgetCode As cBudgetCode
    ''' <summary>
    ''' Public way to set the code for the pending item; besides the labels it copies the code's
    ''' current forecast into txtAmount as a currency string, which FieldsValid and InsertModifItem
    ''' later parse.
    ''' </summary>
    Public Sub SetBudgetCode(ByVal SelBudgetCode As cBudgetCode)
        mSelBudgetCode = SelBudgetCode
        lblCode.Text = mSelBudgetCode.BudgetCode
        lblCodeTitle.Text = mSelBudgetCode.Title
        txtAmount.Text = mSelBudgetCode.AmountForecast.ToString("c")

    End Sub

    ''' <summary>
    ''' Only stores the budget; all database work waits for Load, which calls Init.
    ''' </summary>
    Sub New(ByVal Budget As cBudget)

        mBudget = Budget

        ' This call is required by the Windows  Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmModifyBudget_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active child before refreshing the shared button states.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmModifyBudget_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes cancels this close and calls Save; on success ApplyBudgetModification clears
        ' hasChanges and calls Me.Close, which re-enters this handler and reaches the cleanup
        ' below. If validation or the save fails, the form stays open.
        If hasChanges Then
            Dim res As MsgBoxResult = MsgBox("Επιχειρείτε να κλείσετε αυτή την οθόνη ενώ η τροποποίηση προϋπολογισμού δεν έχει αποθηκευτεί. " & vbCrLf & _
                                             "Εάν θέλετε να γίνει η αποθήκευση πατήστε Ναι (Yes)." & vbCrLf & _
                                             "Εάν θέλετε να κλείσετε αυτή την οθόνη χωρίς να γίνει αποθήκευση πατήστε Όχι (No)." & vbCrLf & _
                                             "Για να διατηρήσετε αυτή την οθόνη πατήστε Άκυρο (Cancel).", MsgBoxStyle.YesNoCancel, "Προειδοποίηση")
            If res = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf res = MsgBoxResult.Yes Then
                e.Cancel = True
                Save()
                Exit Sub
            End If
        End If
        ' Cleanup undoes what Load did: re-enables the menu entry, unregisters the form and drops
        ' the global reference so a new instance can be opened.
        fMain.mnuModifyBudget.Enabled = True
        RemoveForm("fModifyBudget")
        Deactivating()
        fModifyBudget = Nothing
    End Sub

    Private Sub frmModifyBudget_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Τροποποίηση προϋπολογισμού οικονομικής χρήσης " & mBudget.BudgetYear
        Me.MdiParent = fMain
        ' The menu entry stays disabled while this form is open, keeping a single instance;
        ' FormClosing re-enables it.
        fMain.mnuModifyBudget.Enabled = False
        LoadedForms.Add(Me, "fModifyBudget")
        Init()
    End Sub

    ''' <summary>
    ''' Removes the selected item and undoes its effect on tblCodes. A changed forecast is copied
    ''' back from tblCodesOriginal, and an inserted code's row is removed. A used-funds item has no
    ''' row, so only the list entry goes, and ShowResults then falls back to mBudget.UsedFunds.
    ''' Example: a code loaded at 5,000 and edited to 7,000 returns to 5,000.
    ''' </summary>
    Private Sub Delete()
        If MsgBox("Πρόκειται να διαγράψετε το επιλεγμένο στοιχείο." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Dim Row As DataRow = Nothing
        Dim RowO As DataRow = Nothing

        Exc = ""
        Try
            If SelModifItem.ModifType = ModifTypes.ChangeExistingCodeAmount Then
                ' Select returns an array; indexing (0) throws when no row matches, and the Catch
                ' reports it.
                Row = tblCodes.Select("idDrawingBudget=" & SelModifItem.IdDrawingBudget)(0)
                RowO = tblCodesOriginal.Select("idDrawingBudget=" & SelModifItem.IdDrawingBudget)(0)
                Row("AmountForecast") = RowO("AmountForecast")
            ElseIf SelModifItem.ModifType = ModifTypes.InsertBudgetCode Then
                Row = tblCodes.Select("idDrawingBudget=" & SelModifItem.IdDrawingBudget)(0)
                tblCodes.Rows.Remove(Row)
            End If
            lstModifications.Items.Remove(SelModifItem)
            ClearFields()
            ShowResults()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole amendment over one opened connection, in this order: budget history
    ''' snapshot, new forecasts for every working row, IsModification flag, used-funds change,
    ''' decision record, one item row per list entry, inserts for new codes, then the user-action
    ''' log. Any exception stops the remaining steps, and the error is reported.
    ''' </summary>
    Private Sub ApplyBudgetModification()
        If MsgBox("Πρόκειται να πραγματοποιήσετε τροποπόηση (αναμόρφωση) του προϋπολογισμού σύμφωνα με τα νέα στοιχεία που ορίσατε." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        ' These parameter objects are built once and reused by several stored-procedure calls
        ' below; Parameters.Clear before each AddRange lets them be attached again.
        Dim prmIDuser As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        Dim prmIDbudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmDate As New VistaDBParameter("@DecisionDate", VistaDBType.DateTime)
        Dim prmDecision As New VistaDBParameter("@Decision", VistaDBType.NVarChar, 100, 1)
        Dim prmIdDecision As New VistaDBParameter("@idDecision", VistaDBType.Int, 4, 1)
        Dim prmUsedFunds As New VistaDBParameter("@UsedFunds", VistaDBType.Money)
        Dim prmDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim prmModifType As New VistaDBParameter("@ModifType", VistaDBType.TinyInt, 1, 1)
        Dim prmAmountForecast As New VistaDBParameter("@AmountForecast", VistaDBType.Money)
        Dim prmReason As New VistaDBParameter("@Reason", VistaDBType.NVarChar, 800, 1)

        Dim BudgetModification As cBudgetModifItem = Nothing
        Dim DecisionId As Integer = 0
        Dim DefinedBudget As cBudget = Nothing
        ' Kept so the in-memory UsedFunds can be restored if any step fails, since it is
        ' overwritten before the database work starts.
        Dim PreviousUsedFunds As Decimal = mBudget.UsedFunds

        Exc = ""
        Try
            prmIDuser.Value = LoggedUser.IdUser
            prmIDbudget.Value = mBudget.IdBudget
            prmDate.Value = DecisionDate.Value
            prmDecision.Value = Trim(txtDecision.Text)
            ' CDec parses the text box under whatever culture is current here, before USCulture
            ' runs.
            prmUsedFunds.Value = CDec(txtFunds.Text)
            mBudget.UsedFunds = CDec(txtFunds.Text)

            ' From here on Decimal values are concatenated into SQL text, and their string form
            ' depends on the current culture; GreekCulture after the Try switches back.
            USCulture()

            cmdSP.Parameters.Clear()
            cmdSP.CommandText = "usp_CreateBudgetHistory"
            cmdSP.Parameters.Add(prmIDbudget)
            Conn.Open()
            ' The history procedure gets only the budget id and runs before any update, so it sees
            ' the budget as it was before this amendment.
            cmdSP.ExecuteNonQuery()

            'UPDATE PLANNED AMOUNT AT EACH NON-REMOVED CODE
            For Each dr As DataRow In tblCodes.Rows
                ' Every row of the working table is written, whether or not it was changed.
                cmdTXT.CommandText = "UPDATE tblBudgetCodes SET AmountForecast=" & dr.Item("AmountForecast") & " WHERE idBudget=" & Organization.Budget.IdBudget & " AND idDrawingBudget=" & dr.Item("idDrawingBudget")
                cmdTXT.ExecuteNonQuery()
            Next

            'treat Modification files
            cmdTXT.CommandText = "UPDATE tblBudgets SET IsModification=1 WHERE idBudget=" & mBudget.IdBudget
            cmdTXT.ExecuteNonQuery()

            ' Only a ChangedUsedFunds item alters UsedFunds; FieldsValid rejects a second such
            ' item when adding.
            For Each BudgetModification In lstModifications.Items
                If BudgetModification.ModifType = ModifTypes.ChangedUsedFunds Then
                    cmdTXT.CommandText = "UPDATE tblBudgets SET UsedFunds=" & BudgetModification.AmountForecast & " WHERE idBudget=" & mBudget.IdBudget
                    cmdTXT.ExecuteNonQuery()
                    mBudget.UsedFunds = BudgetModification.AmountForecast
                End If
            Next

            'CREATE NEW DECISION
            cmdSP.Parameters.Clear()
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmIDuser, prmIDbudget, prmDate, prmDecision})
            cmdSP.CommandText = "usp_CreateBudgetModifyDecision"
            ' ExecuteScalar returns the new decision's id, which each item row below is linked to
            ' through prmIdDecision.
            DecisionId = cmdSP.ExecuteScalar
            prmIdDecision.Value = DecisionId

            cmdSP.Parameters.Clear()
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmIdDecision, prmIDbudget, prmDrawingBudget, prmModifType, prmAmountForecast, prmReason, prmIDuser})
            cmdSP.CommandText = "usp_CreateBudgetModifyItem"

            'COMPLETE EACH MODIFICATION
            For Each BudgetModification In lstModifications.Items
                prmModifType.Value = BudgetModification.ModifType
                prmReason.Value = BudgetModification.Reason
                prmAmountForecast.Value = BudgetModification.AmountForecast
                ' Used-funds items have no code, so 0 is sent as the drawing-budget id.
                If BudgetModification.ModifType = ModifTypes.ChangedUsedFunds Then
                    prmDrawingBudget.Value = 0
                Else
                    prmDrawingBudget.Value = BudgetModification.IdDrawingBudget
                End If
                cmdSP.ExecuteNonQuery()
            Next

            'ADD NEW CODE
            cmdSP.Parameters.Clear()
            cmdSP.CommandText = "usp_InsertBudgetCodes"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmIDbudget, prmIDuser, prmDrawingBudget, prmAmountForecast})
            ' Runs after the item rows, reusing prmDrawingBudget and prmAmountForecast, and only
            ' for InsertBudgetCode items.
            For Each BudgetModification In lstModifications.Items
                If BudgetModification.ModifType = ModifTypes.InsertBudgetCode Then
                    prmDrawingBudget.Value = BudgetModification.IdDrawingBudget
                    prmAmountForecast.Value = BudgetModification.AmountForecast
                    cmdSP.ExecuteNonQuery()
                End If
            Next

            'LOG
            LogUserAction(UserActions.InsertBudgetModification, "ΧΡΗΣΗ " & mBudget.BudgetYear & ", ΑΟΦΑΣΗ: " & Trim(txtDecision.Text) & " " & DecisionDate.Value.ToString(FormatDateSimple))
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closes the connection and detaches the parameters whether or not a step failed.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' Culture is restored before any message or list text is formatted.
        GreekCulture()
        If Exc.Length > 0 Then
            mBudget.UsedFunds = PreviousUsedFunds
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' On success, other open forms are updated in place: the matching row in fBudget's
            ' list gets the new used funds in its fourth column, and fBudgetCodes reloads its
            ' codes.
            If fBudget IsNot Nothing Then
                For Each Budget As cBudget In fBudget.lstBudgets.Items
                    If Budget.IdBudget = Organization.Budget.IdBudget Then
                        Budget.UsedFunds = mBudget.UsedFunds
                        Budget.SubItems(3).Text = mBudget.UsedFunds.ToString("c")
                    End If
                Next
            End If
            If fBudgetCodes IsNot Nothing Then
                fBudgetCodes.SelectedBudget.UsedFunds = mBudget.UsedFunds
                fBudgetCodes.GetBudgetCodes()
            End If
            ' Clearing hasChanges before Me.Close lets FormClosing go straight to cleanup instead
            ' of asking again.
            hasChanges = False
            MsgBox("Η τροποποίηση του προϋπολογισμού ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Public so FormClosing and outside callers can trigger the full validated save.
    ''' </summary>
    Public Sub Save()
        If Not FieldsValid(True) Then Exit Sub
        ApplyBudgetModification()
    End Sub

    ''' <summary>
    ''' Rebuilds all six totals from tblCodes and the pending list. Forecast balance is forecast
    ''' income plus used funds minus forecast outcome, where a pending used-funds item replaces
    ''' mBudget.UsedFunds. The done balance uses mBudget.UsedFunds. Example: income 10,000, a
    ''' used-funds item of 2,000 and outcome 12,000 give a forecast balance of 0, shown green and
    ''' accepted by FieldsValid(True).
    ''' </summary>
    Private Sub ShowResults()
        Dim EditRow As DataRow = Nothing
        Dim IsModified As Boolean = False
        Dim CurrentModifItem As cBudgetModifItem = Nothing
        'Start Zeroing
        IsModified = False
        ForecastIncome = 0
        DoneIncome = 0
        DoneOutcome = 0
        ForecastBallance = 0
        DoneBallance = 0
        ForecastOutcome = 0

        lblFunds.Text = mBudget.Funds.ToString("c")


        ' IsOutcome 0 rows count as income and 1 rows as outcome; a row with any other value falls
        ' into neither sum.
        For Each EditRow In tblCodes.Select("IsOutcome=0")
            ForecastIncome += EditRow("AmountForecast")
        Next

        For Each EditRow In tblCodes.Select("IsOutcome=1")
            ForecastOutcome += EditRow("AmountForecast")
        Next

        'Done income And outcome are never modified
        For Each EditRow In tblCodes.Select("IsOutcome=0")
            DoneIncome += EditRow("AmountDone")
        Next

        For Each EditRow In tblCodes.Select("IsOutcome=1")
            DoneOutcome += EditRow("AmountDone")
        Next

        'ForecastBallance formula
        For Each CurrentModifItem In lstModifications.Items
            ' Only the first used-funds item counts, and its amount is also echoed to txtFunds,
            ' which ApplyBudgetModification later parses.
            If CurrentModifItem.ModifType = ModifTypes.ChangedUsedFunds Then
                ForecastBallance = ForecastIncome + CurrentModifItem.AmountForecast - ForecastOutcome
                txtFunds.Text = CurrentModifItem.AmountForecast.ToString("c")
                IsModified = True
                Exit For
            End If
        Next
        If Not IsModified Then
            ForecastBallance = ForecastIncome + mBudget.UsedFunds - ForecastOutcome
            txtFunds.Text = mBudget.UsedFunds.ToString("c")
        End If

        'DoneBallance formula
        DoneBallance = DoneIncome + mBudget.UsedFunds - DoneOutcome

        lblForcastIncome.Text = ForecastIncome.ToString("c")
        lblForecastOutcome.Text = ForecastOutcome.ToString("c")
        lblForecastBallance.Text = ForecastBallance.ToString("c")
        lblDoneIncome.Text = DoneIncome.ToString("c")
        lblDoneOutcome.Text = DoneOutcome.ToString("c")
        lblDoneBallance.Text = DoneBallance.ToString("c")

        ' Zero is shown green; only a negative balance turns red.
        If ForecastBallance < 0 Then
            lblForecastBallance.ForeColor = Color.Red
        Else
            lblForecastBallance.ForeColor = Color.Green
        End If

        If DoneBallance < 0 Then
            lblDoneBallance.ForeColor = Color.Red
        Else
            lblDoneBallance.ForeColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Fills the type choices, lays out the list columns, resets the inputs and loads the codes;
    ''' ShowResults runs inside the Try so the totals exist before any edit.
    ''' </summary>
    Private Sub Init()
        cboModifType.Items.Clear()
        ' Index 0 is a placeholder that keeps btnAddToList disabled; each ID is stored directly as
        ' the new item's ModifType by InsertModifItem.
        cboModifType.Items.Add(New cModifType("Επιλέξτε...", 0))
        cboModifType.Items.Add(New cModifType("Προσθήκη νέου κωδικού", 1))
        cboModifType.Items.Add(New cModifType("Νέα πρόβλεψη υφιστάμενου κωδικού", 2))
        cboModifType.Items.Add(New cModifType("Αλλαγή χρήσης χρηματικού υπολοίπου", 3))

        With lstModifications
            .View = View.Details
            ' Multi-select is on, but lstModifications_SelectedIndexChanged only takes the first
            ' selected item.
            .MultiSelect = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Είδος", 200, HorizontalAlignment.Left)
            .Columns.Add("Κωδικός", 120, HorizontalAlignment.Left)
            .Columns.Add("Πρόβλεψη", 150, HorizontalAlignment.Left)
            .Columns.Add("Αιτιολογία", 250, HorizontalAlignment.Left)
        End With

        ClearFields()

        Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            ClearDataset()
            adGen.SelectCommand = cmdSP
            cmdSP.CommandText = "usp_GetBudgetCodes"
            prmIdBudget.Value = mBudget.IdBudget
            cmdSP.Parameters.Add(prmIdBudget)
            Conn.Open()

            ' Filling twice runs the procedure twice and yields two independent tables with the
            ' same starting data.
            adGen.Fill(dsGen, "codes")
            adGen.Fill(dsGen, "codesorig")
            tblCodes = dsGen.Tables("codes")
            tblCodesOriginal = dsGen.Tables("codesorig")
            ShowResults()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Returns the input area to create-new mode after an insert, update, delete or deselection,
    ''' and clears the list's selection too.
    ''' </summary>
    Private Sub ClearFields()
        Dim obJ As cBudgetModifItem = Nothing

        cboModifType.Enabled = True

        txtAmount.Text = ""
        txtReason.Text = ""
        lblCode.Text = ""
        lblCodeTitle.Text = ""

        ' FieldsValid(True) needs the decision date inside the budget year, so outside that year
        ' the default becomes the year's last day. The literal is day/month/year, so its parse
        ' relies on a culture using that order.
        If Date.Now.Year <> Organization.Budget.BudgetYear Then
            DecisionDate.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        Else
            DecisionDate.Value = Date.Now
        End If

        ' This reset can happen while mFormState is still Edit, so the change handler does not
        ' clear the fields here; they were cleared just above.
        cboModifType.SelectedIndex = 0
        mSelBudgetCode = Nothing
        btnAddToList.Text = "Προσθήκη στον κατάλογο"
        mFormState = FormStates.CreateNew

        ' Deselecting raises lstModifications_SelectedIndexChanged, which, with nothing selected,
        ' sets SelModifItem to Nothing and calls ClearFields once more.
        For Each obJ In lstModifications.Items
            obJ.Selected = False
        Next
        btnShowCodes.Enabled = True
    End Sub

    ''' <summary>
    ''' True checks the whole amendment before saving; False checks the single pending item before
    ''' it is added or updated. Every failing rule appends its own line, and all of them are shown
    ''' together in one message.
    ''' </summary>
    Private Function FieldsValid(ByVal ApplyBudgetModification As Boolean) As Boolean
        Dim IsValid As Boolean = True
        Dim ValidationMsg As String = ""
        Dim Modification As cBudgetModifItem = Nothing
        Dim Row As DataRow = Nothing

        If ApplyBudgetModification Then
            If Trim(txtDecision.Text).Length = 0 Then
                IsValid = False
                ValidationMsg &= "Η απόφαση είναι κενή." & vbCrLf
            End If

            If Organization.Budget.BudgetYear <> DecisionDate.Value.Year Then
                IsValid = False
                ValidationMsg &= "Η ημερομηνία της απόφασης είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
            End If

            ' Requires an exactly zero forecast balance from the last ShowResults; for example
            ' 10,000 income plus 2,000 funds minus 11,500 outcome leaves 500 and blocks saving.
            If ForecastBallance <> 0 Then
                IsValid = False
                ValidationMsg &= "Ο προϋπολογισμός δεν είναι ισοσκελισμένος." & vbCrLf
            End If

            If lstModifications.Items.Count = 0 Then
                IsValid = False
                ValidationMsg &= "Δεν υπάρχει κανένα στοιχείο τροποποίησης του προϋπολογισμού." & vbCrLf
            End If
        Else
            ' The ElseIf chain stops at the first amount problem, so CDec only runs on text that
            ' IsNumeric accepts.
            If Trim(txtAmount.Text).Length = 0 Then
                IsValid = False
                ValidationMsg &= "Δεν έχετε ορίσει ποσό πρόβλεψης." & vbCrLf
            ElseIf Not IsNumeric(Trim(txtAmount.Text)) Then
                IsValid = False
                ValidationMsg &= "Το ποσό της πρόβλεψης δεν είναι έγκυρος αριθμός." & vbCrLf
            ElseIf CDec(Trim(txtAmount.Text)) < 0 Then
                IsValid = False
                ValidationMsg &= "Το ποσό της πρόβλεψης είναι μικρότερο από μηδέν." & vbCrLf
            End If

            If Trim(txtReason.Text).Length = 0 Then
                IsValid = False
                ValidationMsg &= "Η αιτιολογία είναι κενή." & vbCrLf
            End If

            ' For ID 3 the amount is checked against the budget: above Funds, or equal to the
            ' current UsedFunds, is refused. With Funds 5,000 and UsedFunds 2,000, both 6,000 and
            ' 2,000 fail, while 3,000 passes.
            If CType(cboModifType.SelectedItem, cModifType).ID = 3 Then
                If Trim(txtAmount.Text).Length = 0 Then
                    IsValid = False
                    ValidationMsg &= "Δεν έχετε ορίσει το ποσό της πρόβλεψης." & vbCrLf
                ElseIf IsNumeric(Trim(txtAmount.Text)) Then
                    If CDec(Trim(txtAmount.Text)) > mBudget.Funds Then
                        IsValid = False
                        ValidationMsg &= "Το ποσό της πρόβλεψης υπερβαίνει το χρηματικό υπόλοιπο." & vbCrLf
                    End If

                    If CDec(Trim(txtAmount.Text)) = mBudget.UsedFunds Then
                        IsValid = False
                        ValidationMsg &= "Το ποσό της πρόβλεψης δεν διαφέρει από το τρέχον ποσό χρηματικού υπολοίπου." & vbCrLf
                    End If
                End If
                'Check if already SELECTED
                If mFormState = FormStates.CreateNew Then
                    ' The duplicate check runs only when creating, because in Edit mode the item
                    ' being edited is already in the list.
                    For Each Modification In lstModifications.Items
                        If Modification.ModifType = ModifTypes.ChangedUsedFunds Then
                            IsValid = False
                            ValidationMsg &= "Στον κατάλογο στοιχείων τροποποίησης υπάρχει ήδη αλλαγή χρήσης χρηματικού υπολοίπου." & vbCrLf
                            Exit For
                        End If
                    Next
                End If

            Else
                If CType(cboModifType.SelectedItem, cModifType).ID = 2 Then
                    If mSelBudgetCode Is Nothing Then
                        IsValid = False
                        ValidationMsg &= "Δεν έχετε επιλέξει κωδικό." & vbCrLf
                    ElseIf IsNumeric(Trim(txtAmount.Text)) Then
                        ' For ID 2 the new amount must differ from the code's current working
                        ' forecast, which may already reflect an earlier change.
                        Row = tblCodes.Select("idDrawingBudget=" & mSelBudgetCode.IdDrawingBudget)(0)
                        If Row("AmountForecast") = CDec(Trim(txtAmount.Text)) Then
                            IsValid = False
                            ValidationMsg &= "Το ποσό της πρόβλεψης δεν διαφέρει από το τρέχον ποσό πρόβλεψης του κωδικού." & vbCrLf
                        End If
                    End If
                ElseIf CType(cboModifType.SelectedItem, cModifType).ID = 1 Then
                    If mSelBudgetCode Is Nothing Then
                        IsValid = False
                        ValidationMsg &= "Δεν έχετε επιλέξει κωδικό." & vbCrLf
                    End If
                End If
                'Check if already SELECTED
                If mFormState = FormStates.CreateNew AndAlso mSelBudgetCode IsNot Nothing Then
                    ' A code may appear in the list only once, whichever type added it.
                    For Each Modification In lstModifications.Items
                        If Modification.IdDrawingBudget = mSelBudgetCode.IdDrawingBudget Then
                            IsValid = False
                            ValidationMsg &= "Στον κατάλογο στοιχείων τροποποίησης υπάρχει ήδη ο επιλεγμένος κωδικός." & vbCrLf
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        If Not IsValid Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & ValidationMsg, MsgBoxStyle.Exclamation, MSGActCancel)

        Return IsValid
    End Function

    ''' <summary>
    ''' Applies the edited amount and reason to SelModifItem, mirrors them in its list columns and,
    ''' for code-based items, in the code's working row. Used-funds items reach the totals through
    ''' ShowResults reading the list. Type and code stay as they were, since ShowModifDetails
    ''' disables those controls.
    ''' </summary>
    Private Sub UpdateModifItem()
        Dim Row As DataRow = Nothing

        Exc = ""
        Try
            SelModifItem.AmountForecast = CDec(Trim(txtAmount.Text))
            SelModifItem.Reason = Trim(txtReason.Text)
            ' The list column shows the trimmed input text as entered, not a reformatted amount.
            SelModifItem.SubItems(2).Text = Trim(txtAmount.Text)
            SelModifItem.SubItems(3).Text = LimitStringLength(SelModifItem.Reason, 100)

            If SelModifItem.ModifType = ModifTypes.ChangeExistingCodeAmount Or _
               SelModifItem.ModifType = ModifTypes.InsertBudgetCode Then
                ' Looks up by the code instance's IdDrawingBudget; for an inserted code this finds
                ' the row InsertModifItem added.
                Row = tblCodes.Select("idDrawingBudget=" & SelModifItem.BudgetCodeInstance.IdDrawingBudget)(0)
                Row("AmountForecast") = SelModifItem.AmountForecast
            End If
            ShowResults()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ClearFields()
        End If

    End Sub

    ''' <summary>
    ''' Builds a new list item from the inputs and applies it to tblCodes at once: ID 2 overwrites
    ''' the code's forecast, ID 1 appends a new row, ID 3 touches no row. hasChanges is set only
    ''' after all of this succeeds.
    ''' </summary>
    Private Sub InsertModifItem()
        Dim ModifItem As cBudgetModifItem = Nothing
        Dim EditRow As DataRow = Nothing

        Exc = ""
        Try
            ModifItem = New cBudgetModifItem
            ModifItem.BudgetCodeInstance = mSelBudgetCode
            If mSelBudgetCode IsNot Nothing Then ModifItem.IsOutcome = mSelBudgetCode.IsOutcome
            ModifItem.ModifType = CType(cboModifType.SelectedItem, cModifType).ID
            ModifItem.AmountForecast = CDec(txtAmount.Text)
            ModifItem.Reason = Trim(txtReason.Text)
            ModifItem.IdBudget = mBudget.IdBudget

            ModifItem.Text = ModifItem.ModifTypeName(ModifItem.ModifType)
            If mSelBudgetCode Is Nothing Then
                ' Used-funds items show a placeholder instead of a code.
                ModifItem.SubItems.Add("-- --")
            Else
                ModifItem.SubItems.Add(mSelBudgetCode.BudgetCode)
            End If
            ModifItem.SubItems.Add(Trim(txtAmount.Text))
            ModifItem.SubItems.Add(LimitStringLength(ModifItem.Reason, 100))

            If CType(cboModifType.SelectedItem, cModifType).ID = 3 Then 'nomizo states == CHANGEUSEDFUNDS
                ModifItem.BudgetCode = 0
                ModifItem.IdDrawingBudget = 0
            Else
                ' The code-based types need mSelBudgetCode here; FieldsValid rejects IDs 1 and 2
                ' without one.
                ModifItem.BudgetCode = mSelBudgetCode.BudgetCode
                ModifItem.BudgetCodeTitle = lblCodeTitle.Text
                ModifItem.IdDrawingBudget = mSelBudgetCode.IdDrawingBudget

                If CType(cboModifType.SelectedItem, cModifType).ID = 2 Then
                    EditRow = tblCodes.Select("idDrawingBudget=" & mSelBudgetCode.IdDrawingBudget)(0)
                    EditRow("AmountForecast") = CDec(Trim(txtAmount.Text))
                Else
                    ' The new row carries the fields ShowResults and the save read, with
                    ' AmountDone 0 so it adds nothing to the done totals.
                    EditRow = tblCodes.NewRow()
                    EditRow("AmountForecast") = CDec(Trim(txtAmount.Text))
                    EditRow("idDrawingBudget") = mSelBudgetCode.IdDrawingBudget
                    EditRow("BudgetCode") = mSelBudgetCode.BudgetCode
                    EditRow("Title") = mSelBudgetCode.Title
                    EditRow("AmountDone") = 0
                    If mSelBudgetCode.IsOutcome Then
                        EditRow("CodeUse") = "Δαπάνη"
                    Else
                        EditRow("CodeUse") = "Έσοδο"
                    End If
                    EditRow("isOutcome") = ToByte(mSelBudgetCode.IsOutcome)
                    tblCodes.Rows.Add(EditRow)
                End If
            End If

            lstModifications.Items.Add(ModifItem)
            hasChanges = True
            ShowResults()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ClearFields()
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected item into the inputs and enters Edit mode; the type combo and code button
    ''' are disabled, so an edit can only change amount and reason.
    ''' </summary>
    Private Sub ShowModifDetails()
        Exc = ""
        Try
            ' Setting the combo text first lets its change handler run while still in CreateNew
            ' mode and blank the inputs; the lines after it then fill them, so this order matters.
            cboModifType.Text = SelModifItem.ModifTypeName(SelModifItem.ModifType)
            If SelModifItem.ModifType <> ModifTypes.ChangedUsedFunds Then
                lblCode.Text = SelModifItem.BudgetCode
                lblCodeTitle.Text = SelModifItem.BudgetCodeTitle
            End If
            txtAmount.Text = SelModifItem.AmountForecast.ToString("c")
            txtReason.Text = SelModifItem.Reason
            btnAddToList.Text = "Ενημέρωση στοιχείου"
            mFormState = FormStates.Edit
            mSelBudgetCode = SelModifItem.BudgetCodeInstance
            cboModifType.Enabled = False
            btnShowCodes.Enabled = False
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If


    End Sub

    ''' <summary>
    ''' Shows the code controls only for the two code-based types. In CreateNew mode it also drops
    ''' any picked code and amount, so a code chosen for one type does not carry over.
    ''' </summary>
    Private Sub cboModifType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModifType.SelectedIndexChanged
        Dim ModifTypeID As ModifTypes = CType(cboModifType.SelectedItem, cModifType).ID
        lblCodeLabel.Visible = False
        lblCode.Visible = False
        btnShowCodes.Visible = False
        lblCodeTitle.Visible = False

        If mFormState = FormStates.CreateNew Then
            lblCode.Text = ""
            lblCodeTitle.Text = ""
            txtAmount.Text = ""
            mSelBudgetCode = Nothing
        End If

        If ModifTypeID = ModifTypes.ChangeExistingCodeAmount Or ModifTypeID = ModifTypes.InsertBudgetCode Then
            lblCodeLabel.Visible = True
            lblCode.Visible = True
            btnShowCodes.Visible = True
            lblCodeTitle.Visible = True
        End If
        ' Add/update stays disabled while the placeholder is selected.
        btnAddToList.Enabled = cboModifType.SelectedIndex <> 0
    End Sub

    ''' <summary>
    ''' Opens the code picker modally in change or insert mode to match the chosen type, with this
    ''' form as its caller.
    ''' </summary>
    Private Sub btnShowCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowCodes.Click
        If CType(cboModifType.SelectedItem, cModifType).ID = 2 Then
            fBudgetCodesList = New frmBudgetCodesList(frmBudgetCodesList.CodeUses.ForChange, mBudget)
        ElseIf CType(cboModifType.SelectedItem, cModifType).ID = 1 Then
            fBudgetCodesList = New frmBudgetCodesList(frmBudgetCodesList.CodeUses.ForInsert, mBudget)
        End If
        fBudgetCodesList.StartPosition = FormStartPosition.CenterScreen
        fBudgetCodesList.CallerForm = Me
        fBudgetCodesList.ShowDialog()
    End Sub

    ''' <summary>
    ''' Validates the single item, then inserts or updates depending on mFormState.
    ''' </summary>
    Private Sub btnAddToList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToList.Click
        If Not FieldsValid(False) Then Exit Sub
        If mFormState = FormStates.CreateNew Then
            InsertModifItem()
        Else
            UpdateModifItem()
        End If
    End Sub

    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        ' Strips the euro sign so the user edits a bare number.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ShowEuro(txtAmount)
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
    End Sub


    Private Sub lstModifications_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstModifications.KeyUp
        ' The Delete key removes an item only when one is selected.
        If e.KeyCode = Keys.Delete Then
            If SelModifItem Is Nothing Then Exit Sub
            Delete()
        End If
    End Sub

    Private Sub lstModifications_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstModifications.SelectedIndexChanged
        ' Only the first selected item is loaded for editing; losing the selection returns the
        ' form to create-new mode.
        If lstModifications.SelectedItems.Count > 0 Then
            SelModifItem = lstModifications.SelectedItems(0)
            ShowModifDetails()
        Else
            SelModifItem = Nothing
            ClearFields()
        End If
    End Sub


End Class
