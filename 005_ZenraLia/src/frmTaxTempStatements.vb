' Computes, records and lists the provisional bimonthly tax and stamp-duty statements for the
' current budget. On load, Init builds a nine-row category table bound to grdCategories, works out
' the six bimonth date ranges of the budget year, offers the bimonths that have started, prefills
' the accountant fields from the latest saved statement, and then LoadStatements fills the history
' grid through BuildGrid. btnCalculate runs CalculateTaxes, which fills rows 2 to 7 from a stored
' procedure and recomputes late amounts and the grand total kept in mTaxTotal; the user's edits in
' allowed cells are recomputed in CellEndEdit. btnCreateStatement validates the fields and opens
' the outcome form with mTaxTotal, and CreateStatement later saves the statement against an
' outcome id, clears the fields and reloads the history. Every database method reuses the shared
' Conn, cmdSP or cmdTXT, adGen and dsGen objects, resets Exc first and reports through it after
' the Try block.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmTaxTempStatements

    ''' <summary>
    ''' Nine rows with ID 0 to 8 matching their row positions: rows 0 to 7 are the categories and
    ''' row 8 holds totals computed with the filter "ID &lt; 8". It is the grid's DataSource, so
    ''' cell edits write straight into it.
    ''' </summary>
    Private tblCategories As DataTable
    ''' <summary>
    ''' Pairs of (column index, row index), with Key being the column. Column indices count the
    ''' hidden ID column, so 2 is GrossWages, 4 is TaxAmount and 5 is LatePercent. CellBeginEdit
    ''' reads this list and DataBindingComplete paints these cells.
    ''' </summary>
    Private EditableCells As List(Of KeyValuePair(Of Integer, Integer))
    ''' <summary>
    ''' True while Init runs, so cboBiMonths_SelectedIndexChanged ignores the selection Init makes
    ''' itself.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Grand total of row 8, rounded to two decimals. It decides whether btnCreateStatement is
    ''' enabled, is handed to the outcome form and is written to the user-action log.
    ''' </summary>
    Private mTaxTotal As Decimal
    ''' <summary>
    ''' Zero-based combobox ID of the bimonth last calculated. btnCalculate compares it with the
    ''' current selection to decide whether old figures must be wiped.
    ''' </summary>
    Private RegBimonth As Integer
    ''' <summary>
    ''' LatePercent value captured when an edit starts, so CellEndEdit can tell whether the user
    ''' really changed it.
    ''' </summary>
    Private RegLatePercent As Decimal

#Region "Form's events"
    ''' <summary>
    ''' Runs on every activation, not only the first, so the shared active-form reference and button
    ''' states follow focus changes between MDI children.
    ''' </summary>
    Private Sub frmTaxTempStatements_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        ActivatedForm = Me
        ButtonStates()

    End Sub
    ''' <summary>
    ''' Closes the child forms opened from here, unregisters this form and re-enables the menu item
    ''' that Load disabled. It then clears the global reference so the menu can create a fresh
    ''' instance.
    ''' </summary>
    Private Sub frmTaxTempStatements_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Ensure that any child forms are closed
        If fOutcomeTaxTemp IsNot Nothing Then fOutcomeTaxTemp.Close()
        If fTempTaxStatement IsNot Nothing Then fTempTaxStatement.Close()

        RemoveForm("fTaxTempStatements")
        Deactivating()
        fMain.mnuTempStatements.Enabled = True
        fTaxTempStatements = Nothing

    End Sub
    ''' <summary>
    ''' The menu item is disabled while this form is open, so the menu cannot open a second
    ''' instance.
    ''' </summary>
    Private Sub frmTaxTempStatements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Look
        Me.Text = "Προσωρινές δηλώσεις απόδοσης φόρου και τελών χαρτοσήμου"
        Me.MdiParent = fMain
        fMain.mnuTempStatements.Enabled = False

        'Finally add the form to loaded forms
        LoadedForms.Add(Me, "fTaxTempStatements")

        Init()

    End Sub
#End Region

