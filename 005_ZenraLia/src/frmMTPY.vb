''' <summary>
''' An MDI child form that shows the withholding statements already issued for the current budget
''' and the outcomes whose withheld amounts are still pending. LoadStatements runs one stored
''' procedure that fills four result sets into the shared dsGen, adds display text to each statement
''' row, and totals the pending amounts into AmountForPay before BuildGrids binds both grids. From
''' the context menu the user can open a statement report or delete a statement whose outcome was
''' not found, which reloads everything. The create button opens frmOutcomeMTPY with the pending
''' total. Each data method resets the shared Exc and closes Conn and clears its command parameters
''' in Finally, so the shared commands are left reusable.
''' </summary>
Public Class frmMTPY
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Sum of MTPYSum over all pending rows, recalculated on every successful LoadStatements and
    ''' handed to frmOutcomeMTPY when a new statement is started.
    ''' </summary>
    Private AmountForPay As Decimal
    Private Sub frmMTPY_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    Private Sub frmMTPY_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes what Load set up: the "fMTPY" registration, the disabled menu item and the global
        ' reference, so the menu can open a fresh instance.
        RemoveForm("fMTPY")
        Deactivating()
        fMain.mnuMTPY.Enabled = True
        fMTPY = Nothing
    End Sub
    Private Sub frmMTPY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Προβολή και απόδοση κρατήσεων υπέρ Μ.Τ.Π.Υ."
        IsPopulating = True
        Me.MdiParent = fMain
        ' Disabling the menu item while the form is open keeps it to a single instance until
        ' FormClosing enables it again.
        fMain.mnuMTPY.Enabled = False
        LoadedForms.Add(Me, "fMTPY", Nothing, Nothing)
        lblHint.Text = "Πίνακας δαπανών στις οποίες παρακρατήθηκαν ποσά υπέρ Μ.Τ.Π.Υ."
        grdHistory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdHistory.MultiSelect = False
        grdOutcomes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdOutcomes.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdOutcomes.MultiSelect = False
        IsPopulating = False
        ' Grid options are set before loading, so the bound columns get the full-row,
        ' single-select, fill layout.
        LoadStatements()
    End Sub
    Public Sub LoadStatements()
        ' The value given here is replaced by the current budget id before the procedure runs.
        Dim prmIdBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim MTPYStatement As DataRow = Nothing
        Dim MTPYOutcomesRows() As DataRow = Nothing
        Dim AccumulatorsRowFrom() As DataRow = Nothing
        Dim AccumulatorsRowFromToReturn As DataRow = Nothing
        Dim i As Integer = 0
        Exc = ""
        Try
            ClearDataset()
            cmdSP.CommandText = "usp_GetMTPYStatements"
            adGen.SelectCommand = cmdSP
            prmIdBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(prmIdBudget)
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure's result sets are named purely by position, so their order must stay
            ' Accumulators, Outcomes, Satements, Pendings, and the rest of the form looks them up
            ' by these exact names, spelling included.
            dsGen.Tables(0).TableName = "Accumulators"
            dsGen.Tables(1).TableName = "Outcomes"
            dsGen.Tables(2).TableName = "Satements"
            dsGen.Tables(3).TableName = "Pendings"
            ' A new statement can only be started when there is at least one pending outcome row.
            btnCreateStatement.Enabled = (dsGen.Tables("Pendings").Rows.Count > 0)
            ' Ομαδοποίηση ημερομηνιών
            For Each MTPYStatement In dsGen.Tables("Satements").Rows
                ' TimeFrame, Outcome, OutcomeExist and Amount are written into the fetched rows,
                ' so the procedure must return those columns in the statements set or the
                ' assignment throws and the load is aborted.
                MTPYStatement("TimeFrame") = CDate(MTPYStatement("DateFrom")).ToString(FormatDateSimple) & " - " & CDate(MTPYStatement("DateTo")).ToString(FormatDateSimple)
                ' τώρα σε ορισμένα εντάλματα υπήρχαν και αυτά για την συγκεκριμένη
                ' κράτηση , ή αφαιρέθηκαν ? ή διαγράφηκαν από το μεταξύ ;
                ' πρέπει να είμαι σε θέση να προβάλλω στον πίνακα των διαθέσιμων
                ' εντάλματων για την συγκεκριμένη κράτηση τα ποσά παρ/κού 
                ' που αποδόθηκαν
                MTPYOutcomesRows = dsGen.Tables("Outcomes").Select("idOutcome=" & MTPYStatement("idOutcome"))
                ' 18-12-2013
                ' Ενδεχομένως θα υπάρξει περίπτωση στην οποία λόγω αποδοχής προηγούμενων
                ' εντάλματων ως πλήρους εξόφλησης, να χρειαστεί να τυπωθεί και η δήλωση
                ' απόδοση κρατήσεων, χωρίς να έχει υπάρξει ένταλμα.
                If MTPYOutcomesRows.Length = 1 Then
                    ' With exactly one matching outcome, its accumulator is looked up by
                    ' idDrawingBudget; if none exists, indexing (0) throws and the whole load ends
                    ' in the error handler.
                    AccumulatorsRowFromToReturn = dsGen.Tables("Accumulators").Select("idDrawingBudget=" & MTPYOutcomesRows(0)("idDrawingBudget"))(0)
                    ' A positive CumulateTo points at a second accumulator whose title is shown in
                    ' front of this outcome's own title.
                    If MTPYOutcomesRows(0)("CumulateTo") > 0 Then
                        AccumulatorsRowFrom = dsGen.Tables("Accumulators").Select("idDrawingBudget=" & MTPYOutcomesRows(0)("CumulateTo"))
                        If AccumulatorsRowFrom.Length = 1 Then
                            ' For example idOutcome 12, BudgetCode "X", CumulateTo title "A" and
                            ' own title "B" give "[12] X: A / B".
                            MTPYStatement("Outcome") = "[" & MTPYOutcomesRows(0)("idOutcome") & "] " & AccumulatorsRowFromToReturn("BudgetCode") & ": " & AccumulatorsRowFrom(0)("Title") & " / " & AccumulatorsRowFromToReturn("Title")
                        Else
                            ' If the CumulateTo accumulator is not among the fetched rows, the
                            ' label falls back to the single-title form.
                            MTPYStatement("Outcome") = "[" & MTPYOutcomesRows(0)("idOutcome") & "] " & AccumulatorsRowFromToReturn("BudgetCode") & ": " & AccumulatorsRowFromToReturn("Title")
                        End If
                    Else
                        MTPYStatement("Outcome") = "[" & MTPYOutcomesRows(0)("idOutcome") & "] " & AccumulatorsRowFromToReturn("BudgetCode") & ": " & AccumulatorsRowFromToReturn("Title")
                    End If
                    ' OutcomeExist = 1 keeps the statement from being deleted in MNU_Opening, and
                    ' the returned Amount is taken from the outcome row.
                    MTPYStatement("OutcomeExist") = 1
                    MTPYStatement("Amount") = MTPYOutcomesRows(0)("Amount")
                Else
                    ' No match or more than one match marks the statement as having no outcome,
                    ' and only such rows can be deleted from the menu; Amount is left as fetched.
                    MTPYStatement("OutcomeExist") = 0
                    MTPYStatement("Outcome") = "ΔΕΝ ΒΡΕΘΗΚΕ / ΔΙΑΓΡΑΦΗΚΕ"
                End If
            Next
            ' An empty filter makes Compute sum MTPYSum over every pending row; NullDecimal turns
            ' the result into the label's currency text.
            lblSumary.Text = "Ποσό προς απόδοση: " & NullDecimal(dsGen.Tables("Pendings").Compute("SUM(MTPYSum)", "")).ToString("C")
            AmountForPay = NullDecimal(dsGen.Tables("Pendings").Compute("SUM(MTPYSum)", ""))
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and failure alike, so Conn is not left open and cmdSP carries no
            ' stale @idBudget into its next use.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' The grids are rebuilt only after a clean load; on error the message is logged and shown
        ' instead.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrids()
        End If
    End Sub
    Private Sub BuildGrids()
        Dim C As DataGridViewColumn = Nothing
        Exc = ""
        Try
            grdOutcomes.DataSource = dsGen.Tables("Pendings")
            grdHistory.DataSource = dsGen.Tables("Satements")
            ' Column names come from the procedure's result sets; a missing name makes
            ' Columns(...) return Nothing, which throws and is reported through Exc.
            grdHistory.Columns("idStatement").Visible = False
            grdHistory.Columns("idOutcome").Visible = False
            grdHistory.Columns("OutcomeExist").Visible = False

            grdHistory.Columns("DateFrom").Visible = False
            grdHistory.Columns("DateTo").Visible = False
            grdHistory.Columns("DateStatement").HeaderText = "Ημερομηνία δήλωσης"
            grdHistory.Columns("TimeFrame").HeaderText = "Χρονική περίοδος"
            grdHistory.Columns("Outcome").HeaderText = "Ένταλμα πληρωμής - απόδοσης κρατήσεων"
            grdHistory.Columns("Amount").HeaderText = "Αποδοθέν ποσό"
            grdHistory.Columns("Amount").DefaultCellStyle.Format = "C"
            grdHistory.Columns("DateStatement").DefaultCellStyle.Format = FormatDateSimple

            grdOutcomes.Columns("AFM").Visible = False
            grdOutcomes.Columns("FPA").Visible = False
            grdOutcomes.Columns("DateBill").Visible = False
            grdOutcomes.Columns("MTPYPercent").Visible = False
            grdOutcomes.Columns("MTPYStampPercent").Visible = False
            grdOutcomes.Columns("MTPYOGAPercent").Visible = False

            grdOutcomes.Columns("idOutcome").HeaderText = "Ένταλμα"
            grdOutcomes.Columns("DateOutcome").HeaderText = "Ημερ. εντάλματος"
            grdOutcomes.Columns("Amount").HeaderText = "Ποσό παρ/κού"
            grdOutcomes.Columns("Supplier").HeaderText = "Προμηθευτής"
            grdOutcomes.Columns("Receipt").HeaderText = "Παραστατικό"
            grdOutcomes.Columns("MTPYAmount").HeaderText = "Μ.Τ.Π.Υ."
            grdOutcomes.Columns("MTPYStampAmount").HeaderText = "Χαρτόσημο"
            grdOutcomes.Columns("MTPYOGAAmount").HeaderText = "Ο.Γ.Α."
            grdOutcomes.Columns("MTPYSum").HeaderText = "Σύνολο"

            grdOutcomes.Columns("Amount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("MTPYAmount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("MTPYStampAmount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("MTPYOGAAmount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("MTPYSum").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("DateOutcome").DefaultCellStyle.Format = FormatDateSimple

            ' Both grids are display only, and every column of each is locked.
            For Each C In grdOutcomes.Columns
                C.ReadOnly = True
            Next
            For Each C In grdHistory.Columns
                C.ReadOnly = True
            Next
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub DeleteStatement()
        Dim Row As DataGridViewRow = Nothing
        Exc = ""
        Try
            ' The delete menu item is enabled only when exactly one history row is selected, so
            ' SelectedRows(0) exists here.
            Row = grdHistory.SelectedRows(0)
            Conn.Open()
            ' One parameter serves both DELETE statements, since only CommandText changes between
            ' them.
            cmdTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idStatement", Row.Cells("idStatement").Value))
            cmdTXT.CommandText = "DELETE FROM MTPYStatements WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM MTPYStatementItems WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Reloading refreshes the history, the pending rows, the summary and AmountForPay
            ' after the removal.
            LoadStatements()
        End If
    End Sub
    Private Sub InitiateStatement()
        ' The amount passed is the total from the most recent LoadStatements, not a fresh query.
        fOutcomeMTPY = New frmOutcomeMTPY(AmountForPay)
        fOutcomeMTPY.StartPosition = FormStartPosition.CenterScreen
        fOutcomeMTPY.MdiParent = fMain
        fOutcomeMTPY.Show()
    End Sub
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        If grdHistory.SelectedRows.Count = 1 Then
            mnuView.Enabled = True
            ' Deletion is offered only for statements whose outcome was not found when loaded
            ' (OutcomeExist = 0).
            mnuDelete.Enabled = (grdHistory.SelectedRows(0).Cells("OutcomeExist").Value = 0)
        Else
            mnuView.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub
    Private Sub grdOutcomes_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdOutcomes.DataBindingComplete
        ' Clearing the selection after each bind starts the grid with no row chosen, so the user
        ' must pick one explicitly.
        grdOutcomes.ClearSelection()
    End Sub
    Private Sub grdHistory_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdHistory.DataBindingComplete
        ' With no preselected row, the context menu keeps View and Delete disabled until the user
        ' selects a statement.
        grdHistory.ClearSelection()
    End Sub
    Private Sub btnCreateStatement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateStatement.Click
        ' While a frmOutcomeMTPY instance is still referenced, the click does nothing, so only one
        ' statement is created at a time.
        If fOutcomeMTPY Is Nothing Then
            If MsgBox("Έχετε επιλέξει την έκδοση δήλωσης απόδοσης κρατήσεων υπέρ Μ.Τ.Π.Υ." & vbCrLf & "Θα εκτελέσετε τις ακόλουθες ενέργειες:" & vbCrLf & "1. Καταχώρηση ή/και εκτύπωση εντάλματος πληρωμμής." & vbCrLf & "2. Καταχώρηση ή/και εκτύπωση της δήλωσης απόδοσης κρατήσεων." & vbCrLf & "Θέλετε να συνεχίσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                InitiateStatement()
            End If
        End If
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' The menu item is enabled only for statements without an outcome, and nothing is deleted
        ' unless the user answers Yes.
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη δήλωση απόδοσης κρατήσεων." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteStatement()
        End If
    End Sub
    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        If fMTPYStatementReport Is Nothing Then
            ' The report is opened for the selected row's idStatement; View is enabled only with
            ' exactly one row selected, and a second report is not opened while
            ' fMTPYStatementReport is set.
            fMTPYStatementReport = New frmMTPYStatementReport(CInt(grdHistory.SelectedRows(0).Cells("idStatement").Value))
            fMTPYStatementReport.StartPosition = FormStartPosition.CenterScreen
            fMTPYStatementReport.MdiParent = fMain
            fMTPYStatementReport.Show()
        End If
    End Sub
End Class
