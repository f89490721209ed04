' Manages the draft list of payment orders held in OutcomesTemp and the edit controls used to work
' on one of them. CalculateTaxes turns the text boxes into numbers, runs clsTaxCalculator and
' fills the result labels. ShowTempData loads the draft row picked in the grid back into the
' controls, together with the supplier and any bill balance read from the database. BuildGrid
' gives each draft row a sequential idOutcome, and ShowTempData uses that ID to find the row
' again. PopulateCombos fills the lists that ShowTempData later selects from. Each procedure
' stores an exception message in Exc, then logs and shows it once after its Try block.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Print

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the amount, VAT and percentage boxes and recomputes the withholdings. Percentages are
    ''' whole numbers, so "20,00 %" becomes 20.
    ''' </summary>
    Private Sub CalculateTaxes()
        Dim tmTotal As Decimal = 0, tmFPA As Decimal = 0, tmTaxPercent As Decimal = 0, tmTaxAmount As Decimal = 0
        Dim tmMTPY As Decimal = 0, tmMTPYPercent As Decimal = 0, tmMTPYTotal As Decimal = 0
        Dim tmIKAEmployerPrc As Decimal = 0, tmIKAEmployeePrc As Decimal = 0
        Dim tmIKAEmployeeAmount As Decimal = 0, tmIKAEmployerAmount As Decimal = 0
        Dim calc As clsTaxCalculator = Nothing

        Exc = ""

        Try
            ' Any box that does not parse is reset to a formatted zero. The currency or percent
            ' sign is stripped before each check and each CDec below, so the formatted zero parses
            ' back as 0.
            If (Not IsNumeric(Trim(txtAmount.Text.Replace("€", "")))) Then
                txtAmount.Text = CDec(0).ToString("C")
            End If

            If (Not IsNumeric(Trim(txtFPA.Text.Replace("€", "")))) Then
                txtFPA.Text = CDec(0).ToString("C")
            End If

            If (Not IsNumeric(Trim(txtTaxPercent.Text).Replace("%", ""))) Then
                txtTaxPercent.Text = CDec(0).ToString("p")
            End If

            If (Not IsNumeric(Trim(txtMTPYPercent.Text).Replace("%", ""))) Then
                txtMTPYPercent.Text = CDec(0).ToString("p")
            End If

            If (Not IsNumeric(Trim(txtIKAEmployerPercent.Text).Replace("%", ""))) Then
                txtIKAEmployerPercent.Text = CDec(0).ToString("p")
            End If

            If (Not IsNumeric(Trim(txtIKAEmployeePercent.Text).Replace("%", ""))) Then
                txtIKAEmployeePercent.Text = CDec(0).ToString("p")
            End If


            tmTotal = CDec(Trim(txtAmount.Text.Replace("€", "")))
            If (Trim(txtFPA.Text).Length > 0) Then tmFPA = CDec(Trim(txtFPA.Text.Replace("€", "")))

            tmTaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))
            tmMTPYPercent = CDec(Trim(txtMTPYPercent.Text.Replace("%", "")))
            tmIKAEmployeePrc = CDec(Trim(txtIKAEmployeePercent.Text.Replace("%", "")))
            tmIKAEmployerPrc = CDec(Trim(txtIKAEmployerPercent.Text.Replace("%", "")))

            ' mIdBill of zero means the order is not tied to a bill, so the calculator's Payable
            ' is shown. Otherwise the withholdings are computed on the bill amount
            ' (AmountOfInsertedBill), and the payable is the typed amount minus tax, MTPY and
            ' employee IKA. For example, with 300 typed and withholdings of 40, 5 and 10, the
            ' payable is 245.
            If (mIdBill = 0) Then
                calc = New clsTaxCalculator(tmTotal, tmFPA, tmTaxPercent, tmMTPYPercent, tmIKAEmployerPrc, tmIKAEmployeePrc)
                calc.CalculateTaxes()
                lblPayable.Text = calc.Payable.ToString("C")
                lblPayable.Tag = calc.Payable
            Else
                calc = New clsTaxCalculator(AmountOfInsertedBill, tmFPA, tmTaxPercent, tmMTPYPercent, tmIKAEmployerPrc, tmIKAEmployeePrc)
                calc.CalculateTaxes()
                lblPayable.Text = (tmTotal - (calc.TaxAmount + calc.MTPYTotal + calc.IKAEmployeeAmount)).ToString("C")
                ' In this branch Tag gets the same formatted currency string as Text, while the
                ' other branch stores the Decimal itself.
                lblPayable.Tag = (tmTotal - (calc.TaxAmount + calc.MTPYTotal + calc.IKAEmployeeAmount)).ToString("C")
            End If

            lblMTPYAmount.Text = calc.MTPYTotal.ToString("C")
            lblIKAEmployerAmount.Text = calc.IKAEmployerAmount.ToString("C")
            lblIKAEmployeeAmount.Text = calc.IKAEmployeeAmount.ToString("C")

            ' The note is written only when tax was withheld. The percent is divided by 100
            ' because the "P" format multiplies by 100, so 20 is shown as 20,00 %.
            If (calc.TaxAmount > 0) Then
                txtTaxComments.Text = "Παρακρατήθηκε φόρος " & (tmTaxPercent / 100).ToString("P") & " ποσό " & calc.TaxAmount.ToString("C")
                lblTaxAmount.Text = calc.TaxAmount.ToString("C")
            Else
                txtTaxComments.Text = ""
                lblTaxAmount.Text = calc.TaxAmount.ToString("C")
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' Runs outside the Try, so a failure at any step above gives exactly one log entry and one
        ' message box.
        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into new-entry mode and fills every control from the draft row that matches
    ''' the grid's selected row. It also loads the supplier details and, for a bill, the bill's
    ''' payment history and remaining balance.
    ''' </summary>
    Private Sub ShowTempData()
        Dim row As DataRow = Nothing
        Dim Supplier As DataRow = Nothing
        Dim calc As clsTaxCalculator = Nothing

        Exc = ""

        Try

            mFormState = FormStates.CreateNew
            Text = "Ένταλμα πληρωμής (νέα καταχώρηση)"
            btnAddToTemp.Text = "Ενημέρωση προχείρου"
            Me.Supplier = Nothing
            ClearDataset()

            ' The value it looks up is the sequential idOutcome set by BuildGrid. If no row
            ' matches, indexing (0) throws, and the Catch reports the error.
            Row = OutcomesTemp.Select("idOutcome=" & SelRow.Cells("idOutcome").Value)(0)

            ' A CumulateTo of 0 marks a top-level budget code, which is selected directly, and the
            ' child list is disabled. Any other value is the parent cumulator's ID: the parent
            ' goes into cboBudgetCodes and the code itself into cboChild.
            If (tblCodes.Select("idDrawingBudget=" & Row("idDrawingBudget"))(0)("CumulateTo") = 0) Then


                SelectComboItem(cboBudgetCodes, Row("idDrawingBudget"))
                cboChild.Enabled = False
            Else
                SelectComboItem(cboBudgetCodes, tblCodes.Select("idDrawingBudget=" & Row("idDrawingBudget"))(0)("CumulateTo"))
                SelectComboItem(cboChild, Row("idDrawingBudget"))
                cboChild.Enabled = True
            End If

            If (Row("idOutcomeType") > 0) Then
                SelectComboItem(cboOutcomeType, Row("idOutcomeType"))
            Else
                cboOutcomeType.Text = Row("OutcomeType")
            End If

            txtComments.Text = Row("Comments")
            DateOutcome.Enabled = True
            txtAmount.Enabled = True
            txtComments.Enabled = True
            btnSuppliers.Enabled = True
            fMain.btnSave.Enabled = True

            ClearDataset()
            ' The adapter shares cmdTXT, so each change to CommandText below changes what the next
            ' Fill runs.
            adGen.SelectCommand = cmdTXT

            ' Withholdings are rebuilt from the stored row values, not from the text boxes. The
            ' stored percentages are divided by 100 only for display; CalculateTaxes strips the
            ' "%" and reads them back as whole numbers.
            calc = New clsTaxCalculator(Row("Amount"), Row("FPA"), Row("TaxPercent"), Row("MTPYPercent"), Row("IKAEmployerPercent"), Row("IKAEmployeePercent"))
            calc.CalculateTaxes()
            txtMTPYPercent.Text = (Row("MTPYPercent") / 100).ToString("P")
            txtIKAEmployerPercent.Text = (Row("IKAEmployerPercent") / 100).ToString("P")
            txtIKAEmployeePercent.Text = (Row("IKAEmployeePercent") / 100).ToString("P")
            txtTaxPercent.Text = (Row("TaxPercent") / 100).ToString("P")

            ' A single open connection serves the supplier query and the bill queries. The Finally
            ' block closes it even when one of them throws.
            Conn.Open()
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & CLng(Row("idSupplier"))
            adGen.Fill(dsGen, "supplier")
            ' Rows(0) throws if the supplier ID no longer exists, and the Catch reports it.
            Supplier = dsGen.Tables("supplier").Rows(0)

            mIdBill = Row("idBill")

            lblAmountHint.Text = ""

            ' These steps run only for a draft row linked to a bill. If the bill is 1000 and
            ' earlier orders paid 400, AmountToPayForBill becomes 600.
            If (mIdBill > 0) Then
                'Γέμισε το ιστορικό πληρωμών του παραστατικού
                cmdTXT.CommandText = "SELECT idOutcome,Amount,DateOutcome FROM tblOutcomes WHERE idBill=" & mIdBill
                adGen.Fill(dsGen, "billhist")
                BillHistory = dsGen.Tables("billhist")
                btnBillHistory.Visible = (BillHistory.Rows.Count > 0)

                'Υπολόγισε το ποσό πληρωμής για το παραστατικό αυτό
                cmdTXT.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & mIdBill
                Dim paidSum As Object = cmdTXT.ExecuteScalar()
                ' SUM returns DBNull when no outcome exists for the bill yet, so the paid amount
                ' falls back to 0.
                AmountPaidForBill = If(IsDBNull(paidSum), 0D, CDec(paidSum))

                'Υπολόγισε το ποσό του παραστατικού αυτού
                cmdTXT.CommandText = "SELECT Amount FROM tblBills WHERE idBill=" & mIdBill
                BillAmount = cmdTXT.ExecuteScalar()

                'Υπολόγισε το υπόλοιπο για την εξόφληση του Παραστατικού
                Me.AmountToPayForBill = Me.BillAmount - Me.AmountPaidForBill

                Text = "Ένταλμα πληρωμής (νέα καταχώρηση - για εξόφληση παραστατικού από το πρόχειρο παραστατικών)"
            End If


            'Βάλε τα στοιχεία του Προμηθευτή
            Me.Supplier = New ListViewItem()
            Me.Supplier.Tag = Row("idSupplier")
            Me.Supplier.Text = "" & Supplier("Category")
            Me.Supplier.SubItems.Add("" & Supplier("Title"))
            Me.Supplier.SubItems.Add("" & Supplier("AFM"))
            Me.Supplier.SubItems.Add("" & Supplier("DOY"))
            Me.Supplier.SubItems.Add("" & Supplier("Address"))

            lblSupplier.Text = Supplier("Category") & ": " & Supplier("Title") & ", Α.Φ.Μ.: " & Supplier("AFM") & ", Δ.Ο.Υ.: " & Supplier("DOY")


            'Ποσά στα πεδία
            txtReceipt.Text = Row("Receipt")
            txtAmount.Text = Row("Amount")
            txtFPA.Text = Row("FPA")
            txtComments.Text = Row("Comments")
            DateOutcome.Value = Row("DateOutcome")

            ' With no bill date, the picker is given the order date, because it needs a value, and
            ' left unchecked to mark the date as absent.
            If (Row("DateBill") Is DBNull.Value) Then
                DateBill.Value = Me.DateOutcome.Value.ToString(FormatDateSimple)
                DateBill.Checked = False
            Else
                DateBill.Value = Row("DateBill")
                DateBill.Checked = True
            End If

            lblTaxAmount.Text = calc.TaxAmount.ToString("C")
            lblMTPYAmount.Text = calc.MTPYTotal.ToString("C")
            lblIKAEmployerAmount.Text = calc.IKAEmployerAmount.ToString("C")
            lblIKAEmployeeAmount.Text = calc.IKAEmployeeAmount.ToString("C")
            txtTaxComments.Text = Row("TaxComments")
            ' Unlike CalculateTaxes, the payable here always comes from calc.Payable, even for
            ' rows linked to a bill.
            lblPayable.Text = calc.Payable.ToString("C")
            lblPayable.Tag = calc.Payable

            If (Row("idInvoiceType") > 0) Then
                SelectComboItem(cboInvoiceType, Row("idInvoiceType"))
            Else
                cboInvoiceType.Text = Row("InvoiceType")
            End If

            chkToSupCustReport.Checked = Row("ToCustSup")
            ShowEuro(txtAmount)
            ShowEuro(txtFPA)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Writes the draft's order count and the sum of OutcomeAmount to the bottom label. A missing
    ''' or empty draft table shows a count of 0 and a zero amount.
    ''' </summary>
    Private Sub ShowTempSumary()
        Dim mAmount As Decimal = 0

        'Δείξε το τελικό άθροισμα στο κάτω μέρος
        If (OutcomesTemp Is Nothing = False) Then
            If (OutcomesTemp.Rows.Count > 0) Then 'Υπολόγισε το άθροισμα των εξοδολογήσεων στο πρόχειρο
                mAmount = OutcomesTemp.Compute("SUM(OutcomeAmount)", "")
                lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: " & OutcomesTemp.Rows.Count & ", Ποσό: " & mAmount.ToString("C")
            Else
                lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: 0, Ποσό: " & CDec(0).ToString("C")
            End If
        Else
            lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: 0, Ποσό: " & CDec(0).ToString("C")
        End If
    End Sub

    ''' <summary>
    ''' Binds OutcomesTemp to grdInvoices after rebuilding two computed columns on every row. It
    ''' then hides the ID and detail columns and sets headers, formats and widths.
    ''' </summary>
    Private Sub BuildGrid()
        Dim row As DataRow = Nothing
        Dim drs() As DataRow = Nothing

        Exc = ""

        Try
            ' IDs restart at 1 and follow the table's row order on each rebuild. The grid sort
            ' below changes only the view, so the ID that ShowTempData reads from the selected row
            ' still finds the matching table row.
            TempOutcomeID = 0
            grdInvoices.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            For Each row In OutcomesTemp.Rows
                'Προσθέτοντας τον κωδικό του προϋπολογισμού και τον τίτλο του.
                'έλεγξε αν είναι μέλος μιας σούμας στον προϋπολ. (και τότε πρόσθεσε και αυτήν)
                TempOutcomeID += 1
                ' When the code's CumulateTo matches a cumulator, the parent's title is put
                ' between the code and its own title, for example "code: parent \ child". A
                ' CumulateTo of 0 finds no cumulator, so it yields "code: title".
                drs = tblCumulators.Select("idDrawingBudget=" & row("CumulateTo"))
                If (drs.Length > 0) Then
                    row("BudgetCodeTitle") = row("BudgetCode") & ": " & drs(0)("Title") & " \ " & row("CodeTitle")
                Else
                    row("BudgetCodeTitle") = row("BudgetCode") & ": " & row("CodeTitle")
                End If

                row("idOutcome") = TempOutcomeID
            Next

            grdInvoices.DataSource = OutcomesTemp
            grdInvoices.Sort(grdInvoices.Columns("DateOutcome"), System.ComponentModel.ListSortDirection.Ascending)

            grdInvoices.Columns("idBill").Visible = False
            grdInvoices.Columns("idOutcome").Visible = False
            grdInvoices.Columns("idDrawingBudget").Visible = False
            grdInvoices.Columns("idOutcomeType").Visible = False
            grdInvoices.Columns("idInvoiceType").Visible = False
            grdInvoices.Columns("idSupplier").Visible = False
            grdInvoices.Columns("Comments").Visible = False
            grdInvoices.Columns("FPA").Visible = False
            grdInvoices.Columns("CumulateTo").Visible = False
            grdInvoices.Columns("BudgetCode").Visible = False
            grdInvoices.Columns("CodeTitle").Visible = False
            grdInvoices.Columns("ToCustSup").Visible = False
            grdInvoices.Columns("TaxPercent").Visible = False
            grdInvoices.Columns("TaxComments").Visible = False
            grdInvoices.Columns("MTPYPercent").Visible = False
            grdInvoices.Columns("IKAEmployerPercent").Visible = False
            grdInvoices.Columns("IKAEmployeePercent").Visible = False


            grdInvoices.Columns("TaxAmount").HeaderText = "Φόρος"
            grdInvoices.Columns("DateBill").HeaderText = "Ημερ. παραστατικού"
            grdInvoices.Columns("Deductions").DefaultCellStyle.Format = "C"
            grdInvoices.Columns("TaxAmount").DefaultCellStyle.Format = "C"

            grdInvoices.Columns("TaxPercent").Width = 150
            grdInvoices.Columns("TaxAmount").Width = 140
            grdInvoices.Columns("DateBill").Width = 120

            grdInvoices.Columns("Deductions").HeaderText = "Κρατήσεις"
            grdInvoices.Columns("DateOutcome").HeaderText = "Ημερομηνία"
            grdInvoices.Columns("Amount").HeaderText = "Ποσό παραστατικού"
            grdInvoices.Columns("OutcomeAmount").HeaderText = "Ποσό εντάλματος"
            grdInvoices.Columns("OutcomeType").HeaderText = "Αιτιολογία"
            grdInvoices.Columns("BudgetCodeTitle").HeaderText = "Κεφ. προϋπολογισμού"
            grdInvoices.Columns("InvoiceType").HeaderText = "Είδος παρ/κού"
            grdInvoices.Columns("Receipt").HeaderText = "Αρ. παρ/κού"

            grdInvoices.Columns("Amount").DefaultCellStyle.Format = "C"
            grdInvoices.Columns("OutcomeAmount").DefaultCellStyle.Format = "C"

            grdInvoices.Columns("DateOutcome").Width = 100
            grdInvoices.Columns("Deductions").Width = 120
            grdInvoices.Columns("Amount").Width = 120
            grdInvoices.Columns("OutcomeAmount").Width = 120
            grdInvoices.Columns("OutcomeType").Width = 140
            grdInvoices.Columns("BudgetCodeTitle").Width = 180
            grdInvoices.Columns("InvoiceType").Width = 180
            grdInvoices.Columns("Receipt").Width = 100

            ' With programmatic sort mode, clicking a header does not sort the grid. Every column
            ' is read-only, so edits go through the form's controls, not the grid.
            For Each col As DataGridViewColumn In grdInvoices.Columns
                col.SortMode = DataGridViewColumnSortMode.Programmatic
                col.ReadOnly = True
            Next

            grdInvoices.ClearSelection()

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the budget-code, invoice-type and outcome-type lists from the cached tables.
    ''' IsPopulating is True while this runs, so other code can tell that selection changes come
    ''' from filling the lists.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim row As DataRow = Nothing
        Dim itm As cComboItem = Nothing
        Dim cnt As Integer = 0
        Dim drs() As DataRow = Nothing

        Exc = ""

        Try
            'Άδειασε τους συνδιαμορφωτές
            IsPopulating = True

            cboBudgetCodes.Items.Clear()
            cboInvoiceType.Items.Clear()
            cboOutcomeType.Items.Clear()
            cboChild.Items.Clear()

            cboBudgetCodes.Text = ""
            cboInvoiceType.Text = ""
            cboOutcomeType.Text = ""

            ' Each list starts with a blank item whose ID is 0. Selecting index 0 at the end
            ' therefore means nothing is chosen.
            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboInvoiceType.Items.Add(New cComboItem("", 0))
            cboOutcomeType.Items.Add(New cComboItem("", 0))
            cboChild.Items.Add(New cComboItem("", 0))

            ' Only top-level codes (CumulateTo 0) are added here, in title order, each carrying
            ' its ForecastRest as Amount. The cumulators are appended after them with Amount 0 and
            ' IsCumulator set, so both kinds share one list.
            For Each row In tblCodes.Select("CumulateTo=0", "Title ASC")
                itm = New cComboItem
                itm.ID = row("idDrawingBudget")
                itm.Amount = row("ForecastRest")
                itm.Text = row("BudgetCode") & ": " & row("Title")
                itm.IsCumulator = False
                cboBudgetCodes.Items.Add(itm)
            Next

            'Πρόσθεσε και τις σούμες στον ίδιο συνδιαμορ.
            For Each row In tblCumulators.Rows
                itm = New cComboItem
                itm.ID = row("idDrawingBudget")
                itm.Text = row("BudgetCode") & ": " & row("Title")
                itm.Amount = 0.0!
                itm.IsCumulator = True
                cboBudgetCodes.Items.Add(itm)
            Next

            'Γέμισε το Είδος παραστατικού
            For Each row In tblInvoiceTypes.Rows
                ' Invoice types flagged isForAPD are left out of this form's list.
                If Not (row("isForAPD")) Then cboInvoiceType.Items.Add(New cComboItem(row))
            Next

            'Επέλεξε την 1η τιμή στους συνδιαμορφωτές
            cboBudgetCodes.SelectedIndex = 0
            cboInvoiceType.SelectedIndex = 0
            cboOutcomeType.SelectedIndex = 0

            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

End Class