#Region "Form's functions"
    ''' <summary>
    ''' Builds the category table and grid, the bimonth ranges and combobox, and the accountant
    ''' fields, in that order. It loads the history only when none of these steps failed.
    ''' </summary>
    Private Sub Init()

        'Initialize and populate the form
        '--------------------------------
        'List of Tax Categories
        Dim vstrCategories() As String = {"ΑΠΟ ΕΜΠΟΡΙΚΕΣ ΕΠΙΧΕΙΡΗΣΕΙΣ", _
                                          "ΑΠΟ ΜΙΣΘΩΤΕΣ ΥΠΗΡΕΙΕΣ", _
                                          "ΑΠΟ ΕΛΕΥΘΕΡΑ ΕΠΑΓΓΕΛΜΑΤΑ", _
                                          "ΑΠΟΖΗΜΙΩΣΗ ...", _
                                          "  ...ΧΑΡΤΟΣΗΜΟ (ΥΠΗΡΕΣΙΕΣ)", _
                                          "  ...Ο.Γ.Α. (ΥΠΗΡΕΣΙΕΣ)", _
                                          "  ...ΧΑΡΤΟΣΗΜΟ (ΑΓΑΘΑ)", _
                                          "  ...Ο.Γ.Α. (ΑΓΑΘΑ)", _
                                          "ΓΕΝΙΚΟ ΣΥΝΟΛΛΟ"}
        Dim Category As String
        Dim rowGridView As DataGridViewRow = Nothing
        Dim rowTable As DataRow = Nothing
        Dim Index1, Index2 As Integer
        Dim EndDay As Integer

        ' Exc is shared error text; it is cleared here so that the check after the Try block sees
        ' only errors raised by this method.
        Exc = ""

        Try

            'Stop data retrieval while initializing
            isPopulating = True

            lblHint.Text = "ΚΑΤΗΓΟΡΙΕΣ ΕΙΣΟΔΗΜΑΤΩΝ - ΠΙΝΑΚΑΣ ΑΠΟΔΟΣΗΣ ΦΟΡΟΥ ΚΑΙ ΤΕΛΩΝ ΧΑΡΤΟΣΗΜΟΥ"
            btnCreateStatement.Enabled = False

            grdCategories.AllowUserToAddRows = False
            grdCategories.MultiSelect = False
            grdCategories.RowHeadersVisible = False

            grdHistory.AllowUserToAddRows = False
            grdHistory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grdHistory.MultiSelect = False

            ' The date pickers start unchecked; FieldsValid rejects a statement while either
            ' period date or the statement date is unchecked.
            DateFrom.Checked = False
            DateTo.Checked = False
            DateStatement.Checked = False

            btnCalculate.Enabled = False

            tblCategories = New DataTable

            'Specify which cells are editable (column,row)
            EditableCells = New List(Of KeyValuePair(Of Integer, Integer))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(2, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(2, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 2))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 3))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 4))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 5))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 6))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(5, 7))

            'Create a dataTable to hold the informations contained by the datagrid
            tblCategories.Columns.Add("ID", Type.GetType("System.Int32"))
            tblCategories.Columns.Add("Category", Type.GetType("System.String"))
            tblCategories.Columns.Add("GrossWages", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("TaxPercent", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("TaxAmount", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("LatePercent", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("LateAmount", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("Sumary", Type.GetType("System.Decimal"))

            'Set the default value for each column
            tblCategories.Columns("Category").DefaultValue = ""
            tblCategories.Columns("GrossWages").DefaultValue = 0D
            tblCategories.Columns("TaxPercent").DefaultValue = 0D
            tblCategories.Columns("TaxAmount").DefaultValue = 0D
            tblCategories.Columns("LatePercent").DefaultValue = 0D
            tblCategories.Columns("LateAmount").DefaultValue = 0D
            tblCategories.Columns("Sumary").DefaultValue = 0D

            'Populate the table
            For Each Category In vstrCategories
                rowTable = tblCategories.NewRow
                rowTable("Category") = Category
                rowTable("ID") = Index2
                tblCategories.Rows.Add(rowTable)
                'Increase the loop counter
                Index2 = Index2 + 1
            Next

            'Populate the grid
            grdCategories.DataSource = tblCategories
            grdCategories.Columns("ID").Visible = False
            grdCategories.Columns("Category").HeaderText = "Κατηγορία εισοδήματος"
            grdCategories.Columns("GrossWages").HeaderText = "Ακαθάριστες αμοιβές"
            grdCategories.Columns("TaxPercent").HeaderText = "Συντ/στης φόρου"
            grdCategories.Columns("TaxAmount").HeaderText = "Ποσό φόρου"
            grdCategories.Columns("LatePercent").HeaderText = "Συντ/στής εκπρόθεσμου"
            grdCategories.Columns("LateAmount").HeaderText = "Ποσό εκπρόθεσμου"
            grdCategories.Columns("Sumary").HeaderText = "Σύνολο"

            grdCategories.Columns("Category").Width = 180
            grdCategories.Columns("GrossWages").Width = 120
            grdCategories.Columns("TaxPercent").Width = 120
            grdCategories.Columns("TaxAmount").Width = 120
            grdCategories.Columns("LatePercent").Width = 120
            grdCategories.Columns("LateAmount").Width = 120
            grdCategories.Columns("Sumary").Width = 120

            ' The "P" format multiplies by 100 for display, which is why both percentage columns
            ' store fractions: 0.2 is shown as 20%.
            grdCategories.Columns("GrossWages").DefaultCellStyle.Format = "C"
            grdCategories.Columns("TaxPercent").DefaultCellStyle.Format = "P"
            grdCategories.Columns("TaxAmount").DefaultCellStyle.Format = "C"
            grdCategories.Columns("LatePercent").DefaultCellStyle.Format = "P"
            grdCategories.Columns("LateAmount").DefaultCellStyle.Format = "C"
            grdCategories.Columns("Sumary").DefaultCellStyle.Format = "C"

            'Populate values of BiMonths and populate the combobox
            ReDim BiMonthStarts(5)
            ReDim BiMonthEnds(5)
            Index2 = 0
            ' Index1 walks the even months 2, 4, …, 12, and bimonth Index2 covers month Index1-1
            ' through month Index1. For example, Index1 = 4 gives Index2 = 1, a start of
            ' "1/3/year" and an end of "30/4/year", since DaysInMonth returns 30 for April. The
            ' strings are built day-first.
            For Index1 = 2 To 12 Step 2
                EndDay = Date.DaysInMonth(Organization.Budget.BudgetYear, Index1)
                BiMonthStarts(Index2) = "1/" & Index1 - 1 & "/" & Organization.Budget.BudgetYear
                BiMonthEnds(Index2) = EndDay & "/" & Index1 & "/" & Organization.Budget.BudgetYear
                'Add BiMonthes to the comboBox
                'Limit BiMonthes available to those elapsed already
                If Date.Now.ToString(FormatDateSimple) >= CDate(BiMonthEnds(Index2)) Then
                    cboBiMonths.Items.Add(New cComboItem(Index2 + 1 & ": από " & BiMonthStarts(Index2) & " έως " & _
                                                         BiMonthEnds(Index2), Index2))
                ElseIf Date.Now.ToString(FormatDateSimple) >= CDate(BiMonthStarts(Index2)) And _
                Date.Now.ToString(FormatDateSimple) <= CDate(BiMonthEnds(Index2)) Then
                    cboBiMonths.Items.Add(New cComboItem(Index2 + 1 & "ο δίμηνο από " & BiMonthStarts(Index2) & " έως " & _
                                                         BiMonthEnds(Index2), Index2))
                End If
                Index2 = Index2 + 1
            Next Index1
            ' Selects the last item added, which is the latest bimonth offered, and sets the
            ' period to its bounds. If no bimonth qualifies, the dates stay unchecked and
            ' btnCalculate stays disabled.
            If cboBiMonths.Items.Count > 0 Then
                cboBiMonths.SelectedIndex = cboBiMonths.Items.Count - 1
                DateFrom.Value = BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)
                DateTo.Value = BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)
                DateFrom.Checked = True : DateTo.Checked = True
                btnCalculate.Enabled = True
                'mark the bimonth for registration
                RegBimonth = CType(cboBiMonths.SelectedItem, cComboItem).ID
            End If

            'Retrieve accountant's informations
            ClearDataset()
            cmdTXT.CommandText = "SELECT TOP 1 " & _
                                "AccName,AccAddress,AccAFM,AccDOY,AccLicense,AccLicType " & _
                                "FROM tblTaxTempStatements " & _
                                "ORDER BY idStatement DESC"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "accountant")

            If dsGen.Tables("accountant").Rows.Count = 1 Then
                rowTable = dsGen.Tables("accountant").Rows(0)
                txtAccAddress.Text = rowTable("AccAddress")
                txtAccAFM.Text = rowTable("AccAFM")
                txtAccDOY.Text = rowTable("AccDOY")
                txtAccLicense.Text = rowTable("AccLicense")
                txtAccLicType.Text = rowTable("AccLicType")
                txtAccName.Text = rowTable("AccName")
            End If

            ' Reached only when nothing above threw an exception.
            isPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' On failure the error is logged and shown, and LoadStatements is skipped.
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        'Finally load statements
        LoadStatements()

    End Sub
    ''' <summary>
    ''' Fetches three result sets for the current budget, relying on this order: drawing-budget
    ''' accumulators, outcomes, statements. For each statement row it fills the display columns
    ''' Outcome, OutcomeExist, Amount and BiMonthName, then binds the result.
    ''' </summary>
    Public Sub LoadStatements()

        Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim rowOutcome As DataRow = Nothing
        Dim rowOutcomes() As DataRow = Nothing
        Dim rowCumulateTo() As DataRow = Nothing
        Dim rowDrawingBudget As DataRow = Nothing
        Dim tblDrawingBudgets, tblOutcomes, tblStatements As DataTable
        tblStatements = Nothing : tblOutcomes = Nothing : tblDrawingBudgets = Nothing

        Exc = ""

        Try

            'Upate data
            ClearDataset()
            cmdSP.CommandText = "usp_GetTaxTempStatements"
            adGen.SelectCommand = cmdSP

            'Populate parameter
            prmIdBudget.Value = Organization.Budget.IdBudget

            'Add parameter
            cmdSP.Parameters.Add(prmIdBudget)

            'Get data
            Conn.Open()
            adGen.Fill(dsGen)

            'Rename tables
            dsGen.Tables(0).TableName = "Accumulators"
            dsGen.Tables(1).TableName = "Outcomes"
            dsGen.Tables(2).TableName = "Statements"
            tblDrawingBudgets = dsGen.Tables("Accumulators")
            tblOutcomes = dsGen.Tables("Outcomes")
            tblStatements = dsGen.Tables("Statements")

            'Popuate outcomes. Check if they have been paid. Add values for display purposes
            'If once the statement was created an outcome had been attached to it it is must reference the
            'appropriate drawing_budget
            For Each rowOutcome In tblStatements.Rows
                rowOutcomes = tblOutcomes.Select("idOutcome=" & rowOutcome("idOutcome"))
                If rowOutcomes.Length = 1 Then
                    rowDrawingBudget = tblDrawingBudgets.Select("idDrawingBudget=" & rowOutcomes(0)("idDrawingBudget"))(0)
                    'Cumulation
                    If rowOutcomes(0)("CumulateTo") > 0 Then
                        rowCumulateTo = tblDrawingBudgets.Select("idDrawingBudget=" & rowOutcomes(0)("CumulateTo"))
                        If rowCumulateTo.Length = 1 Then
                            rowOutcome("Outcome") = "[" & rowOutcomes(0)("idOutcome") & "] " & _
                                                    rowDrawingBudget("BudgetCode") & ": " & _
                                                    rowCumulateTo(0)("Title") & " / " & _
                                                    rowDrawingBudget("Title")
                        Else
                            rowOutcome("Outcome") = "[" & rowOutcomes(0)("idOutcome") & "] " & _
                                                    rowDrawingBudget("BudgetCode") & ": " & _
                                                    rowDrawingBudget("Title")
                        End If
                    Else
                        rowOutcome("Outcome") = "[" & rowOutcomes(0)("idOutcome") & "] " & _
                                                rowDrawingBudget("BudgetCode") & ": " & _
                                                rowDrawingBudget("Title")
                    End If
                    ' OutcomeExist = 1 marks a statement whose outcome still exists, and
                    ' MNU_Opening then keeps Delete disabled for it.
                    rowOutcome("OutcomeExist") = 1
                    rowOutcome("Amount") = rowOutcomes(0)("Amount")
                Else
                    ' No match, or more than one, marks the outcome as missing; Amount is left as
                    ' the procedure returned it.
                    rowOutcome("OutcomeExist") = 0
                    rowOutcome("Outcome") = "ΔΕΝ ΒΡΕΘΗΚΕ / ΔΙΑΓΡΑΦΗΚΕ"
                End If
                ' BiMonth is stored 1-based, because CreateStatement sends ID+1, so it is printed
                ' as is. For example, BiMonth 3 yields "3ο δίμηνο από " followed by the formatted
                ' DateFrom and DateTo.
                rowOutcome("BiMonthName") = rowOutcome("BiMonth") & "ο δίμηνο από " & CDate(rowOutcome("DateFrom")).ToString(FormatDateSimple) & " έως " & _
                                            CDate(rowOutcome("DateTo")).ToString(FormatDateSimple)
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' cmdSP is shared, so its parameters are removed here; without this, the next
            ' procedure call would carry a second @idBudget.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        'Finally fill the grid with optimal information (BizStatements for example, gives two rows to be inserted, but thats not the case here)
        BuildGrid(tblStatements)

    End Sub
    ''' <summary>
    ''' Binds the statements table to grdHistory, hides the key and raw-period columns, and makes
    ''' every column read-only. The column names must match those returned by
    ''' usp_GetTaxTempStatements.
    ''' </summary>
    Private Sub BuildGrid(ByVal tblStatements As DataTable)

        Dim column As DataGridViewColumn = Nothing

        Exc = ""

        Try

            grdHistory.DataSource = tblStatements

            grdHistory.Columns("idStatement").Visible = False
            grdHistory.Columns("idOutcome").Visible = False
            grdHistory.Columns("OutcomeExist").Visible = False
            grdHistory.Columns("BiMonth").Visible = False
            grdHistory.Columns("DateFrom").Visible = False
            grdHistory.Columns("DateTo").Visible = False

            grdHistory.Columns("DateStatement").HeaderText = "Ημερομηνία δήλωσης"
            grdHistory.Columns("BiMonthName").HeaderText = "Χρονική περίοδος που αφορά"
            grdHistory.Columns("Outcome").HeaderText = "Ένταλμα πληρωμής - απόδοσης φόρου"
            grdHistory.Columns("Amount").HeaderText = "Αποδοθέν ποσό"

            grdHistory.Columns("DateStatement").Width = 140
            grdHistory.Columns("BiMonthName").Width = 300
            grdHistory.Columns("Outcome").Width = 220
            grdHistory.Columns("Amount").Width = 140

            grdHistory.Columns("Amount").DefaultCellStyle.Format = "C"
            grdHistory.Columns("DateStatement").DefaultCellStyle.Format = FormatDateSimple

            'Render the datagridview read only
            For Each column In grdHistory.Columns
                column.ReadOnly = True
            Next

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Resets the accountant and subject fields, unchecks the statement date and zeroes rows 0 to
    ''' 7. The bimonth and period dates are left as they are. Because the recomputed total becomes
    ''' 0, btnCreateStatement ends up disabled.
    ''' </summary>
    Private Sub ClearFields()

        Dim index As Integer

        Exc = ""

        Try

            'Proceed
            txtAccAddress.Text = ""
            txtAccAFM.Text = ""
            txtAccDOY.Text = ""
            txtAccLicense.Text = ""
            txtAccLicType.Text = ""
            txtAccName.Text = ""
            txtObjective.Text = ""
            DateStatement.Checked = False

            ' Only rows 0 to 7 are zeroed; row 8 is rebuilt below from their sums, and Category
            ' labels are untouched.
            For index = 0 To 7
                tblCategories.Rows(index)("GrossWages") = 0
                tblCategories.Rows(index)("TaxPercent") = 0
                tblCategories.Rows(index)("TaxAmount") = 0
                tblCategories.Rows(index)("LatePercent") = 0
                tblCategories.Rows(index)("LateAmount") = 0
                tblCategories.Rows(index)("Sumary") = 0
            Next

            'Calculate sumaries
            tblCategories.Rows(8)("GrossWages") = tblCategories.Compute("SUM(GrossWages)", "ID < 8")
            tblCategories.Rows(8)("TaxAmount") = tblCategories.Compute("SUM(TaxAmount)", "ID < 8")
            tblCategories.Rows(8)("LateAmount") = tblCategories.Compute("SUM(LateAmount)", "ID < 8")
            tblCategories.Rows(8)("Sumary") = tblCategories.Compute("SUM(Sumary)", "ID < 8")
            mTaxTotal = CDec(tblCategories.Rows(8)("Sumary"))

            btnCreateStatement.Enabled = (mTaxTotal > 0)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Runs usp_CalculateTempTaxning for the current budget and the chosen period. ClearCells is
    ''' true when the bimonth changed since the last run, so figures from another period, including
    ''' late percentages, are wiped first. Rows 0 and 1 are never filled by the procedure and keep
    ''' whatever the user entered unless cleared.
    ''' </summary>
    Private Sub CalculateTaxes(Optional ByVal ClearCells As Boolean = False)

        Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmDateFrom As New VistaDBParameter("@DateFrom", VistaDBType.Date)
        Dim prmDateTo As New VistaDBParameter("@DateTo", VistaDBType.Date)
        Dim row As DataRow = Nothing
        Dim Index As Integer

        Exc = ""

        Try

            'Update data
            ClearDataset()
            cmdSP.CommandText = "usp_CalculateTempTaxning"
            cmdSP.Parameters.Add(prmIdBudget)
            cmdSP.Parameters.Add(prmDateFrom)
            cmdSP.Parameters.Add(prmDateTo)
            adGen.SelectCommand = cmdSP

            'Populate parameters
            prmIdBudget.Value = Organization.Budget.IdBudget
            prmDateFrom.Value = DateFrom.Value
            prmDateTo.Value = DateTo.Value

            'Get data
            Conn.Open()
            ' Two result sets are expected, in order; the names given below are used only inside
            ' this method.
            adGen.Fill(dsGen)

            'Rename datatables
            dsGen.Tables(0).TableName = "Frealancing"
            dsGen.Tables(1).TableName = "Compensation"

            'Clear cells in case of changing period
            If ClearCells Then
                For Index = 0 To 7
                    tblCategories.Rows(Index)("GrossWages") = 0
                    tblCategories.Rows(Index)("TaxPercent") = 0
                    tblCategories.Rows(Index)("TaxAmount") = 0
                    tblCategories.Rows(Index)("LatePercent") = 0
                    tblCategories.Rows(Index)("LateAmount") = 0
                    tblCategories.Rows(Index)("Sumary") = 0
                Next
            End If

            'Merge data to datatable
            'Taxes from freelancers
            If dsGen.Tables("Frealancing").Rows.Count > 0 Then
                row = dsGen.Tables("Frealancing").Rows(0)
                tblCategories.Rows(2)("GrossWages") = row("Gross")
                tblCategories.Rows(2)("TaxPercent") = row("TaxPercent") / 100
                tblCategories.Rows(2)("TaxAmount") = row("Tax")
            End If

            'Compensation
            If dsGen.Tables("Compensation").Rows.Count = 1 Then
                'Taxes from compensations
                row = dsGen.Tables("Compensation").Rows(0)
                tblCategories.Rows(3)("GrossWages") = row("Gross")
                tblCategories.Rows(3)("TaxPercent") = row("TaxPercent") / 100
                tblCategories.Rows(3)("TaxAmount") = row("Tax")
                'Stamp taxes from employers (OGA Law)
                tblCategories.Rows(4)("GrossWages") = 0
                tblCategories.Rows(4)("TaxPercent") = row("StampPercentTax") / 100
                tblCategories.Rows(4)("TaxAmount") = row("StampTax")
                'Stamp taxes from employers (OGA Only)
                tblCategories.Rows(5)("GrossWages") = 0
                tblCategories.Rows(5)("TaxPercent") = row("StampPercentOGA") / 100
                tblCategories.Rows(5)("TaxAmount") = row("StampOGA")
                'Define NO stamp tax wages
                tblCategories.Rows(6)("GrossWages") = 0
                tblCategories.Rows(6)("TaxPercent") = 0.01D
                tblCategories.Rows(6)("TaxAmount") = 0
                tblCategories.Rows(7)("GrossWages") = 0
                tblCategories.Rows(7)("TaxPercent") = 0.002D
                tblCategories.Rows(7)("TaxAmount") = 0

            ElseIf dsGen.Tables("Compensation").Rows.Count = 2 Then
                'Taxes from compensations
                row = dsGen.Tables("Compensation").Rows(0)
                tblCategories.Rows(3)("GrossWages") = dsGen.Tables("Compensation").Compute("SUM(Gross)", "")
                tblCategories.Rows(3)("TaxPercent") = row("TaxPercent") / 100
                tblCategories.Rows(3)("TaxAmount") = dsGen.Tables("Compensation").Compute("SUM(Tax)", "")
                'Stamp taxes from employers (OGA Law)
                tblCategories.Rows(4)("GrossWages") = 0
                tblCategories.Rows(4)("TaxPercent") = row("StampPercentTax") / 100
                tblCategories.Rows(4)("TaxAmount") = row("StampTax")
                'Stamp taxes from employers (OGA Only)
                tblCategories.Rows(5)("GrossWages") = 0
                tblCategories.Rows(5)("TaxPercent") = row("StampPercentOGA") / 100
                tblCategories.Rows(5)("TaxAmount") = row("StampOGA")
                '-------------------------------------------
                row = dsGen.Tables("Compensation").Rows(1)
                tblCategories.Rows(6)("GrossWages") = 0
                tblCategories.Rows(6)("TaxPercent") = row("StampPercentTax") / 100
                tblCategories.Rows(6)("TaxAmount") = row("StampTax")
                tblCategories.Rows(7)("GrossWages") = 0
                tblCategories.Rows(7)("TaxPercent") = row("StampPercentOGA") / 100
                tblCategories.Rows(7)("TaxAmount") = row("StampOGA")

            End If

            'Calculate values and Round to the 2nd Decimal
            For Index = 0 To 7
                tblCategories.Rows(Index)("LateAmount") = CDec(CDec(tblCategories.Rows(Index)("TaxAmount") * tblCategories.Rows(Index)("LatePercent")).ToString("0.00"))
                tblCategories.Rows(Index)("Sumary") = tblCategories.Rows(Index)("TaxAmount") + tblCategories.Rows(Index)("LateAmount")
            Next

            'Calculate sumaries
            tblCategories.Rows(8)("GrossWages") = tblCategories.Compute("SUM(GrossWages)", "ID < 8")
            tblCategories.Rows(8)("TaxAmount") = tblCategories.Compute("SUM(TaxAmount)", "ID < 8")
            tblCategories.Rows(8)("LateAmount") = tblCategories.Compute("SUM(LateAmount)", "ID < 8")
            tblCategories.Rows(8)("Sumary") = tblCategories.Compute("SUM(Sumary)", "ID < 8")
            'Round to the 2nd decimal
            mTaxTotal = CDec(CDec(tblCategories.Rows(8)("Sumary")).ToString("0.00"))

            btnCreateStatement.Enabled = (mTaxTotal > 0)

            'Mark the bimonth for registration
            RegBimonth = CType(cboBiMonths.SelectedItem, cComboItem).ID

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Collects every problem into one message instead of stopping at the first. The AFM is checked
    ''' only when non-empty, so an empty AFM passes.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim OK As Boolean = True
        Dim ErrMsg As String = ""

        If Not DateFrom.Checked Then
            OK = False
            ErrMsg = ErrMsg & "Δεν έχετε επιλέξει ημερομηνία περιόδου από." & vbNewLine
        End If
        If Not DateTo.Checked Then
            OK = False
            ErrMsg = ErrMsg & "Δεν έχετε επιλέξει ημερομηνία περιόδου έως." & vbNewLine
        End If
        If Trim(txtObjective.Text).Length = 0 Then
            OK = False
            ErrMsg = ErrMsg & "Το αντικείμενο είναι κενό." & vbNewLine
        End If
        If Not DateStatement.Checked Then
            OK = False
            ErrMsg = ErrMsg & "Δεν έχετε επιλέξει ημερομηνία υποβολής." & vbNewLine
        End If
        If Trim(txtAccAFM.Text).Length > 0 Then
            If Not CheckAFM(Trim(txtAccAFM.Text)) Then
                OK = False
                ErrMsg = ErrMsg & "Ο Α.Φ.Μ. δεν είναι έγκυρος." & vbNewLine
            End If
        End If

        If Not OK Then MsgBox("Η ενέργεια ακυρώθηκε επειδή " & vbNewLine & ErrMsg, MsgBoxStyle.Exclamation, _
                              MSGActCancel)
        Return OK


    End Function
    ''' <summary>
    ''' Saves the statement linked to IdOutcome through usp_CreateTaxTempStatement, whose scalar
    ''' result is the new statement id. It then logs two user actions. Only after success does it
    ''' close the outcome form, clear the fields, reload the history and offer to show both reports.
    ''' </summary>
    Public Sub CreateStatement(ByVal IdOutcome As Long, ByVal DateOutcome As Date)

        Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmIdOutcome As New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
        Dim prmDateStatement As New VistaDBParameter("@DateStatement", VistaDBType.Date)
        Dim prmBiMonth As New VistaDBParameter("@BiMonth", VistaDBType.Int, 4, 1)
        Dim prmDateFrom As New VistaDBParameter("@DateFrom", VistaDBType.Date)
        Dim prmDateTo As New VistaDBParameter("@DateTo", VistaDBType.Date)
        Dim prmObjective As New VistaDBParameter("@Objective", VistaDBType.NVarChar, 50, 1)
        Dim prmAccName As New VistaDBParameter("@AccName", VistaDBType.NVarChar, 50, 1)
        Dim prmAccAddress As New VistaDBParameter("@AccAddress", VistaDBType.NVarChar, 50, 1)
        Dim prmAccAFM As New VistaDBParameter("@AccAFM", VistaDBType.NVarChar, 9, 1)
        Dim prmAccDOY As New VistaDBParameter("@AccDOY", VistaDBType.NVarChar, 50, 1)
        Dim prmAccLicense As New VistaDBParameter("@AccLicense", VistaDBType.NVarChar, 30, 1)
        Dim prmAccLicType As New VistaDBParameter("@AccLicType", VistaDBType.NVarChar, 50, 1)
        Dim prmAmountCommerce As New VistaDBParameter("@AmountCommerce", VistaDBType.Money)
        Dim prmAmountSalaries As New VistaDBParameter("@AmountSalaries", VistaDBType.Money)
        Dim prmTaxCommerce As New VistaDBParameter("@TaxCommerce", VistaDBType.Money)
        Dim prmTaxSalaries As New VistaDBParameter("@TaxSalaries", VistaDBType.Money)
        Dim prmPercentLateCommerce As New VistaDBParameter("@PercentLateCommerce", VistaDBType.Decimal)
        Dim prmPercentLateSalaries As New VistaDBParameter("@PercentLateSalaries", VistaDBType.Decimal)
        Dim prmPercentLateFlnc As New VistaDBParameter("@PercentLateFlnc", VistaDBType.Decimal)
        Dim prmPercentLateComp As New VistaDBParameter("@PercentLateComp", VistaDBType.Decimal)
        Dim prmPercentLateStampTax As New VistaDBParameter("@PercentLateStampTax", VistaDBType.Decimal)
        Dim prmPercentLateStampOGA As New VistaDBParameter("@PercentLateStampOGA", VistaDBType.Decimal)
        Dim prmPercentLateStampTaxLow As New VistaDBParameter("@PercentLateStampTaxLow", VistaDBType.Decimal)
        Dim prmPercentLateStampOGALow As New VistaDBParameter("@PercentLateStampOGALow", VistaDBType.Decimal)
        Dim IdStatement As Integer = 0

        Exc = ""

        Try

            ' The caller (frmOutcomeTaxTemp.Save) still holds the connection open.
            If Conn.State <> ConnectionState.Open Then Conn.Open()

            'Add parameters at once
            cmdSP.Parameters.Clear()
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmIdBudget, prmIdOutcome, prmDateStatement, _
                                                              prmBiMonth, prmDateFrom, prmDateTo, _
                                                              prmObjective, prmAccName, prmAccAddress, _
                                                              prmAccAFM, prmAccDOY, prmAccLicense, _
                                                              prmAccLicType, prmAmountCommerce, prmAmountSalaries, _
                                                             prmTaxCommerce, prmTaxSalaries, prmPercentLateCommerce, _
                                                             prmPercentLateSalaries, prmPercentLateFlnc, prmPercentLateComp, _
                                                             prmPercentLateStampTax, prmPercentLateStampOGA, prmPercentLateStampTaxLow, _
                                                             prmPercentLateStampOGALow})

            'Give parameter values
            prmIdBudget.Value = Organization.Budget.IdBudget
            prmIdOutcome.Value = IdOutcome
            prmDateStatement.Value = DateStatement.Value
            ' Stored 1-based (ID + 1), which is the form LoadStatements later prints.
            prmBiMonth.Value = CType(cboBiMonths.SelectedItem, cComboItem).ID + 1
            ' Both period dates are sent as strings formatted with FormatDateSimple.
            prmDateFrom.Value = DateFrom.Value.ToString(FormatDateSimple)
            prmDateTo.Value = DateTo.Value.ToString(FormatDateSimple)
            prmObjective.Value = Trim(txtObjective.Text)
            prmAccName.Value = Trim(txtAccName.Text)
            prmAccAddress.Value = Trim(txtAccAddress.Text)
            prmAccAFM.Value = Trim(txtAccAFM.Text)
            prmAccDOY.Value = Trim(txtAccDOY.Text)
            prmAccLicense.Value = Trim(txtAccLicense.Text)
            prmAccLicType.Value = Trim(txtAccLicType.Text)
            ' Amounts and taxes are sent only for rows 0 and 1. For rows 0 to 7, only the late
            ' percentage is sent, turned back into a whole percent with two decimals: 0.035
            ' becomes 3.50.
            prmAmountCommerce.Value = tblCategories.Rows(0)("GrossWages")
            prmAmountSalaries.Value = tblCategories.Rows(1)("GrossWages")
            prmTaxCommerce.Value = tblCategories.Rows(0)("TaxAmount")
            prmTaxSalaries.Value = tblCategories.Rows(1)("TaxAmount")
            prmPercentLateCommerce.Value = CDec(CDec(tblCategories.Rows(0)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateSalaries.Value = CDec(CDec(tblCategories.Rows(1)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateFlnc.Value = CDec(CDec(tblCategories.Rows(2)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateComp.Value = CDec(CDec(tblCategories.Rows(3)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateStampTax.Value = CDec(CDec(tblCategories.Rows(4)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateStampOGA.Value = CDec(CDec(tblCategories.Rows(5)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateStampTaxLow.Value = CDec(CDec(tblCategories.Rows(6)("LatePercent") * 100).ToString("0.00"))
            prmPercentLateStampOGALow.Value = CDec(CDec(tblCategories.Rows(7)("LatePercent") * 100).ToString("0.00"))

            'Execute the procedure and get the IdStatement
            cmdSP.CommandText = "usp_CreateTaxTempStatement"
            ' ExecuteScalar returns an Object that is converted implicitly to Integer; the id is
            ' used only to open the statement report below.
            IdStatement = cmdSP.ExecuteScalar

            'Log
            LogUserAction(UserActions.CreateOutcome, "ΕΝΤΑΛΜΑ " & IdOutcome & ", " & DateOutcome.ToString(FormatDateSimple) & ", " & _
                          mTaxTotal.ToString("C"), False)
            LogUserAction(UserActions.CreateTempTaxStatement, "ΠΡΟΣΩΡΙΝΗ ΔΗΛΩΣΗ " & CType(cboBiMonths.SelectedItem, cComboItem).ID + 1 & "ο Δίμηνο, " & _
                          DateStatement.Value.ToString(FormatDateSimple) & ", " & mTaxTotal.ToString("C"), False)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed here even when it was already open on entry.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        'No errors, thus
        'Close outcome/wage form
        If fOutcomeTaxTemp IsNot Nothing Then fOutcomeTaxTemp.Close()
        'Clear fields
        ClearFields()
        'Get statements and render the datagrid
        LoadStatements()

        ' On Yes, each report form is opened only if its global reference is empty, so a report
        ' window already open is kept rather than replaced.
        Select Case MsgBox("Η καταχώρηση του εντάλματος πληρωμής και της δήλωσης απόδοσης φόρου και τελών χαρτοσήμου ολοκληρώθηκε επιτυχώς." & _
                           vbNewLine & "Θέλετε να γίνει προβολή και των δύο τώρα;", vbYesNo, "Επιτυχία")
            Case MsgBoxResult.Yes
                If fReportView Is Nothing Then
                    fReportView = New frmReportView(IdOutcome, frmReportView.ReportTypes.Outcome)
                    fReportView.StartPosition = FormStartPosition.CenterScreen
                    fReportView.MdiParent = fMain
                    fReportView.Show()
                End If
                If fStatementTempReport Is Nothing Then
                    fStatementTempReport = New frmStatementTempReport(IdStatement)
                    fStatementTempReport.StartPosition = FormStartPosition.CenterScreen
                    fStatementTempReport.MdiParent = fMain
                    fStatementTempReport.Show()
                End If
        End Select

    End Sub
    Private Sub DeleteStatement()

        Dim prmIdStatement As New VistaDBParameter("@idStatement", VistaDBType.Int, 4, 1)
        Dim row As DataGridViewRow = Nothing

        Exc = ""

        Try

            row = grdHistory.SelectedRows(0)
            prmIdStatement.Value = row.Cells("idStatement").Value

            'Delete the statement from DB
            'Open the connection
            Conn.Open()
            ' cmdTXT is shared, so stale parameters are removed before @idStatement is added.
            cmdTXT.Parameters.Clear()
            cmdTXT.Parameters.Add(prmIdStatement)
            cmdTXT.CommandText = "DELETE FROM tblTaxTempStatements WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()

            cmdTXT.CommandText = "DELETE FROM tblTaxTempStatementItems WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        LoadStatements()

    End Sub
    ''' <summary>
    ''' Passes the current mTaxTotal to the outcome form. The global fOutcomeTaxTemp is what
    ''' btnCreateStatement_Click checks to refuse a second instance, and FormClosing and
    ''' CreateStatement close it.
    ''' </summary>
    Private Sub InitiateStatement()

        'Open outcome form for registration
        fOutcomeTaxTemp = New frmOutcomeTaxTemp(mTaxTotal)
        fOutcomeTaxTemp.StartPosition = FormStartPosition.CenterScreen
        fOutcomeTaxTemp.MdiParent = fMain
        fOutcomeTaxTemp.Show()

    End Sub
#End Region

#Region "grdCategories's events"
    ''' <summary>
    ''' Edits are cancelled unless the (column, row) pair appears in EditableCells.
    ''' </summary>
    Private Sub grdCategories_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdCategories.CellBeginEdit

        'Always cancel
        'User can edit specific cells according to report
        Dim CancelEdit As Boolean = True

        'Check if the particular cell is editable
        For Each cell As KeyValuePair(Of Integer, Integer) In EditableCells
            If e.ColumnIndex = cell.Key And e.RowIndex = cell.Value Then CancelEdit = False
        Next

        'Edit Late percent of first row
        'We need to check if the value have been changed (see below)
        'Get the value of the cell
        If e.ColumnIndex = 5 Then RegLatePercent = CDec(grdCategories.Item(e.ColumnIndex, e.RowIndex).Value)

        'Give the confirmation
        e.Cancel = CancelEdit

    End Sub
    ''' <summary>
    ''' Turns an emptied cell into 0, converts a newly typed late percentage into a fraction, and
    ''' then recomputes every late amount, row sum and the totals row, in the same way as
    ''' CalculateTaxes.
    ''' </summary>
    Private Sub grdCategories_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCategories.CellEndEdit

        Dim Ratio As Decimal = 0
        Dim index As Integer

        'If user deletes a value from a cell then reset the value back to 0
        If grdCategories.Item(e.ColumnIndex, e.RowIndex).Value Is DBNull.Value Then _
            grdCategories.Item(e.ColumnIndex, e.RowIndex).Value = 0

        'Modify late %
        If e.ColumnIndex = 5 Then
            'Update late percentage
            If Not RegLatePercent = CDec(grdCategories.Item(e.ColumnIndex, e.RowIndex).Value) Then
                Ratio = grdCategories.Item(e.ColumnIndex, e.RowIndex).Value / 100
                tblCategories.Rows(e.RowIndex)("LatePercent") = Ratio
            End If
            'Reset late amount
            tblCategories.Rows(e.RowIndex)("LateAmount") = 0
        End If

        'Recalculate values and Round to the 2nd Decimal
        For index = 0 To 7
            tblCategories.Rows(index)("LateAmount") = CDec(CDec(tblCategories.Rows(index)("TaxAmount") * tblCategories.Rows(index)("LatePercent")).ToString("0.00"))
            tblCategories.Rows(index)("Sumary") = tblCategories.Rows(index)("TaxAmount") + tblCategories.Rows(index)("LateAmount")
        Next

        'Calculate sumaries
        tblCategories.Rows(8)("GrossWages") = tblCategories.Compute("SUM(GrossWages)", "ID < 8")
        tblCategories.Rows(8)("TaxAmount") = tblCategories.Compute("SUM(TaxAmount)", "ID < 8")
        tblCategories.Rows(8)("LateAmount") = tblCategories.Compute("SUM(LateAmount)", "ID < 8")
        tblCategories.Rows(8)("Sumary") = tblCategories.Compute("SUM(Sumary)", "ID < 8")
        'Round to the 2nd decimal
        mTaxTotal = CDec(CDec(tblCategories.Rows(8)("Sumary")).ToString("0.00"))
        ' Only disables the button; enabling happens in CalculateTaxes and ClearFields.
        If mTaxTotal <= 0 Then btnCreateStatement.Enabled = False

    End Sub
    ''' <summary>
    ''' Sorting would reorder the displayed rows, so e.RowIndex and the EditableCells positions
    ''' would no longer match tblCategories.Rows by index.
    ''' </summary>
    Private Sub grdCategories_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdCategories.ColumnAdded
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub
    ''' <summary>
    ''' Styles all rows, highlights the editable cells, and hides values that do not apply by
    ''' painting their text and selection the same color as the row background. The hidden cells are
    ''' TaxPercent in rows 0 and 1, GrossWages in rows 4 to 7, and the two percentages of the totals
    ''' row.
    ''' </summary>
    Private Sub grdCategories_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCategories.DataBindingComplete

        'Clear selection (causes problems to checking rows method)
        grdCategories.ClearSelection()

        Dim cell As KeyValuePair(Of Integer, Integer)
        Dim row As DataGridViewRow

        'Define properties
        '-----------------
        'Row settings
        For Each row In grdCategories.Rows
            row.DefaultCellStyle.BackColor = Color.WhiteSmoke
            ' Row height is scaled by DPIFactor so rows keep their proportion on high-DPI screens.
            row.Height = 30 * DPIFactor
        Next

        'Paint editable cells
        For Each cell In EditableCells
            grdCategories.Item(cell.Key, cell.Value).Style.BackColor = Color.Ivory
        Next

        'Deactivate cells
        grdCategories.Item(3, 0).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 1).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 0).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 1).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 0).Style.SelectionBackColor = Color.WhiteSmoke
        grdCategories.Item(3, 1).Style.SelectionBackColor = Color.WhiteSmoke

        grdCategories.Item(2, 4).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 5).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 4).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 5).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 4).Style.SelectionBackColor = Color.WhiteSmoke
        grdCategories.Item(2, 5).Style.SelectionBackColor = Color.WhiteSmoke

        grdCategories.Item(2, 6).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 7).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 6).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 7).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(2, 6).Style.SelectionBackColor = Color.WhiteSmoke
        grdCategories.Item(2, 7).Style.SelectionBackColor = Color.WhiteSmoke

        'Sumaries
        grdCategories.Item(3, 8).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(5, 8).Style.ForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 8).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(5, 8).Style.SelectionForeColor = Color.WhiteSmoke
        grdCategories.Item(3, 8).Style.SelectionBackColor = Color.WhiteSmoke
        grdCategories.Item(5, 8).Style.SelectionBackColor = Color.WhiteSmoke


    End Sub
