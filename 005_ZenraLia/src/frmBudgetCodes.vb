' Lists the budget codes of one budget and lets the user edit forecast amounts and the funds
' carried into the budget, then writes them back. GetBudgetCodes fills tblCodes from a stored
' procedure, prefixes each title with its cumulator's title and, for a budget that is neither
' active nor closed, overlays forecasts from a per-year schema file. tblCodes is the single
' working table: edits, pastes, deletes and resets change it, and ShowResults recomputes the
' totals and balances from it after each change. Saving runs ValidData first, which reads
' ForecastBallance as left by the last ShowResults call. Database work goes through the shared
' connection, commands, adapter and dataset; each routine closes the connection and clears command
' parameters in Finally.
Imports System.ComponentModel
Imports VistaDB.Provider

Public Class frmBudgetCodes

    ''' <summary>
    ''' Budget being shown; replaced by ShowBudgetCodes, and its UsedFunds is rewritten by the funds
    ''' box and by the forecast file.
    ''' </summary>
    Private mBudget As cBudget
    ''' <summary>
    ''' Working table of codes; the grid binds to it and every total, validation and UPDATE reads
    ''' it.
    ''' </summary>
    Private tblCodes As DataTable
    ''' <summary>
    ''' Code rows flagged as cumulators, used only to build the "cumulator / code" titles.
    ''' </summary>
    Private tblCumulators As DataTable
    ''' <summary>
    ''' The six totals below are zeroed and rebuilt by each ShowResults call, so they only reflect
    ''' tblCodes as of that call.
    ''' </summary>
    Private ForecastIncome As Decimal = 0D
    Private ForecastOutcome As Decimal = 0D
    Private DoneIncome As Decimal = 0D
    Private DoneOutcome As Decimal = 0D
    Private ForecastBallance As Decimal = 0D
    Private DoneBallance As Decimal = 0D
    ''' <summary>
    ''' Cell value captured when editing starts, restored if the edit ends with a non-numeric value.
    ''' </summary>
    Private PrevValue As Object = Nothing
    ''' <summary>
    ''' Set True after a load or a successful save, and False by each ShowResults call.
    ''' </summary>
    Private BudgetSaved As Boolean
    ''' <summary>
    ''' Dataset read from the forecast file; its "forecasts" and "params" tables feed
    ''' GetBudgetCodes.
    ''' </summary>
    Private DSNewForecasts As DataSet
    Private DataFile As String
    ''' <summary>
    ''' Stays Nothing unless the forecast file was read, which also decides whether pasting is
    ''' allowed.
    ''' </summary>
    Private tblForecasts As DataTable

    ''' <summary>
    ''' Only stores the budget; codes are loaded later in the Load handler.
    ''' </summary>
    Public Sub New(ByVal Budget As cBudget)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mBudget = Budget
    End Sub

    Public ReadOnly Property SelectedBudget() As cBudget
        Get
            SelectedBudget = mBudget
        End Get
    End Property

    ''' <summary>
    ''' Switches the open form to another budget and reloads everything for it.
    ''' </summary>
    Public Sub ShowBudgetCodes(ByVal Budget As cBudget)
        mBudget = Budget
        GetBudgetCodes()
    End Sub

    ''' <summary>
    ''' Save is offered only while the budget is not active.
    ''' </summary>
    Private Sub frmBudgetCodes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
        fMain.btnSave.Enabled = Not mBudget.IsActive
    End Sub

    ''' <summary>
    ''' Undoes the menu and button disabling done in Load and clears the global reference, so the
    ''' form can be opened again.
    ''' </summary>
    Private Sub frmBudgetCodes_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuBudget.Enabled = True
        fMain.btnBudget.Enabled = True
        RemoveForm("fBudgetCodes")
        Deactivating()
        fBudgetCodes = Nothing
    End Sub

    Private Sub frmBudgetCodes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+S follows the state of the main save button, so it is blocked exactly when that
        ' button is.
        If e.Control AndAlso e.KeyCode = Keys.S AndAlso fMain.btnSave.Enabled Then Save()
    End Sub

    Private Sub frmBudgetCodes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption takes its year from the organization's current budget, not from mBudget.
        Text = fMain.mnuBudget.Text & " οικονομικού έτους " & Organization.Budget.BudgetYear
        ' File name combines the clients folder, "FC", the organization's AFM and the budget year,
        ' e.g. AFM 123 and year 2020 give "FC123_2020.xsd".
        DataFile = ClientsPath & "FC" & Organization.AFM & "_" & mBudget.BudgetYear & ".xsd"

        ' Active and closed budgets show the realized amounts and lock the funds box; any other
        ' budget hides them and lets funds be typed.
        If mBudget.IsActive Then
            grpDone.Visible = True
            txtFunds.Enabled = False
        ElseIf mBudget.IsClosed Then
            grpDone.Visible = True
            txtFunds.Enabled = False
        Else
            grpDone.Visible = False
            txtFunds.Enabled = True
        End If

        MdiParent = fMain
        ' Disabling the budget entries keeps a second instance of this form from being opened.
        fMain.mnuBudget.Enabled = False
        fMain.btnBudget.Enabled = False

        LoadedForms.Add(Me, "fBudgetCodes")
        GetBudgetCodes()
    End Sub

    ''' <summary>
    ''' Leaves the grid empty with a hint when no budget is selected.
    ''' </summary>
    Public Sub ClearFields()
        lblHint.Text = "Δεν επιλέχθηκε προϋπολογισμός"
        grdCodes.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Sums AmountForecast and AmountDone separately for income rows (IsOutcome=0) and outcome rows
    ''' (IsOutcome=1), adds the used funds to each side and shows the balances in red when negative.
    ''' </summary>
    Public Sub ShowResults()
        Dim CodeRow As DataRow = Nothing

        ForecastIncome = 0D
        DoneIncome = 0D
        DoneOutcome = 0D
        ForecastBallance = 0D
        DoneBallance = 0D
        ForecastOutcome = 0D

        For Each CodeRow In tblCodes.Select("IsOutcome=0")
            ForecastIncome += CodeRow("AmountForecast")
        Next
        For Each CodeRow In tblCodes.Select("IsOutcome=1")
            ForecastOutcome += CodeRow("AmountForecast")
        Next
        For Each CodeRow In tblCodes.Select("IsOutcome=0")
            DoneIncome += CodeRow("AmountDone")
        Next
        For Each CodeRow In tblCodes.Select("IsOutcome=1")
            DoneOutcome += CodeRow("AmountDone")
        Next

        ' E.g. income forecasts 1000, used funds 500 and outcome forecasts 1500 give a balance of
        ' 0, shown green; ValidData accepts only a balance of exactly zero.
        ForecastBallance = ForecastIncome + mBudget.UsedFunds - ForecastOutcome
        DoneBallance = DoneIncome + mBudget.UsedFunds - DoneOutcome
        lblForcastIncome.Text = ForecastIncome.ToString("c")
        lblForecastOutcome.Text = ForecastOutcome.ToString("c")
        lblForecastBallance.Text = ForecastBallance.ToString("c")
        lblDoneIncome.Text = DoneIncome.ToString("c")
        lblDoneOutcome.Text = DoneOutcome.ToString("c")
        lblDoneBallance.Text = DoneBallance.ToString("c")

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

        txtFunds.Text = mBudget.UsedFunds.ToString("c")
        ' Any recalculation marks the data as changed; GetBudgetCodes sets it back after its own
        ' call.
        BudgetSaved = False
    End Sub

    ''' <summary>
    ''' Loads the codes of mBudget into tblCodes, decorates titles, applies file forecasts, then
    ''' recalculates and rebinds the grid.
    ''' </summary>
    Public Sub GetBudgetCodes()
        Dim idBudgetParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim CodeRow As DataRow = Nothing
        Dim ForeCastRows(), CumulatorRows() As DataRow
        Dim tblParams As DataTable = Nothing

        ' Errors are stored in Exc and reported after Finally, so the connection is already closed
        ' when the message box shows.
        Exc = ""
        tblForecasts = Nothing
        DataFile = ClientsPath & "FC" & Organization.AFM & "_" & mBudget.BudgetYear & ".xsd"
        Try
            If mBudget.IsActive Then
                grpDone.Visible = True
                txtFunds.Enabled = False
            ElseIf mBudget.IsClosed Then
                grpDone.Visible = True
                txtFunds.Enabled = False
            Else
                grpDone.Visible = False
                txtFunds.Enabled = True
                ' The forecast file is read only for a budget that is neither active nor closed;
                ' otherwise tblForecasts stays Nothing.
                If IO.File.Exists(DataFile) Then
                    DSNewForecasts = New dsForecasts
                    DSNewForecasts.ReadXml(DataFile, XmlReadMode.ReadSchema)
                    tblForecasts = DSNewForecasts.Tables("forecasts")
                    tblParams = DSNewForecasts.Tables("params")
                End If
            End If

            ' The EndsWith check keeps repeated reloads from adding the modified marker more than
            ' once.
            If Organization.Budget.IsModification AndAlso Not Text.EndsWith(" (Τροποποιημένος)") Then Text = Text & " (Τροποποιημένος)"
            lblFunds.Text = mBudget.Funds.ToString("c")
            ' Unbinding before refilling keeps the grid from showing the old table while dsGen is
            ' cleared.
            grdCodes.DataSource = Nothing
            grdCodes.Rows.Clear()

            ClearDataset()
            adGen.SelectCommand = cmdSP
            cmdSP.CommandText = "usp_GetBudgetCodes"
            ' The parameter is created with a placeholder value and gets the real budget id here.
            idBudgetParam.Value = mBudget.IdBudget
            cmdSP.Parameters.Add(idBudgetParam)
            Conn.Open()
            adGen.Fill(dsGen, "codes")
            tblCodes = dsGen.Tables("codes")
            cmdTXT.CommandText = "SELECT idDrawingBudget,Title,CumulateTo FROM tblBudgetDrawing WHERE isCumulator = 1"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "cum")
            tblCumulators = dsGen.Tables("cum")
            ' A code whose CumulateTo points to exactly one cumulator gets that title in front,
            ' e.g. cumulator "A" and code "B" become "A / B"; zero or several matches leave the
            ' title as it is.
            For Each CodeRow In tblCodes.Rows
                CumulatorRows = tblCumulators.Select("idDrawingBudget = " & CodeRow.Item("CumulateTo"))
                If CumulatorRows.Length = 1 Then
                    CodeRow.Item("Title") = CumulatorRows(0).Item("Title") & " / " & CodeRow.Item("Title")
                End If
            Next

            If Not tblForecasts Is Nothing Then
                ' File forecasts are matched by BudgetCode text and replace AmountForecast only
                ' when exactly one file row matches.
                For Each CodeRow In tblCodes.Rows
                    ForeCastRows = tblForecasts.Select("BudgetCode='" & CodeRow.Item("BudgetCode") & "'")
                    If ForeCastRows.Length = 1 Then
                        CodeRow.Item("AmountForecast") = ForeCastRows(0).Item("ForeCast")
                    End If
                Next
                If Not tblParams Is Nothing Then
                    If tblParams.Rows.Count > 0 Then
                        ' Only the first params row is read; its FundsUse becomes the budget's
                        ' used funds before the totals are computed.
                        mBudget.UsedFunds = tblParams.Rows(0).Item("FundsUse")
                    End If
                End If
            End If

            ' ShowResults must run before the flag below, since it sets BudgetSaved to False.
            ShowResults()
            grdCodes.DataSource = tblCodes
            BuildGrid()
            BudgetSaved = True
        Catch exError As Exception
            Exc = exError.Message
        Finally
            Conn.Close()
            ' Clearing lets the next call add a fresh @idBudget parameter to the shared command.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Hides the key columns, names and sizes the visible ones, and lets only AmountForecast be
    ''' edited, and only when the organization's budget is neither active nor closed.
    ''' </summary>
    Private Sub BuildGrid()
        grdCodes.Columns("idDrawingBudget").Visible = False
        grdCodes.Columns("isOutcome").Visible = False
        grdCodes.Columns("CumulateTo").Visible = False
        grdCodes.Columns("BudgetCode").HeaderText = "Κωδικός"
        grdCodes.Columns("Title").HeaderText = "Περιγραφή"
        grdCodes.Columns("AmountForecast").HeaderText = "Πρόβλεψη"
        grdCodes.Columns("AmountDone").HeaderText = "Πραγματοποιηθέντα"
        grdCodes.Columns("CodeUse").HeaderText = "Έσοδο/Δαπάνη"
        grdCodes.Columns("BudgetCode").Width = 120
        grdCodes.Columns("Title").Width = 340
        grdCodes.Columns("AmountForecast").Width = 120
        grdCodes.Columns("AmountDone").Width = 150
        grdCodes.Columns("CodeUse").Width = 150

        ' Realized amounts are shown only for an active or closed budget, matching the grpDone
        ' visibility set on load.
        If mBudget.IsActive Or mBudget.IsClosed Then
            grdCodes.Columns("AmountDone").Visible = True
            lblHint.Text = "Κωδικοί, προβλέψεις και πραγματοποιηθέντα προϋπολογισμού"
        Else
            grdCodes.Columns("AmountDone").Visible = False
            lblHint.Text = "Κωδικοί και προβλέψεις προϋπολογισμού"
        End If

        grdCodes.Columns("BudgetCode").ReadOnly = True
        grdCodes.Columns("Title").ReadOnly = True
        grdCodes.Columns("AmountDone").ReadOnly = True
        grdCodes.Columns("CodeUse").ReadOnly = True

        grdCodes.Columns("AmountForecast").ReadOnly = Organization.Budget.IsActive Or Organization.Budget.IsClosed

        grdCodes.Columns("AmountForecast").DefaultCellStyle.Format = "C"
        grdCodes.Columns("AmountDone").DefaultCellStyle.Format = "C"
    End Sub

    ''' <summary>
    ''' After validation and confirmation, writes each row's forecast with its own UPDATE, then the
    ''' used funds, and logs the action.
    ''' </summary>
    Private Sub SaveBudgetCodes()
        Dim CodeRow As DataRow = Nothing

        If Not ValidData() Then Exit Sub
        If MsgBox("Πρόκειται να ενημερώσετε τον προϋπολογισμό της οικονομικής χρήσης " & mBudget.BudgetYear & "." & Chr(13) & Chr(10) & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            ' Used funds come from the funds box text as it stands when saving.
            mBudget.UsedFunds = txtFunds.Text
            ' The numbers are concatenated into the SQL text while USCulture is in effect;
            ' GreekCulture is restored after the Finally block.
            USCulture()
            Conn.Open()
            For Each CodeRow In tblCodes.Rows
                cmdTXT.CommandText = "UPDATE tblBudgetCodes SET AmountForecast=" & CDec(CodeRow("AmountForecast")) & " WHERE idDrawingBudget=" & CodeRow.Item("idDrawingBudget") & " AND idBudget=" & mBudget.IdBudget
                cmdTXT.ExecuteNonQuery()
            Next
            cmdTXT.CommandText = "UPDATE tblBudgets SET UsedFunds=" & mBudget.UsedFunds & " WHERE idBudget=" & mBudget.IdBudget
            cmdTXT.ExecuteNonQuery()
            LogUserAction(UserActions.CreateBudget, "ΧΡΗΣΗ " & mBudget.BudgetYear, False)
            BudgetSaved = True
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        MdiParent = fMain
        GreekCulture()

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The budget list form, when open, is refreshed with the saved budget.
            If Not fBudget Is Nothing Then fBudget.UpdateBudget(mBudget)
            MsgBox("Η ενημέρωση ολοκληρώθηκε επιτυχώς", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    Public Sub Delete()
        DeleBudgetCode()
    End Sub

    ''' <summary>
    ''' Deletes the current grid row's code from the budget in the database, then from tblCodes, and
    ''' recalculates the totals.
    ''' </summary>
    Private Sub DeleBudgetCode()
        Dim RowView As DataGridViewRow = Nothing
        Dim idDrawingBudget As Integer = 0

        If MsgBox("Πρόκειται να διαγραφεί ο επιλεγμένος κωδικός από τον προϋπολογισμό." & Chr(13) & Chr(10) & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            Conn.Open()
            ' The id is read from the first cell, which relies on idDrawingBudget being the first
            ' column the procedure returns.
            idDrawingBudget = grdCodes.CurrentRow.Cells(0).Value
            ' The row is removed from the table only after the DELETE runs; if the DELETE fails,
            ' the row stays and the totals are not recalculated.
            cmdTXT.CommandText = "DELETE FROM tblBudgetCodes WHERE idDrawingBudget=" & idDrawingBudget & " AND idBudget=" & mBudget.IdBudget
            cmdTXT.ExecuteNonQuery()
            tblCodes.Rows.Remove(tblCodes.Select("idDrawingBudget=" & idDrawingBudget)(0))

        Catch Ex As Exception
            Exc = Ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ShowResults()
        End If
    End Sub

    ''' <summary>
    ''' Inserts each copied code marked as used in budgets into this budget with a zero forecast,
    ''' then re-reads the budget's codes and appends only those not already in tblCodes.
    ''' </summary>
    Private Sub PasteBudgetCodes()
        Dim idBudgetParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim idDrawingBudgetParam As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim AmountForeCastParam As New VistaDBParameter("@AmountForecast", VistaDBType.Money)
        Dim CodeObject As cBudgetCode = Nothing
        Dim rowView, NewRowView As DataRow

        If MsgBox("Πρόκειται να επικολλήσετε νέους κωδικούς προϋπολογιμσού." & Chr(13) & Chr(10) & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        rowView = Nothing
        NewRowView = Nothing

        Exc = ""
        Try
            ' The "addedcodes" table is emptied so a previous paste cannot leave rows behind.
            If Not dsGen.Tables("addedcodes") Is Nothing Then dsGen.Tables("addedcodes").Rows.Clear()
            adGen.SelectCommand = cmdSP
            idBudgetParam.Value = mBudget.IdBudget
            idDrawingBudgetParam.Value = 0
            AmountForeCastParam.Value = 0
            cmdSP.CommandText = "usp_InsertBudgetCodes"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {idBudgetParam, idDrawingBudgetParam, AmountForeCastParam})
            Conn.Open()
            For Each CodeObject In CopiedBudgetItems
                If CodeObject.UsedInBudgets Then
                    idDrawingBudgetParam.Value = CodeObject.IdDrawingBudget
                    cmdSP.ExecuteNonQuery()
                End If
            Next

            ' Removing the two insert parameters leaves only @idBudget for the code query that
            ' follows.
            cmdSP.Parameters.Remove(idDrawingBudgetParam)
            cmdSP.Parameters.Remove(AmountForeCastParam)

            cmdSP.CommandText = "usp_GetBudgetCodes"
            adGen.Fill(dsGen, "addedcodes")

            For Each rowView In dsGen.Tables("addedcodes").Rows
                ' Rows already present by idDrawingBudget are skipped, so pasting a code twice
                ' adds it once.
                If tblCodes.Select("idDrawingBudget=" & rowView("idDrawingBudget")).Length = 0 Then
                    NewRowView = tblCodes.NewRow
                    NewRowView.ItemArray = rowView.ItemArray
                    tblCodes.Rows.Add(NewRowView)
                End If
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The copied items are dropped only after success, so a failed paste can be retried.
            CopiedBudgetItems = Nothing
            MsgBox("Η επικόλληση ολοκληρώθηκε επιτυχώς", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Collects every failed rule into one message instead of stopping at the first.
    ''' </summary>
    Private Function ValidData() As Boolean
        Dim CodeRow As DataRow
        Dim strValidation As String
        Dim Valid As Boolean = True
        Dim TotalOutcome As Decimal = 0D
        Dim TotalIncome As Decimal = 0D

        strValidation = ""

        For Each CodeRow In tblCodes.Select("isOutcome=1")
            TotalOutcome += CodeRow("AmountForecast")
        Next
        For Each CodeRow In tblCodes.Select("isOutcome=0")
            TotalIncome += CodeRow("AmountForecast")
        Next

        ' E.g. funds 300, income forecasts 1000 and outcome forecasts 1500: 1500 > 1300, so the
        ' save is refused.
        If TotalOutcome > mBudget.Funds + TotalIncome Then
            Valid = False
            strValidation = "Το άθροισμα των δαπανών υπερβαίνει το άθροισμα χρηματικού υπολοίπου και προβλεπόμενων εσόδων." & Chr(13) & Chr(10)
        End If

        ' Uses the balance from the last ShowResults call rather than recomputing it here.
        If ForecastBallance <> 0 Then
            Valid = False
            strValidation &= "Ο προϋπολογισμός δεν είναι ισοσκελισμένος." & Chr(13) & Chr(10)
        End If

        ' Any single negative forecast blocks the save.
        If tblCodes.Select("AmountForecast < 0").Length > 0 Then
            Valid = False
            strValidation &= "Υπάροχου κωδικοί με αρνητικό χρηματικό ποσό."
        End If

        If Not Valid Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & Chr(13) & Chr(10) & strValidation, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MSGActCancel)

        ValidData = Valid
    End Function

    Public Sub Save()
        SaveBudgetCodes()
    End Sub


    Private Sub grdCodes_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdCodes.CellBeginEdit
        ' Non-numeric starting values are remembered as 0, so a bad edit on an empty cell falls
        ' back to zero.
        PrevValue = grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If Not IsNumeric(PrevValue) Then PrevValue = 0
    End Sub

    Private Sub grdCodes_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCodes.CellEndEdit
        If grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DBNull.Value Then
            grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex) = PrevValue
        End If
        ' A non-numeric result is replaced by the value from before the edit, and the totals are
        ' recomputed either way.
        If Not IsNumeric(grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            grdCodes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = PrevValue
        End If
        ShowResults()
    End Sub

    ''' <summary>
    ''' Handling the event keeps the grid from showing its default error dialog; the failing change
    ''' is cancelled.
    ''' </summary>
    Private Sub grdCodes_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdCodes.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Reset and delete are offered only while the organization's budget is neither active nor
    ''' closed; otherwise the assessment entry is offered when neither assessment form is open,
    ''' named by the budget's state.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        mnuResetAll.Enabled = False
        mnuAssesment.Enabled = False
        If Not (Organization.Budget.IsActive Or Organization.Budget.IsClosed) Then 'ΔΕΝ ΚΑΝΩ ΜΗΔΕΝΙΣΜΟ ΑΝ ΕΙΝΑΙ ΣΕ ΠΟΡΕΙΑ Η ΚΛΕΙΣΤΟΣ Ο ΠΡΟΫΠΟΛΟΓΙΣΜΟΣ
            mnuDelete.Enabled = (grdCodes.SelectedRows.Count > 0) And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            ' Pasting also needs copied items and no loaded forecast file.
            mnuPaste.Enabled = (Not CopiedBudgetItems Is Nothing) And (tblForecasts Is Nothing) And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuResetAll.Enabled = True
        Else
            mnuDelete.Enabled = False
            mnuPaste.Enabled = False
            If fAssessment Is Nothing And fBudgetImage Is Nothing Then
                mnuAssesment.Enabled = True
                If Organization.Budget.IsActive Then
                    mnuAssesment.Text = "Πρόχειρος απολογισμός (με κριτήρια)"
                ElseIf Organization.Budget.IsClosed Then
                    mnuAssesment.Text = "Απολογισμός"
                End If
            End If
        End If
        ' Printing needs rows in the grid and records in the organization.
        mnuPrint.Enabled = (grdCodes.Rows.Count > 0) And Organization.Records > 0
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        PasteBudgetCodes()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleBudgetCode()
    End Sub

    Private Sub grdCodes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCodes.KeyUp
        ' Active or closed budgets, and users without edit rights, block the Delete key here.
        If mBudget.IsActive Or mBudget.IsClosed Or Not (LoggedUser.IsAdmin Or LoggedUser.EditData) Then Exit Sub
        If e.KeyCode = Keys.Delete Then Delete()
    End Sub

    Private Sub grdCodes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCodes.SelectionChanged
        ' The main delete button follows the budget's active state on every selection change.
        fMain.btnDelete.Enabled = Not mBudget.IsActive
    End Sub

    Private Sub txtFunds_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFunds.GotFocus
        ' The euro sign is stripped so the value can be edited as a plain number.
        txtFunds.Text = Trim(txtFunds.Text.Replace("€", ""))
    End Sub

    ''' <summary>
    ''' Turns the funds text into a value between 0 and the budget's funds, stores it as used funds
    ''' and recalculates; e.g. funds 800 and typed 1000 give 800, typed "abc" gives 0.
    ''' </summary>
    Private Sub CalculateFunds(ByVal EuroSymbol As Boolean)
        If Not IsNumeric(txtFunds.Text) Then
            txtFunds.Text = 0
        Else
            If CDec(txtFunds.Text) > mBudget.Funds Then txtFunds.Text = mBudget.Funds
        End If

        ' Only leaving the box adds the euro sign back; Enter keeps the plain number while focus
        ' stays.
        If EuroSymbol Then ShowEuro(txtFunds)
        mBudget.UsedFunds = txtFunds.Text
        ShowResults()
    End Sub

    Private Sub txtFunds_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFunds.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then CalculateFunds(False)
    End Sub

    Private Sub txtFunds_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFunds.Leave
        CalculateFunds(True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ' A report is opened only if none is already open.
        If fBudgetReport Is Nothing Then
            fBudgetReport = New frmBudgetReport(mBudget.IdBudget, False)
            fBudgetReport.StartPosition = FormStartPosition.CenterScreen
            fBudgetReport.MdiParent = fMain
            fBudgetReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Zeroes every forecast in memory only; nothing is written until Save.
    ''' </summary>
    Private Sub ResetForeCasts()
        Dim rowView As DataRow = Nothing

        Exc = ""
        Try
            For Each rowView In tblCodes.Rows
                rowView("AmountForecast") = 0
            Next
            ShowResults()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub mnuResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetAll.Click
        If MsgBox("Πρόκειται να μηδενίσετε όλα τα χρηματικά ποσά των προβλέψεων (" & mBudget.BudgetYear & ")." & Chr(13) & Chr(10) & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ResetForeCasts()
        End If
    End Sub

    Private Sub mnuAssesment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAssesment.Click
        ' Active budgets open the image form and closed ones the assessment form, both for the
        ' organization's current budget.
        If Organization.Budget.IsActive Then
            fBudgetImage = New frmBudgetImage(Organization.Budget.IdBudget)
            fBudgetImage.StartPosition = FormStartPosition.CenterScreen
            fBudgetImage.MdiParent = fMain
            fBudgetImage.Show()
        ElseIf Organization.Budget.IsClosed Then
            fAssessment = New frmAssessment(Organization.Budget.IdBudget)
            fAssessment.StartPosition = FormStartPosition.CenterScreen
            fAssessment.MdiParent = fMain
            fAssessment.Show()
        End If
    End Sub
End Class
