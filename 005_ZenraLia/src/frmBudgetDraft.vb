' Lets the user draft next year's forecast for each budget code next to the current year's, taking
' the codes from the database and any earlier draft from an XML file on disk. GetBudgetCodes fills
' tblCodes, prefixes each title with its cumulator's title, merges saved forecasts and binds the
' grid, and ShowForecasts recomputes the income, outcome and balance totals for both years after
' each change. IsPopulating stays True until a load succeeds, so grid and text-box handlers ignore
' events raised meanwhile. Locked, read from the saved file, makes the new figures read-only,
' disables the bulk menu commands and turns off the main Save button.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmBudgetDraft

    ''' <summary>
    ''' Budget of the current year, given to the constructor; BudgetYear + 1 is the year being
    ''' drafted.
    ''' </summary>
    Private mBudget As cBudget
    Private tblCodes As DataTable
    Private tblCumulators As DataTable      'Πίνακας αναγωγών 
    ''' <summary>
    ''' Cell value taken when an edit starts and put back when the edited value is not numeric; a
    ''' non-numeric starting value is stored as 0.
    ''' </summary>
    Private PrevValue As Object = Nothing
    ''' <summary>
    ''' Starts True so events raised during construction and loading are ignored; only a load or
    ''' bulk change that ends without error sets it back to False.
    ''' </summary>
    Private IsPopulating As Boolean = True
    ''' <summary>
    ''' Holds a "forecasts" table (BudgetCode, ForeCast) and a "params" table (FundsUse, Locked),
    ''' read from DataFile on load and rebuilt on save.
    ''' </summary>
    Private DSNewForecasts As DataSet
    Private DataFile As String
    ''' <summary>
    ''' True when the saved draft's params row says so; False when there is no file or no params
    ''' row.
    ''' </summary>
    Private Locked As Boolean

    Public Sub New(ByVal Budget As cBudget)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mBudget = Budget

    End Sub

    Private Sub frmBudgetDraft_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBudgetDraft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the menu item that Load disabled, and clearing fBudgetDraft lets that menu
        ' create a fresh instance.
        fMain.mnuBudgetDraft.Enabled = True
        RemoveForm("fBudgetDraft")
        Deactivating()

        fBudgetDraft = Nothing
    End Sub

    Private Sub frmBudgetDraft_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S saves only while the main Save button is enabled, so a locked draft cannot be
        ' saved from the keyboard either.
        If e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If

    End Sub


    Private Sub frmBudgetDraft_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' + binds tighter than &, so the year is added before concatenation: BudgetYear 2023 gives
        ' a title ending in 2024.
        Me.Text = "Κατάρτιση νέου προϋπολογισμού για το επόμενο οικονομικό έτος " & mBudget.BudgetYear + 1
        Me.MdiParent = fMain
        fMain.mnuBudgetDraft.Enabled = False
        LoadedForms.Add(Me, "fBudgetDraft", Nothing, Nothing)

        lblCurrYear.Text = "Πρόβλεψη " & mBudget.BudgetYear
        lblNextYear.Text = "Πρόβλεψη " & mBudget.BudgetYear + 1
        ' Default used funds for the new year; a saved params row replaces it below.
        txtUsedFundsNew.Text = 0

        'Προσδιορίζει το αρχείο δεδομένων της φόρμας 
        DataFile = ClientsPath & "FC" & Organization.AFM & "_" & (mBudget.BudgetYear + 1) & ".xsd"

        ShowEuro(txtUsedFundsNew)
        GetBudgetCodes()
    End Sub

    ''' <summary>
    ''' Loads in a fixed order: saved draft file, budget codes from the stored procedure,
    ''' cumulators, title prefixes, saved forecasts merged by code, totals, and finally grid binding
    ''' and layout. Errors are gathered into Exc, logged and shown once after the connection is
    ''' closed.
    ''' </summary>
    Public Sub GetBudgetCodes()
        Dim aRows() As DataRow
        Dim dr As DataRow
        ' The value given here is replaced by the current budget's id before the procedure runs.
        Dim adParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, "1")
        Dim tblForecasts As DataTable = Nothing
        Dim RowsR() As DataRow = Nothing
        Dim tblParams As DataTable = Nothing

        Exc = ""

        Try
            ' Unbinding and clearing first means a repeated call starts from an empty grid.
            grdCodes.DataSource = Nothing
            grdCodes.Rows.Clear()
            Locked = False
            DSNewForecasts = New DataSet

            'Είσοδοι
            If IO.File.Exists(DataFile) Then
                ' ReadSchema restores the column types that SaveBudgetDraft wrote with
                ' WriteSchema.
                DSNewForecasts.ReadXml(DataFile, XmlReadMode.ReadSchema)
                tblForecasts = DSNewForecasts.Tables("forecasts")
                tblParams = DSNewForecasts.Tables("params")
                If tblParams.Rows.Count > 0 Then
                    txtUsedFundsNew.Text = tblParams.Rows(0).Item("FundsUse")
                    ShowEuro(txtUsedFundsNew)
                    Locked = tblParams.Rows(0).Item("Locked")
                    ' Save is enabled only when the draft is not locked; with no params row the
                    ' button is left as it was.
                    fMain.btnSave.Enabled = Locked = False

                End If
            End If

            ClearDataset()

            adGen.SelectCommand = cmdSP
            cmdSP.CommandText = "usp_GetBudgetCodesFUT"

            adParam.Value = mBudget.IdBudget
            cmdSP.Parameters.Add(adParam)
            Conn.Open()
            ' The connection opened here is closed in Finally even when a fill fails, and the
            ' parameters are cleared there so the shared cmdSP does not keep @idBudget for its
            ' next use.
            adGen.Fill(dsGen, "codes")
            tblCodes = dsGen.Tables("codes")

            'Οι αναγωγές
            cmdTXT.CommandText = "SELECT idDrawingBudget,Title,CumulateTo FROM tblBudgetDrawing WHERE isCumulator = 1"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "cum")
            tblCumulators = dsGen.Tables("cum")

            For Each dr In tblCodes.Rows
                ' A code is prefixed only when exactly one cumulator matches its CumulateTo:
                ' cumulator "A" and code "B" give the title "A / B".
                RowsR = tblCumulators.Select("idDrawingBudget = " & dr("CumulateTo"))
                If RowsR.Length = 1 Then
                    dr("Title") = RowsR(0)("Title") & " / " & dr("Title")
                End If

            Next

            If Not tblForecasts Is Nothing Then

                For Each dr In tblCodes.Rows
                    ' Saved forecasts are matched by BudgetCode text; a code with no saved row
                    ' keeps the NewForeCast the procedure returned, and saved codes the procedure
                    ' no longer returns are ignored.
                    aRows = tblForecasts.Select("BudgetCode='" & dr("BudgetCode") & "'")
                    If aRows.Length = 1 Then
                        dr("NewForeCast") = aRows(0)("ForeCast")
                    End If
                Next

            End If

            ' Totals are computed before binding so the summary boxes are filled when the grid
            ' first appears.
            ShowForecasts()

            grdCodes.DataSource = tblCodes
            BuildGrid()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' On failure IsPopulating stays True, so the grid and funds-box handlers keep doing
        ' nothing.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            IsPopulating = False
        End If
    End Sub

    ''' <summary>
    ''' Public entry point for saving; the Ctrl+S handler calls it.
    ''' </summary>
    Public Sub Save()
        SaveBudgetDraft()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then rebuilds the whole draft file from tblCodes and the funds box
    ''' instead of updating it row by row.
    ''' </summary>
    Private Sub SaveBudgetDraft()

        If MsgBox("Πρόκειται να αποθηκεύσετε τον νέο προϋπολογισμό." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim tblForecasts As DataTable = Nothing
        Dim drTgt As DataRow = Nothing
        Dim dr As DataRow = Nothing
        Dim tblParams As DataTable = Nothing

        Exc = ""

        Try

            ' The typed dsForecasts dataset supplies the table layout that is written with the
            ' schema.
            DSNewForecasts = New dsForecasts

            tblForecasts = DSNewForecasts.Tables("forecasts")
            tblParams = DSNewForecasts.Tables("params")

            For Each drTgt In tblCodes.Rows
                dr = tblForecasts.NewRow
                dr("BudgetCode") = drTgt("BudgetCode")
                dr("ForeCast") = drTgt("NewForeCast")
                tblForecasts.Rows.Add(dr)
            Next

            ' The params table keeps a single row.
            tblParams.Rows.Clear()
            dr = tblParams.NewRow

            ' CDec throws on text that is not a number; the Catch then reports it, and since
            ' WriteXml has not run the file on disk stays unchanged.
            dr("FundsUse") = CDec(txtUsedFundsNew.Text)
            tblParams.Rows.Add(dr)

            ' Overwrites DataFile, so the previous draft is replaced entirely.
            DSNewForecasts.WriteXml(DataFile, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία", MsgBoxStyle.Information, "Επιτυχία")
        End If

    End Sub


    Private Sub ResetNewForeCasts()
        'Τα νέα ποσά προβλέψεων μηδενίζονται για όλους τους κωδικούς

        Dim dr As DataRow = Nothing
        ' Suppresses edit handlers while every row changes.
        IsPopulating = True

        Exc = ""

        Try
            For Each dr In tblCodes.Rows
                dr("NewForeCast") = 0
            Next

            ShowForecasts()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            IsPopulating = False
        End If
    End Sub

    Private Sub CopyForeCasts()
        'Οι προβλέψεις της τρέχουσας χρήσης μεταφέρονται για όλους τους κωδικούς

        Dim dr As DataRow = Nothing
        ' Copies each code's current-year AmountForecast into NewForeCast, then refreshes the
        ' totals.
        IsPopulating = True

        Exc = ""

        Try
            For Each dr In tblCodes.Rows
                dr("NewForeCast") = dr("AmountForecast")
            Next

            ShowForecasts()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            IsPopulating = False
        End If
    End Sub

    ''' <summary>
    ''' Rows with IsOutcome 0 add to income and all others to outcome, for both years. Balance =
    ''' income + used funds − outcome: income 1000, used funds 200 and outcome 1500 give −300, shown
    ''' in red; zero or more is shown in green.
    ''' </summary>
    Public Sub ShowForecasts()
        'Αναπροβλέψεις ανά περίοδο
        Dim dr As DataRow = Nothing
        Dim CurrentIncomeSum, CurrentOutcomeSum, CurrentBallance As Decimal
        CurrentIncomeSum = Nothing
        CurrentOutcomeSum = Nothing
        CurrentBallance = Nothing
        Dim CurrentIncomeSumNew, CurrentOutcomeSumNew, CurrentBallanceNew, CurrentUsedFundsNew As Decimal
        CurrentIncomeSumNew = Nothing
        CurrentOutcomeSumNew = Nothing
        CurrentBallanceNew = Nothing
        CurrentUsedFundsNew = Nothing

        ' An empty funds box counts as 0 so CDec below does not fail on it.
        If Trim(txtUsedFundsNew.Text).Length = 0 Then
            txtUsedFundsNew.Text = 0
        End If

        CurrentUsedFundsNew = CDec(txtUsedFundsNew.Text)

        For Each dr In tblCodes.Rows
            If dr("IsOutcome") = 0 Then
                CurrentIncomeSum = CurrentIncomeSum + NullDecimal(dr("AmountForecast"))
                CurrentIncomeSumNew = CurrentIncomeSumNew + NullDecimal(dr("NewForeCast"))
            Else
                CurrentOutcomeSum = CurrentOutcomeSum + NullDecimal(dr("AmountForecast"))
                CurrentOutcomeSumNew = CurrentOutcomeSumNew + NullDecimal(dr("NewForeCast"))
            End If
        Next

        CurrentBallance = (CurrentIncomeSum + mBudget.UsedFunds) - CurrentOutcomeSum
        CurrentBallanceNew = (CurrentIncomeSumNew + CurrentUsedFundsNew) - CurrentOutcomeSumNew

        ' Format "c" prints the amount in the current culture's currency style.
        txtIncomesNow.Text = CurrentIncomeSum.ToString("c")
        txtOutcomesNow.Text = CurrentOutcomeSum.ToString("c")
        txtBallanceNow.Text = CurrentBallance.ToString("c")

        txtIncomesNew.Text = CurrentIncomeSumNew.ToString("c")
        txtOutcomesNew.Text = CurrentOutcomeSumNew.ToString("c")
        txtBallanceNew.Text = CurrentBallanceNew.ToString("c")

        If CurrentBallance < 0 Then
            txtBallanceNow.ForeColor = Color.Red
        Else
            txtBallanceNow.ForeColor = Color.Green
        End If

        If CurrentBallanceNew < 0 Then
            txtBallanceNew.ForeColor = Color.Red
        Else
            txtBallanceNew.ForeColor = Color.Green
        End If


        txtUsedFundsNow.Text = mBudget.UsedFunds.ToString("c")

        txtIncomeSumNow.Text = (CurrentIncomeSum + mBudget.UsedFunds).ToString("c")
        txtIncomeSumNew.Text = (CurrentIncomeSumNew + CurrentUsedFundsNew).ToString("c")

    End Sub

    ''' <summary>
    ''' Column names must match those returned by usp_GetBudgetCodesFUT. Only NewForeCast can be
    ''' editable, and only when the draft is not locked.
    ''' </summary>
    Private Sub BuildGrid()
        grdCodes.Columns("idDrawingBudget").Visible = False
        grdCodes.Columns("isOutcome").Visible = False
        grdCodes.Columns("CumulateTo").Visible = False

        grdCodes.Columns("BudgetCode").HeaderText = "Κωδικός"
        grdCodes.Columns("Title").HeaderText = "Περιγραφή"
        grdCodes.Columns("AmountForecast").HeaderText = "Πρόβλεψη " & mBudget.BudgetYear
        grdCodes.Columns("NewForeCast").HeaderText = "Πρόβλεψη " & mBudget.BudgetYear + 1
        grdCodes.Columns("CodeUse").HeaderText = "Έσοδο/Δαπάνη"

        grdCodes.Columns("BudgetCode").Width = 120
        grdCodes.Columns("Title").Width = 320
        grdCodes.Columns("AmountForecast").Width = 150
        grdCodes.Columns("NewForeCast").Width = 150
        grdCodes.Columns("CodeUse").Width = 150

        grdCodes.Columns("BudgetCode").ReadOnly = True
        grdCodes.Columns("Title").ReadOnly = True
        grdCodes.Columns("NewForeCast").ReadOnly = Locked
        grdCodes.Columns("CodeUse").ReadOnly = True
        grdCodes.Columns("AmountForecast").ReadOnly = True

        grdCodes.Columns("AmountForecast").DefaultCellStyle.Format = "C"
        grdCodes.Columns("NewForeCast").DefaultCellStyle.Format = "C"

        ' Locking only ever sets the funds box to read-only; nothing here clears that again.
        If Locked Then
            txtUsedFundsNew.ReadOnly = True
            txtUsedFundsNew.BackColor = Color.WhiteSmoke
        End If
    End Sub

    'Επεξεργασία

    Private Sub grdCodes_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdCodes.CellBeginEdit

        If IsPopulating Then
            Exit Sub
        End If

        ' Kept so an invalid entry can be reverted in CellEndEdit.
        PrevValue = grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If Not IsNumeric(PrevValue) Then PrevValue = 0
    End Sub

    Private Sub grdCodes_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCodes.CellEndEdit

        If IsPopulating Then
            Exit Sub
        End If

        If grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DBNull.Value Then
            grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex) = PrevValue
        End If


        ' A non-numeric entry is replaced by the value it had before editing, and the totals are
        ' then recomputed from the table.
        If Not IsNumeric(grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = PrevValue
        End If
        ShowForecasts()

    End Sub

    Private Sub grdCodes_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdCodes.DataError
        If IsPopulating Then
            Exit Sub
        End If
        ' Cancelling keeps the cell in edit mode instead of accepting a value the column cannot
        ' hold.
        e.Cancel = True

    End Sub

    Private Sub txtUsedFundsNew_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsedFundsNew.GotFocus

        If IsPopulating Then
            Exit Sub
        End If
        ' Removes the euro sign added by ShowEuro so the user edits a bare number.
        txtUsedFundsNew.Text = Trim(txtUsedFundsNew.Text.Replace("€", ""))
    End Sub

    Private Sub txtUsedFundsNew_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUsedFundsNew.KeyUp
        If IsPopulating Then
            Exit Sub
        End If

        ' Keys.Enter and Keys.Return have the same key code, so either test matches the Enter key.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            If txtUsedFundsNew.Text.Length = 0 Then
                txtUsedFundsNew.Text = 0
            End If
            ShowEuro(txtUsedFundsNew)
            ShowForecasts()
        End If

    End Sub

    ''' <summary>
    ''' Leaving the box reformats it and refreshes the new-year totals, the same as pressing Enter.
    ''' </summary>
    Private Sub txtUsedFundsNew_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsedFundsNew.Leave
        If IsPopulating Then
            Exit Sub
        End If
        ShowEuro(txtUsedFundsNew)
        ShowForecasts()
    End Sub

    'Εντολές μενού
    Private Sub mnuResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetAll.Click
        'Μηδενισμός προβλέψεων
        If MsgBox("Πρόκειται να μηδενίσετε όλα τα χρηματικά ποσά νέων προβλέψεων (" & mBudget.BudgetYear + 1 & ")." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' Runs only when the user confirms with Yes.
            ResetNewForeCasts()
        End If
    End Sub

    Private Sub mnuCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyAll.Click
        'Μεταφορά προβλέψεων
        If MsgBox("Πρόκειται να μεταφέρετε όλα τα χρηματικά ποσά προβλέψεων  από την τρέχουσα χρήση (" & mBudget.BudgetYear & ") στη νέα χρήση (" & mBudget.BudgetYear + 1 & ")." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            CopyForeCasts()
        End If
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click

        ' Only one report window is opened at a time; it receives the live tblCodes and the
        ' current funds value.
        If fBudgetDraftReport Is Nothing Then
            fBudgetDraftReport = New frmBudgetDraftReport(tblCodes, mBudget, CDec(txtUsedFundsNew.Text))
            fBudgetDraftReport.StartPosition = FormStartPosition.CenterScreen
            fBudgetDraftReport.MdiParent = fMain
            fBudgetDraftReport.Show()
        End If

    End Sub

    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Checked each time the menu opens, so bulk reset and copy are unavailable while the draft
        ' is locked.
        mnuCopyAll.Enabled = Locked = False
        mnuResetAll.Enabled = Locked = False
    End Sub
End Class