#End Region

#Region "cboBiMonths's events"
    ''' <summary>
    ''' Resets the period dates to the bounds of the chosen bimonth. The old figures stay visible
    ''' until Calculate runs, so creating a statement is disabled until then.
    ''' </summary>
    Private Sub cboBiMonths_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBiMonths.SelectedIndexChanged

        'This event is not handled while populating the form
        If isPopulating Then Exit Sub

        'Default values for Dates of BiMonths
        DateFrom.Value = BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)
        DateTo.Value = BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)
        DateFrom.Checked = True : DateTo.Checked = True
        btnCreateStatement.Enabled = False

    End Sub
#End Region

#Region "Controls's events"
    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        ' Passes True when the selected bimonth differs from RegBimonth. For example, after
        ' calculating bimonth index 1 and then selecting index 2, the call clears rows 0 to 7
        ' before refilling them.
        CalculateTaxes(Not RegBimonth = CType(cboBiMonths.SelectedItem, cComboItem).ID)
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub
    ''' <summary>
    ''' Keeps DateFrom inside the selected bimonth, comparing dates only, because formatting drops
    ''' the time. Setting Value raises this event again, but the new value is then in range and
    ''' nothing changes.
    ''' </summary>
    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        If cboBiMonths.SelectedItem Is Nothing Then Exit Sub
        If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate(BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)) Then DateFrom.Value = BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)
        If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)) Then DateFrom.Value = BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)
    End Sub
    ''' <summary>
    ''' Keeps DateTo inside the selected bimonth in the same way, snapping to the bimonth end
    ''' instead.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        If cboBiMonths.SelectedItem Is Nothing Then Exit Sub
        If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate(BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)) Then DateTo.Value = BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)
        If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(BiMonthStarts(CType(cboBiMonths.SelectedItem, cComboItem).ID)) Then DateTo.Value = BiMonthEnds(CType(cboBiMonths.SelectedItem, cComboItem).ID)
    End Sub
