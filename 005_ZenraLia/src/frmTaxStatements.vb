' Shows and manages the monthly returns of withheld tax for the current budget. LoadStatements
' runs the usp_GetTaxStatements procedure for the selected month and renames its four result sets
' by position. From the pending rows it builds a per-percent summary, labels each past statement
' with its payment outcome, then hands the tables to BuildGrids. Creating a statement opens
' frmOutcomeTax with the summed tax and the month. Deleting removes the selected statement and its
' items, then reloads. The shared dsGen, Conn, cmdSP, cmdTXT and the Exc error string carry data
' and errors between these steps.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmTaxStatements

  ''' <summary>
  ''' Summary grid source: one row per regular tax percent plus a final total row, rebuilt by
  ''' LoadStatements only when pending rows exist.
  ''' </summary>
  Dim tblSumary As DataTable
  ''' <summary>
  ''' Tax total taken from the summary's total row in LoadStatements and passed to frmOutcomeTax by
  ''' InitiateStatement.
  ''' </summary>
  Dim mTaxTotal As Decimal
  ''' <summary>
  ''' True while Load fills cboMonth, so cboMonth_SelectedIndexChanged skips reloading and
  ''' LoadStatements runs once at the end of Load.
  ''' </summary>
  Dim IsPopulating As Boolean

  '----------------------------------------------------------------------
  '                       EXECUTION EVENTS                               
  '----------------------------------------------------------------------
  Private Sub frmTaxStatements_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ' Records this form as the active one before ButtonStates runs.
    ActivatedForm = Me
    ButtonStates()
  End Sub

  Private Sub frmTaxStatements_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Undoes Load: unregisters under the same key, re-enables the menu item Load disabled, and
    ' clears the global form reference.
    RemoveForm("fTaxStatements")
    Deactivating()
    fMain.mnuStatements.Enabled = True
    fTaxStatements = Nothing
  End Sub

  '----------------------------------------------------------------------
  '                       FORM'S EVENTS
  '----------------------------------------------------------------------
  Private Sub frmTaxStatements_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    'Static Labels
    Me.Text = "Δηλώσεις απόδοσης παρακρατηθέντων φόρων"
    Me.lblHint.Text = "Πίνακας επιχειρήσεων από τις οποίες προμηθεύτηκαν κάθε είδους αγαθά ή υπηρεσίες"
    Me.lblNoStatement.Text = ""
    Me.lblNoStatement.Visible = False

    'Form settings
    MdiParent = fMain
    ' Disabled while this form is open so the menu cannot open a second copy.
    fMain.mnuStatements.Enabled = False
    LoadedForms.Add(Me, "fTaxStatements")

    'Export Grid
    grdHistory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    grdHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    grdHistory.MultiSelect = False

    'grdSuppliers Grid
    grdSuppliers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    grdSuppliers.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    grdSuppliers.MultiSelect = False

    'grdSumary Grid
    grdSumary.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    grdSumary.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    grdSumary.MultiSelect = False

    IsPopulating = True
    Me.cboMonth.Items.Clear()
    ' For a past or future budget year all twelve months are offered; for the current year only
    ' months up to now, e.g. in April the list is January to April.
    If Organization.Budget.BudgetYear <> Date.Now.Year Then
      For i As Integer = 1 To 12
        Me.cboMonth.Items.Add(New cComboItem(MonthNames(i), i))
      Next
    Else
      For i As Integer = 1 To Date.Now.Month
        Me.cboMonth.Items.Add(New cComboItem(MonthNames(i), i))
      Next
    End If
    ' Selects the last month offered; the change event this raises is ignored because IsPopulating
    ' is still True.
    Me.cboMonth.SelectedIndex = Me.cboMonth.Items.Count - 1
    IsPopulating = False

    lblNoStatement.Visible = False
    lblNoStatement.Dock = DockStyle.Left
    ' The empty-result label takes half the form's width, docked left.
    lblNoStatement.Width = CInt(Me.Width / 2)
    lblNoStatement.Text = "ΔΕΝ ΒΡΕΘΗΚΑΝ ΠΟΣΑ" & vbNewLine & "ΠΑΡΑΚΡΑΤΗΘΕΝΤΟΣ ΦΟΡΟΥ ΠΡΟΣ ΑΠΟΔΟΣΗ"

    LoadStatements()
  End Sub

  ''' <summary>
  ''' Fetches the selected month's data, derives the summary and display columns, then binds the
  ''' grids only if no step failed.
  ''' </summary>
  Public Sub LoadStatements()

    'Variables
    Dim AccumulatorRow, CumulateToRow As DataRow
    Dim CumulateToRows(), OutcomeRows() As DataRow
    Dim ChildRow, Satement As DataRow

    Dim TaxTotal As Decimal

    'sql Parameters
    Dim paramBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, "1")
    Dim paramTax As New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, "1")
    Dim paramMonth As New VistaDBParameter("@Month", VistaDBType.Int, 4, "1")

    'Initialized or Reset
    ChildRow = Nothing : OutcomeRows = Nothing : CumulateToRows = Nothing : AccumulatorRow = Nothing
    Dim InputTotal As Object = Nothing
    Dim TaxPercentTotal As Object = Nothing
    Dim TaxAmountTotal As Object = Nothing
    Dim OutcomeHeader As String = ""
    TaxTotal = 0
    Dim i As Integer = 0
    ' Exc is shared, so it is reset here; the check after the Try then sees only this run's error.
    Exc = ""
    Try
      'Initialize Dataset
      ClearDataset()

      'initialize command
      cmdSP.CommandText = "usp_GetTaxStatements"
      adGen.SelectCommand = cmdSP

      'initialize Parameters
      paramBudget.Value = Organization.Budget.IdBudget
      paramTax.Value = TaxTypes.Regular
      ' The month parameter is the selected item's ID, a number from 1 to 12 as added in Load.
      paramMonth.Value = CType(cboMonth.SelectedItem, cComboItem).ID
      cmdSP.Parameters.Add(paramBudget)
      cmdSP.Parameters.Add(paramTax)
      cmdSP.Parameters.Add(paramMonth)

      'fill dataset
      Conn.Open()
      adGen.Fill(dsGen)

      ' The names rely on the order of the procedure's result sets: accumulators, outcomes,
      ' statements, pendings.
      dsGen.Tables(0).TableName = "Accumulators"
      dsGen.Tables(1).TableName = "Outcomes"
      dsGen.Tables(2).TableName = "Satements"
      dsGen.Tables(3).TableName = "Pendings"

      'Fill DataTable which contains Sumary data
      If dsGen.Tables("Pendings").Rows.Count > 0 Then
        tblSumary = New DataTable("Sumary")
        tblSumary.Columns.Add(New DataColumn("Label", Type.GetType("System.String")))
        tblSumary.Columns.Add(New DataColumn("PureAmount", Type.GetType("System.Decimal")))
        tblSumary.Columns.Add(New DataColumn("TaxPercent", Type.GetType("System.String")))
        tblSumary.Columns.Add(New DataColumn("TaxAmount", Type.GetType("System.Decimal")))
        grdSumary.DataSource = tblSumary
        grdSumary.Columns("Label").HeaderText = "Είδος Αγαθών - Υπηρεσιών"
        grdSumary.Columns("PureAmount").HeaderText = "Καθαρό Ποσό"
        grdSumary.Columns("TaxPercent").HeaderText = "Συν/στής Φόρου"
        grdSumary.Columns("TaxAmount").HeaderText = "Ποσό Φόρου"
        grdSumary.Columns("PureAmount").DefaultCellStyle.Format = "C"
        grdSumary.Columns("TaxAmount").DefaultCellStyle.Format = "C"

        ' TaxPercents, TaxPurposes and TaxLabels are read as parallel arrays with the same index;
        ' only regular-purpose entries get a summary row.
        For i = 0 To TaxPercents.Length - 1
          If TaxPurposes(i) = TaxTypes.Regular Then
            ChildRow = tblSumary.NewRow
            ' Each SUM is filtered to one percent; when no pending row has that percent, Compute
            ' returns DBNull, which is replaced by 0 below.
            InputTotal = dsGen.Tables("Pendings").Compute("SUM(Amount)", "TaxPercent=" & TaxPercents(i))
            TaxPercentTotal = dsGen.Tables("Pendings").Compute("SUM(FPA)", "TaxPercent=" & TaxPercents(i))
            TaxAmountTotal = dsGen.Tables("Pendings").Compute("SUM(TaxAmount)", "TaxPercent=" & TaxPercents(i))
            If InputTotal Is DBNull.Value Then InputTotal = 0
            If TaxPercentTotal Is DBNull.Value Then TaxPercentTotal = 0
            If TaxAmountTotal Is DBNull.Value Then TaxAmountTotal = 0
            ChildRow("Label") = TaxLabels(i)
            ' Net amount is gross minus VAT; e.g. Amount 124 and FPA 24 give 100.
            ChildRow("PureAmount") = CDec(InputTotal) - CDec(TaxPercentTotal)
            ' TaxPercent is a text column so the total row can leave it blank.
            ChildRow("TaxPercent") = TaxPercents(i).ToString & "%"
            ChildRow("TaxAmount") = CDec(TaxAmountTotal)
            tblSumary.Rows.Add(ChildRow)
          End If
        Next

        ' The total is computed before its own row is added, so it is not counted twice; e.g. rows
        ' 100/4 and 200/8 give 300/12.
        ChildRow = tblSumary.NewRow
        ChildRow("Label") = "ΣΥΝΟΛΟ"
        InputTotal = tblSumary.Compute("SUM(PureAmount)", "")
        TaxAmountTotal = tblSumary.Compute("SUM(TaxAmount)", "")
        ChildRow("PureAmount") = CDec(InputTotal)
        ChildRow("TaxAmount") = CDec(TaxAmountTotal)
        tblSumary.Rows.Add(ChildRow)

        mTaxTotal = CDec(TaxAmountTotal)

        btnCreateStatement.Enabled = True
        lblNoStatement.Visible = False
        grdSumary.Visible = True
      Else
        btnCreateStatement.Enabled = False
        lblNoStatement.Visible = True
        grdSumary.Visible = False
      End If

      ' Gives each past statement its month name and a readable outcome text, and marks whether
      ' its payment outcome still exists.
      For Each Satement In dsGen.Tables("Satements").Rows
        Satement("MonthName") = MonthNames(Satement("StatmentMonth"))

        'Βρίσκουμε το εταλμα που αντιστοιχεί στην δήλωση.
        OutcomeRows = dsGen.Tables("Outcomes").Select("idOutcome=" & Satement("idOutcome"))
        If OutcomeRows.Length = 1 Then
          'Βρίσκουμε το ΚΩΔΙΚΟ της συμπληρωματικής πίστωσης
          AccumulatorRow = dsGen.Tables("Accumulators").Select("idDrawingBudget=" & OutcomeRows(0)("idDrawingBudget"))(0)


          'Βρίσκουμε την ΤΡΙΤΗ ΛΟΓΙΣΤΙΚΗ ΠΙΣΤΩΣΗ
          If OutcomeRows(0)("CumulateTo") > 0 Then
            CumulateToRows = dsGen.Tables("Accumulators").Select("idDrawingBudget=" & OutcomeRows(0)("CumulateTo"))
            If CumulateToRows.Length = 1 Then
              Satement("Outcome") = "[" & OutcomeRows(0)("idOutcome") & "] " & AccumulatorRow("BudgetCode") & ": " & CumulateToRows(0)("Title") & " / " & AccumulatorRow("Title")
            Else
              Satement("Outcome") = "[" & OutcomeRows(0)("idOutcome") & "] " & AccumulatorRow("BudgetCode") & ": " & AccumulatorRow("Title")
            End If
          Else
            Satement("Outcome") = "[" & OutcomeRows(0)("idOutcome") & "] " & AccumulatorRow("BudgetCode") & ": " & AccumulatorRow("Title")
          End If
          ' OutcomeExist drives MNU_Opening: only statements flagged 0 can be deleted.
          Satement("OutcomeExist") = 1
          Satement("Amount") = OutcomeRows(0)("Amount")
        Else
          Satement("OutcomeExist") = 0
          Satement("Outcome") = "ΔΕΝ ΒΡΕΘΗΚΕ / ΔΙΑΓΡΑΦΗΚΕ"
        End If
      Next

      ' Prepares pending rows for display. The label is looked up from the whole-number percent
      ' before it is divided by 100, so the P format shows e.g. 4 as 4%.
      For Each ChildRow In dsGen.Tables("Pendings").Rows
        ChildRow("PureAmount") = ChildRow("Amount") - ChildRow("FPA")
        ChildRow("TaxLabel") = GetTaxLabel(ChildRow("TaxPercent"))
        ChildRow("TaxPercent") = ChildRow("TaxPercent") / 100
      Next

    Catch ex As Exception
      Exc = ex.Message
    Finally
      ' Runs on success or failure: the connection is closed and the parameters removed, since the
      ' next call adds them again.
      Conn.Close()
      cmdSP.Parameters.Clear()
    End Try

    ' On error the message is logged and shown, and the grids keep their previous binding.
    If Exc.Length > 0 Then
      'Write Error to Log
      LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    Else
      BuildGrids()
    End If

  End Sub

  ''' <summary>
  ''' Binds the pending and statement tables to their grids, hides key and helper columns, sets
  ''' headers and formats, and makes every column read-only.
  ''' </summary>
  Private Sub BuildGrids()
    Dim Col As DataGridViewColumn = Nothing
    Exc = ""
    Try
      'grdHistory
      grdSuppliers.DataSource = dsGen.Tables("Pendings")
      grdHistory.DataSource = dsGen.Tables("Satements")

      grdHistory.Columns("idStatement").Visible = False
      grdHistory.Columns("idOutcome").Visible = False
      grdHistory.Columns("OutcomeExist").Visible = False
      grdHistory.Columns("StatmentMonth").Visible = False
      grdSuppliers.Columns("idSupplier").Visible = False
      grdSuppliers.Columns("Amount").Visible = False
      grdSuppliers.Columns("FPA").Visible = False

      grdHistory.Columns("DateStatement").HeaderText = "Ημερομηνία δήλωσης"
      grdHistory.Columns("MonthName").HeaderText = "Μήνας"
      grdHistory.Columns("Outcome").HeaderText = "Ένταλμα πληρωμής - απόδοσης φόρου"
      grdHistory.Columns("Amount").HeaderText = "Αποδοθέν ποσό"
      grdHistory.Columns("Amount").DefaultCellStyle.Format = "C"
      ' FormatDateSimple is a shared format string applied to both date columns.
      grdHistory.Columns("DateStatement").DefaultCellStyle.Format = FormatDateSimple

      grdSuppliers.Columns("Category").HeaderText = "Είδος επιχείρησης"
      grdSuppliers.Columns("Company").HeaderText = "Επωνυμία"
      grdSuppliers.Columns("AFM").HeaderText = "Α.Φ.Μ."
      grdSuppliers.Columns("DOY").HeaderText = "Δ.Ο.Υ."
      grdSuppliers.Columns("Address").HeaderText = "Διεύθυνση"
      grdSuppliers.Columns("TaxLabel").HeaderText = "Είδος αγαθών ή υπηρεσιών"
      grdSuppliers.Columns("DateBill").HeaderText = "Ημερ. παραστατικού"
      grdSuppliers.Columns("PureAmount").HeaderText = "Καθαρό ποσό"
      grdSuppliers.Columns("TaxPercent").HeaderText = "Συντελεστής φόρου"
      grdSuppliers.Columns("TaxAmount").HeaderText = "Ποσό φόρου"
      grdSuppliers.Columns("TaxAmount").DefaultCellStyle.Format = "C"
      grdSuppliers.Columns("PureAmount").DefaultCellStyle.Format = "C"
      grdSuppliers.Columns("TaxPercent").DefaultCellStyle.Format = "P"
      grdSuppliers.Columns("DateBill").DefaultCellStyle.Format = FormatDateSimple

      For Each Col In grdSuppliers.Columns
        Col.ReadOnly = True
      Next
      For Each Col In grdHistory.Columns
        Col.ReadOnly = True
      Next

    Catch ex As Exception
      Exc = ex.Message
    End Try
    If Exc.Length > 0 Then
      LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If
  End Sub

  ''' <summary>
  ''' Deletes the selected statement and its item rows, then reloads; a failure is reported and
  ''' skips the reload.
  ''' </summary>
  Private Sub DeleteStatement()
    'Variables
    Dim DR As DataGridViewRow = Nothing
    Dim paramStatement As New VistaDBParameter("@idStatement", VistaDBType.Int, 4, "1")

    Exc = ""
    Try
      ' Assumes one selected row; MNU_Opening enables Delete only in that case.
      DR = grdHistory.SelectedRows(0)
      Conn.Open()

      paramStatement.Value = DR.Cells("idStatement").Value
      ' One parameter serves both DELETE commands, which differ only in table name.
      cmdTXT.Parameters.Clear()
      cmdTXT.Parameters.Add(paramStatement)

      'Διαγραφή από την tblTaxSatements
      cmdTXT.CommandText = "DELETE FROM tblTaxStatements WHERE idStatement=@idStatement"
      cmdTXT.ExecuteNonQuery()

      'Διαγραφή απο το tblStatementItems
      cmdTXT.CommandText = "DELETE FROM tblStatementItems WHERE idStatement=@idStatement"
      cmdTXT.ExecuteNonQuery()

    Catch ex As Exception
      Exc = ex.Message
    Finally
      Conn.Close()
      cmdTXT.Parameters.Clear()
    End Try

    If Exc.Length > 0 Then
      LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      Exit Sub
    End If

    LoadStatements()
  End Sub

  Private Sub InitiateStatement()
    ' The new form gets the summed tax and the selected month number.
    fOutcomeTax = New frmOutcomeTax(mTaxTotal, CType(Me.cboMonth.SelectedItem, cComboItem).ID)

    fOutcomeTax.StartPosition = FormStartPosition.CenterScreen
    fOutcomeTax.MdiParent = fMain
    fOutcomeTax.Show()
  End Sub

  '----------------------------------------------------------------------
  '                      CONTROLS EVENTS 
  '----------------------------------------------------------------------

  Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
    ' View needs exactly one selected statement; Delete also needs its outcome to be missing
    ' (OutcomeExist 0).
    If grdHistory.SelectedRows.Count = 1 Then
      Me.mnuView.Enabled = True
      Me.mnuDelete.Enabled = grdHistory.SelectedRows(0).Cells("OutcomeExist").Value = 0
    Else
      Me.mnuView.Enabled = False
      Me.mnuDelete.Enabled = False
    End If

  End Sub

  Private Sub grdHistory_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdHistory.DataBindingComplete
    ' Leaves no row selected after each rebind, so the context menu stays disabled until the user
    ' picks a row.
    grdHistory.ClearSelection()
  End Sub
  Private Sub grdSuppliers_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdSuppliers.DataBindingComplete
    grdSuppliers.ClearSelection()
  End Sub

  Private Sub btnCreateStatement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateStatement.Click
    ' Only one frmOutcomeTax at a time: a new one is opened only while the global reference is
    ' Nothing.
    If fOutcomeTax Is Nothing Then
      'get the month selected

      If MsgBox("Έχετε επιλέξει την έκδοση δήλωσης απόδοσης παρακρατούμενου φόρου για το μήνα " & cboMonth.Text & "." & vbNewLine & _
                "Θα εκτελέσετε τις ακόλουθες ενέργειες:" & vbNewLine & _
                "1. Καταχώρηση ή/και εκτύπωση εντάλματος πληρωμμής." & vbNewLine & _
                "2. Καταχώρηση ή/και εκτύπωση της δήλωσης απόδοσης φόρου." & vbNewLine & _
                "Θέλετε να συνεχίσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then

        InitiateStatement()
      End If
    End If
  End Sub

  Private Sub grdSumary_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdSumary.DataBindingComplete
    grdSumary.ClearSelection()
  End Sub

  Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
    If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη δήλωση απόδοσης φόρου." + vbNewLine + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
      DeleteStatement()
    End If
  End Sub

  Private Sub mnuView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Click
    'Show the statement report
    If fStatementReport Is Nothing Then
      fStatementReport = New frmStatementReport(grdHistory.SelectedRows(0).Cells("idStatement").Value)
      fStatementReport.StartPosition = FormStartPosition.CenterScreen
      fStatementReport.MdiParent = fMain
      fStatementReport.Show()
    End If
  End Sub

  Private Sub cboMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonth.SelectedIndexChanged
    ' Reloads for the newly chosen month, except while Load fills the list.
    If IsPopulating = False Then
      LoadStatements()
    End If
  End Sub
End Class