#End Region

#Region "btnCreateStatement's events"
    ''' <summary>
    ''' Validation comes first, then a check that no outcome form is already open, then the
    ''' confirmation. Only after all three does InitiateStatement open the outcome form.
    ''' </summary>
    Private Sub btnCreateStatement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateStatement.Click

        If Not FieldsValid() Then Exit Sub
        If fOutcomeTaxTemp IsNot Nothing Then Exit Sub
        '-------------------------------------
        If MsgBox("Έχετε επιλέξει την έκδοση προσωρινής δήλωσης απόδοσης φόρου και τελών χαρτοσήμου." & vbNewLine & _
                  "Θα εκτελέσετε τις ακόλουθες ενέργειες:" & vbNewLine & _
                  "1. Καταχώρηση ή/και εκτύπωση εντάλματος πληρωμμής." & vbNewLine & _
                  "2. Καταχώρηση ή/και εκτύπωση της προσωρινής δήλωσης απόδοσης φόρου." & vbNewLine & _
                  "Θέλετε να συνεχίσετε;", vbYesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            InitiateStatement()
        End If

    End Sub
#End Region

#Region "grdHIstory's events"

    ''' <summary>
    ''' Leaves no row selected after each rebinding, so the context menu stays disabled until the
    ''' user picks a statement.
    ''' </summary>
    Private Sub grdHistory_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdHistory.DataBindingComplete
        grdHistory.ClearSelection()
    End Sub
#End Region

#Region "Context menu's events"
    ''' <summary>
    ''' All three items require exactly one selected row.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening

        If grdHistory.SelectedRows.Count = 1 Then
            mnuView.Enabled = True
            ' Delete is allowed only when LoadStatements found no matching outcome (OutcomeExist =
            ' 0).
            mnuDelete.Enabled = (grdHistory.SelectedRows(0).Cells("OutcomeExist").Value = 0)
            mnuEdit.Enabled = True
        Else
            mnuView.Enabled = False
            mnuDelete.Enabled = False
            mnuEdit.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Opens the statement report for the selected row, unless a report form is already open.
    ''' </summary>
    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        'Open form
        If fStatementTempReport Is Nothing Then
            fStatementTempReport = New frmStatementTempReport(grdHistory.SelectedRows(0).Cells("idStatement").Value)
            fStatementTempReport.StartPosition = FormStartPosition.CenterScreen
            fStatementTempReport.MdiParent = fMain
            fStatementTempReport.Show()
        End If
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη δήλωση απόδοσης φόρου." & vbNewLine & MSGSure, vbYesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteStatement()
        End If
    End Sub
#End Region

#Region "grdCategories kati kainourio"
    ''' <summary>
    ''' Because the event is handled, even with an empty body, the grid does not show its default
    ''' error dialog for input that cannot be stored in the Decimal columns.
    ''' </summary>
    Private Sub grdCategories_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdCategories.DataError
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox, so the key filter is detached first to prevent several
    ''' handlers running on every keypress. It is then attached only while editing columns 2, 4 or
    ''' 5.
    ''' </summary>
    Private Sub grdCategories_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdCategories.EditingControlShowing

        Dim txtEdit As TextBox
        'Before anything remove the handler in case that the control has been replaced by a previously instantieted control
        'so the handler can be added twice (preventing the trigger from firing all the event like 1,2,3 times per keypress instead just 1 time)
        txtEdit = TryCast(e.Control, TextBox)
        RemoveHandler txtEdit.KeyPress, AddressOf txtEdit_Keypress

        'Get the currentrow that is being edited
        If grdCategories.CurrentCell.ColumnIndex = 2 Or _
            grdCategories.CurrentCell.ColumnIndex = 4 Or _
            grdCategories.CurrentCell.ColumnIndex = 5 Then

            txtEdit = TryCast(e.Control, TextBox)
            If txtEdit IsNot Nothing Then
                'Add an event handler to handle key press
                AddHandler txtEdit.KeyPress, AddressOf txtEdit_Keypress
            End If

        End If

    End Sub
    ''' <summary>
    ''' Accepts control keys such as Backspace, digits and punctuation, which includes '.', ',', '-'
    ''' and '%'. Letters, spaces and math symbols such as '+' are rejected.
    ''' </summary>
    Private Sub txtEdit_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim AllowedKeys As Boolean = (Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Char.IsPunctuation(e.KeyChar))
        If Not AllowedKeys Then e.Handled = True
    End Sub
#End Region

    ''' <summary>
    ''' Opens the edit form for the selected statement, unless one is already open; FormClosing
    ''' closes it together with this form.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        'Open editing form
        If fTempTaxStatement Is Nothing Then
            fTempTaxStatement = New frmTempTaxStatement(grdHistory.SelectedRows(0).Cells("idStatement").Value)
            fTempTaxStatement.StartPosition = FormStartPosition.CenterScreen
            fTempTaxStatement.MdiParent = fMain
            fTempTaxStatement.Show()
        End If
    End Sub
End Class
