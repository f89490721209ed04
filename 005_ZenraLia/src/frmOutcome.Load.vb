' Loads a payment-outcome record into this form's controls, resets the form for a new entry, fills
' the lookup tables and the draft-outcome table, and edits the outcome-type combo. All methods
' share one connection (Conn), the commands cmdTXT and cmdSP, the adapter adGen and the dataset
' dsGen, so each method opens Conn, runs its queries and closes Conn in a Finally block.
' GetLookupData fills tblCodes and tblOutcomeTypes, and LoadOutcome and UpdateOutcomeType read
' them, so it has to run before either. LoadOutcome and CreateNew both reset the controls through
' ClearFields. Every method clears Exc, stores the message of any exception in it, and after the
' Try logs it and shows a message box.
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports System.Diagnostics.StackTrace
Imports System.Math

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

#Region "Cars"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the outcome row and, when it pays a bill, the bill's payment history and totals, then
    ''' copies the stored values into the controls; FormState and GridRow are only stored in fields
    ''' here.
    ''' </summary>
    Public Sub LoadOutcome(ByVal FormState As FormStates, ByVal IdOutcome As Long, ByVal GridRow As DataRow)
        '--------------------------------------------------------------------
        'PURPOSE: Load data from Given outcome to form controls
        'PARAMS:    1) Outcome ID
        '           2) Outcome underlyind datarow from grid    
        'RETURNS: Nothig
        'MODIFIES: Form Controls
        '--------------------------------------------------------------------
        Dim rowOutcome, rowSupp As DataRow
        ' Cleared so that the check after the Try reports only an error raised by this call.
        Exc = ""
        mFormState = FormState
        mIdOutcome = IdOutcome
        mGridRow = GridRow
        Me.Text = "Ένταλμα πληρωμής (επεξεργασία)"
        ' Must come before the loading below, because ClearFields sets mIdBill to 0, sets Supplier
        ' to Nothing and turns btnAddToTemp back on.
        ClearFields()    'Clear all fields
        Try
            lblAmountHint.Text = ""
            ' Turned off after ClearFields has turned it on, so an outcome being edited cannot be
            ' added to the draft list.
            btnAddToTemp.Enabled = False
            AmountPaidForBill = 0
            BillAmount = 0
            AmountToPayForBill = 0
            LoadedOutcomeAmount = 0
            'Lookup Dataset filling (Include database select queries here)
            cmdTXT.CommandText = "SELECT * FROM tblOutcomes WHERE idOutcome=" & mIdOutcome
            ' adGen keeps cmdTXT as its select command, so each later Fill below runs whatever
            ' text cmdTXT holds at that moment.
            adGen.SelectCommand = cmdTXT
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "outcome")
            ' If no outcome has this id, Rows(0) throws; the Catch stores the message and the form
            ' keeps the cleared values.
            rowOutcome = dsGen.Tables("outcome").Rows(0)
            ' The payable amount is Amount minus tax, the three MTPY parts and the employee IKA
            ' share; the employer IKA amount is not deducted. For example, 1000 - (40 + 30 + 5 + 2
            ' + 10) = 913.
            LoadedOutcomeAmount = CDec(rowOutcome("Amount") - (rowOutcome("TaxAmount") + rowOutcome("MTPYAmount") + rowOutcome("MTPYStampAmount") + rowOutcome("MTPYOGAAmount") + rowOutcome("IKAEmployeeAmount")))
            lblPayable.Text = LoadedOutcomeAmount.ToString("C")
            ' Tag keeps the raw decimal and Text the currency string, so other code can read the
            ' number without parsing the label.
            lblPayable.Tag = LoadedOutcomeAmount
            mIdBill = CLng(rowOutcome("idBill"))
            ' An idBill above zero means the outcome pays a bill, so the bill's totals are loaded
            ' and the invoice fields are locked.
            If mIdBill > 0 Then
                'The APD is a bill paying APD, load bill amount and payment history
                cmdTXT.CommandText = "SELECT idOutcome,Amount,DateOutcome FROM tblOutcomes WHERE idBill=" & mIdBill
                'Fill Dataset
                adGen.Fill(dsGen, "billhist")
                'Populate bill history datatable
                BillHistory = dsGen.Tables("billhist")
                'Adjust History button visibility
                If BillHistory.Rows.Count > 0 Then
                    ' The loaded outcome carries this idBill itself, so its own row is part of
                    ' this history.
                    btnBillHistory.Visible = True
                Else
                    btnBillHistory.Visible = False    'Payment history does not exist for the selected bill
                End If
                'Bill's outcome amount total
                cmdTXT.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & mIdBill
                ' The sum includes the loaded outcome's own Amount, because it shares the idBill.
                AmountPaidForBill = CDec(cmdTXT.ExecuteScalar)
                'Bills's amount
                cmdTXT.CommandText = "SELECT Amount FROM tblBills WHERE idBill=" & mIdBill
                BillAmount = CDec(cmdTXT.ExecuteScalar)
                ' Amount still owed on the bill, for example 1500 - 1000 = 500.
                AmountToPayForBill = BillAmount - AmountPaidForBill
                ' Replaced by the numbered title set further down once the load succeeds.
                Me.Text = "Ένταλμα πληρωμής (επεξεργασία - για εξόφληση παραστατικού από το πρόχειρο παραστατικών)"
                'Disable invoice data fields
                txtFPA.Enabled = False
                txtReceipt.Enabled = False
                cboInvoiceType.Enabled = False
                DateBill.Enabled = False
                btnSuppliers.Enabled = False
                txtMTPYPercent.Enabled = False
                txtIKAEmployerPercent.Enabled = False
                txtIKAEmployeePercent.Enabled = False
            Else
                'APD doesn't refear to a bill, enable all data fields
                txtFPA.Enabled = True
                txtReceipt.Enabled = True
                txtMTPYPercent.Enabled = True
                txtIKAEmployerPercent.Enabled = True
                txtIKAEmployeePercent.Enabled = True
                cboInvoiceType.Enabled = True
                DateBill.Enabled = True
                btnSuppliers.Enabled = True
            End If

            ' Reads the supplier together with its category title through a subquery on the
            ' category lookup.
            cmdTXT.CommandText = "SELECT Title,AFM,DOY,Address,(SELECT Title FROM LookupSupplierCategories WHERE ID=LS.idCategory) AS Category FROM LookupSuppliers AS LS WHERE idSupplier=" & rowOutcome("idSupplier")
            adGen.Fill(dsGen, "supplier")
            ' Throws if the supplier row is missing; the Catch handles it like any other load
            ' error.
            rowSupp = dsGen.Tables("supplier").Rows(0)
            'load the selected budget code combobox
            'If DB's Code CumulatteTo is NEITHER 'Α' NOR 'Γ' use normal code selection. Else search the tblCodes for the normal code id and select it's respective ID from Combobox

            If tblCodes.Select("idDrawingBudget=" & rowOutcome("idDrawingBudget"))(0)("CumulateTo") = 0 Then
                SelectComboItem(cboBudgetCodes, rowOutcome("idDrawingBudget"))
            Else
                SelectComboItem(cboBudgetCodes, tblCodes.Select("idDrawingBudget=" & rowOutcome("idDrawingBudget"))(0)("CumulateTo"))
                SelectComboItem(cboChild, rowOutcome("idDrawingBudget"))
            End If

            'load the selected outcome type combobox
            SelectComboItem(cboOutcomeType, rowOutcome("idOutcomeType"))
            'Supplier collection
            Supplier = New ListViewItem
            ' Tag holds the supplier id, and the sub-items follow the order Category, Title, AFM,
            ' DOY, Address.
            Supplier.Tag = rowOutcome("idSupplier")
            ' Prefixing "" turns a DBNull field into an empty string before it goes into the list
            ' item.
            Supplier.Text = "" & rowSupp("Category")
            Supplier.SubItems.Add("" & rowSupp("Title"))
            Supplier.SubItems.Add("" & rowSupp("AFM"))
            Supplier.SubItems.Add("" & rowSupp("DOY"))
            Supplier.SubItems.Add("" & rowSupp("Address"))
            lblSupplier.Text = rowSupp("Category") & ": " & rowSupp("Title") & ", Α.Φ.Μ.: " & rowSupp("AFM") & ", Δ.Ο.Υ.: " & rowSupp("DOY")
            'load the selected invoice type combobox
            SelectComboItem(cboInvoiceType, rowOutcome("idInvoiceType"))
            chkToSupCustReport.Checked = rowOutcome("ToCustSup")
            txtReceipt.Text = rowOutcome("Receipt")
            txtAmount.Text = rowOutcome("Amount")
            txtFPA.Text = rowOutcome("FPA")
            txtComments.Text = rowOutcome("Comments")
            ' Percentages are stored as whole numbers, so they are divided by 100 for the "P"
            ' format: 20 becomes 0.20 and shows as 20%.
            txtTaxPercent.Text = CDec(rowOutcome("TaxPercent") / 100).ToString("P")
            txtTaxComments.Text = rowOutcome("TaxComments")
            lblTaxAmount.Text = CDec(rowOutcome("TaxAmount")).ToString("C")
            txtMTPYPercent.Text = CDec(rowOutcome("MTPYPercent") / 100).ToString("P")
            txtIKAEmployerPercent.Text = CDec(rowOutcome("IKAEmployerPercent") / 100).ToString("P")
            txtIKAEmployeePercent.Text = CDec(rowOutcome("IKAEmployeePercent") / 100).ToString("P")
            ' A single label shows the sum of the three MTPY parts that were subtracted in the
            ' payable amount above.
            lblMTPYAmount.Text = CDec(rowOutcome("MTPYAmount") + rowOutcome("MTPYStampAmount") + rowOutcome("MTPYOGAAmount")).ToString("C")
            lblIKAEmployerAmount.Text = CDec(rowOutcome("IKAEmployerAmount")).ToString("C")
            lblIKAEmployeeAmount.Text = CDec(rowOutcome("IKAEmployeeAmount")).ToString("C")
            DateOutcome.Value = CDate(rowOutcome("DateOutcome"))
            ' A null bill date is shown as today's date, and the control is left unchecked to show
            ' that no bill date exists.
            If rowOutcome("DateBill") Is System.DBNull.Value Then
                'Use Current Date in case of null date
                DateBill.Value = CDate(Date.Now.ToString(FormatDateSimple))
                DateBill.Checked = False
            Else
                DateBill.Value = CDate(rowOutcome("DateBill"))
                DateBill.Checked = True
            End If
            ShowEuro(txtAmount)
            ShowEuro(txtFPA)
            'Show if APD refears to a bid dated APD or not
            If mIdBill > 0 Then
                Me.Text = "Ένταλμα πληρωμής (επεξεργασία) | No: " & mIdOutcome & " (για εξόφληση παραστατικού από το πρόχειρο παραστατικών)"
            Else
                Me.Text = "Ένταλμα πληρωμής (επεξεργασία) | No: " & mIdOutcome
            End If
            ' A cancelled outcome gets the maroon marker label, and the main form's save button is
            ' turned off so it cannot be saved.
            If CBool(rowOutcome("isCancelled")) Then
                lblCancelled.BackColor = Color.Maroon
                lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
            Else
                lblCancelled.BackColor = Color.Gainsboro
                lblCancelled.Text = ""
            End If
            fMain.btnSave.Enabled = Not rowOutcome("isCancelled")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closed here on both success and failure, because every method in this form opens the
            ' same shared connection.
            Conn.Close()
        End Try
        ' Reporting waits until the connection is closed, so the message box never holds it open.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Puts the form in create mode by resetting the ids, bill amounts and history, dropping the
    ''' grid selection and clearing the controls.
    ''' </summary>
    Public Sub CreateNew()
        '--------------------------------------------------------------------
        'PURPOSE: Clear form for new data entry
        'PARAMS:    Nothing
        'RETURNS:   Nothing
        'MODIFIES: Form Controls
        '--------------------------------------------------------------------
        If IsInserting Then Exit Sub
        ' Exits earlier without changing anything while IsInserting is set.
        mFormState = FormStates.CreateNew
        Me.Text = "Ένταλμα πληρωμής (νέα καταχώρηση)"
        lblAmountHint.Text = ""
        lblForecastRest.Text = ""
        ' An mIdOutcome of 0 marks a record that is not yet stored.
        mIdOutcome = 0
        mIdBill = 0
        BillAmount = 0
        AmountPaidForBill = 0
        LoadedOutcomeAmount = 0
        cboInvoiceType.Enabled = True
        btnBillHistory.Visible = False
        BillHistory = Nothing
        'Clear grid selection
        For Each Line As DataGridViewRow In grdInvoices.Rows
            Line.Selected = False
        Next
        SelRow = Nothing    'Release underlying grid selected row object
        mGridRow = Nothing  'Release underlying grid datasource row object
        ' ClearFields also resets mIdBill and Supplier, and refreshes the draft summary.
        ClearFields()
        DateOutcome.Focus()
    End Sub

    '***********************************
    'Form Data filling routine
    '***********************************
    Private Sub GetLookupData()
        ' The @idBudget parameter is declared here; its value is set from the current budget once
        ' inside the Try.
        Dim param As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing
        Dim MTPYPercent, IKAEmployerPercent, IKAEmployeePercent, TaxPercent As Decimal
        Exc = ""
        Dim DraftTaxes As clsTaxCalculator = Nothing

        Try
            ClearDataset()
            ' A single calculator is created once and refilled for each draft row below.
            DraftTaxes = New clsTaxCalculator(0, 0, 0, 0, 0, 0)
            APDTypeTitle = ""
            param.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(param)
            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The stored procedure returns four result sets, and they are named by position, so
            ' their order has to match codes, invoice types, outcome types and cumulators.
            adGen.Fill(dsGen)
            dsGen.Tables.Item(0).TableName = "codes"
            dsGen.Tables.Item(1).TableName = "invoicetypes"
            dsGen.Tables.Item(2).TableName = "outcometypes"
            dsGen.Tables.Item(3).TableName = "cums"
            tblOutcomeTypes = dsGen.Tables("outcometypes")
            tblInvoiceTypes = dsGen.Tables("invoicetypes")
            tblCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")
            ' Removes @idBudget so the next use of cmdSP starts with no parameters.
            cmdSP.Parameters.Clear()
            'Populate Previous/Next date vars
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
                PrevDate = cmdTXT.ExecuteScalar
                NextDate = Nothing
            Else
                'Get Previous and Next date values unto form
                cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes WHERE idOutcome<" & mIdOutcome & " ORDER BY idOutcome ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateOutcome) FROM tblOutcomes WHERE idOutcome>" & mIdOutcome & " ORDER BY idOutcome DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If

            'Get Oucomes temporary datasource
            cmdSP.Parameters.Clear()
            adGen.SelectCommand = cmdSP
            cmdSP.CommandText = "usp_GetOutcomesTemp"
            ' Loads the draft outcomes, whose computed columns are filled in the loop below.
            adGen.Fill(dsGen, "temp")
            OutcomesTemp = dsGen.Tables("temp")
            ' Draft rows are numbered from 1 in the order they are read, and the number overwrites
            ' idOutcome. Three rows get the ids 1, 2 and 3.
            TempOutcomeID = 0
            'Bind Outcome and Deduction values to Temp Datasource 
            For Each row In OutcomesTemp.Rows
                'Set Taxcalculator object values
                MTPYPercent = CDec(row("MTPYPercent"))
                IKAEmployerPercent = CDec(row("IKAEmployerPercent"))
                IKAEmployeePercent = CDec(row("IKAEmployeePercent"))
                TaxPercent = CDec(row("TaxPercent"))
                DraftTaxes.SetValues(CDec(row("Amount")), CDec(row("FPA")), TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
                'Calculate values
                DraftTaxes.CalculateTaxes()
                'Populate Oucome and Deduction values to temp grid datasource
                row("OutcomeAmount") = row("Amount") - (DraftTaxes.TaxAmount + DraftTaxes.MTPYTotal + DraftTaxes.IKAEmployeeAmount)
                row("Deductions") = DraftTaxes.MTPYTotal + DraftTaxes.IKAEmployeeAmount
                TempOutcomeID += 1
                row("idOutcome") = TempOutcomeID
            Next
            'Get APD invoice type title
            cmdTXT.CommandText = "SELECT TOP 1 Title FROM LookupInvoiceTypes WHERE isForAPD=1"
            ' A DBNull result becomes an empty title, and anything else is trimmed.
            APDTypeTitle = cmdTXT.ExecuteScalar
            If APDTypeTitle Is DBNull.Value Then
                APDTypeTitle = ""
            Else
                APDTypeTitle = Trim(APDTypeTitle)
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Cleared again here so that a failure part-way through never leaves @idBudget
            ' attached to cmdSP.
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Puts every entry control back to its empty or default state and sets the date pickers. Both
    ''' LoadOutcome and CreateNew rely on it before they set their own values.
    ''' </summary>
    Private Sub ClearFields()
        SelRow = Nothing    'Release the care of Selected Row Object
        ButtonStates()
        grdInvoices.ClearSelection()
        btnAddToTemp.Enabled = True
        txtAmount.Text = 0D.ToString("0.00")
        txtReceipt.Text = ""
        txtFPA.Text = 0D.ToString("0.00")
        cboChild.Items.Clear()
        ' SelectedIndex 0 requires each combo to hold at least one item; UpdateOutcomeType keeps a
        ' blank item at index 0.
        cboBudgetCodes.SelectedIndex = 0
        cboInvoiceType.SelectedIndex = 0
        cboOutcomeType.SelectedIndex = 0
        cboBudgetCodes.Text = ""
        cboInvoiceType.Text = ""
        cboOutcomeType.Text = ""
        lblTaxAmount.Text = 0D.ToString("C")
        lblMTPYAmount.Text = 0D.ToString("C")
        lblIKAEmployerAmount.Text = 0D.ToString("C")
        lblIKAEmployeeAmount.Text = 0D.ToString("C")
        btnAddToTemp.Text = "Προσθήκη στο πρόχειρο"
        lblSupplier.Text = ""
        txtComments.Text = ""
        txtTaxComments.Text = ""
        lblAmountHint.Text = ""
        DateBill.Value = CDate(Date.Now.ToString(FormatDateSimple))
        lblPayable.Text = 0D.ToString("C")
        txtTaxPercent.Text = 0D.ToString("P")
        txtMTPYPercent.Text = 0D.ToString("P")
        txtIKAEmployerPercent.Text = 0D.ToString("P")
        txtIKAEmployeePercent.Text = 0D.ToString("P")
        lblCancelled.BackColor = Color.Gainsboro
        lblCancelled.Text = ""
        lblCancelled.Tag = False
        ' The outcome-type and child-code combos start disabled, and nothing in this method
        ' enables them.
        cboOutcomeType.Enabled = False
        cboChild.Enabled = False
        DateBill.Enabled = True
        txtFPA.Enabled = True
        txtReceipt.Enabled = True
        cboInvoiceType.Enabled = True
        btnSuppliers.Enabled = True
        txtTaxPercent.Enabled = True
        txtTaxComments.Enabled = True
        chkToSupCustReport.Checked = True
        ' Resetting mIdBill here is what forces LoadOutcome to read it again after calling this
        ' method.
        mIdBill = 0
        AmountOfInsertedBill = 0
        Supplier = Nothing
        ' When chkPersistDate is checked, the dates entered for the last entry are kept for the
        ' next one.
        If Not chkPersistDate.Checked Then
            ' Outside the budget year the dates default to 31 December of that year, built as the
            ' text "31/12/" plus the year. For budget year Y, that is "31/12/Y".
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateOutcome.Value = ("31/12/" & Organization.Budget.BudgetYear)
                DateBill.Value = ("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateOutcome.Value = Date.Now
                DateBill.Value = Date.Now
            End If
        End If
        ' The bill date always starts unchecked, whatever value it holds.
        DateBill.Checked = False
        ShowTempSumary()
        DateOutcome.Focus()
    End Sub

    ''' <summary>
    ''' Renames an outcome type in tblOutcomeTypes and rebuilds cboOutcomeType from that table,
    ''' keeping the current selection by position.
    ''' </summary>
    Public Sub UpdateOutcomeType(ByVal ItemID As Integer, ByVal ItemText As String)
        Dim item As cComboItem = Nothing
        Dim Datarows() As DataRow = Nothing
        Dim row As DataRow = Nothing
        Dim i As Integer = 0
        Exc = ""
        Try
            'Parse combo items collection and dispose unknown id
            For Each OutcomeTypeItem As cComboItem In cboOutcomeType.Items
                If OutcomeTypeItem.ID = ItemID Then
                    item = OutcomeTypeItem
                    Exit For
                End If
            Next
            If item Is Nothing Then Exit Sub
            ' The index is saved before the items are cleared, so the same position can be
            ' selected again after the rebuild.
            i = cboOutcomeType.SelectedIndex
            Datarows = tblOutcomeTypes.Select("ID=" & ItemID)
            If Datarows.Length <= 0 Then Exit Sub
            Datarows(0)("Title") = ItemText
            ' The list is rebuilt only while a real budget code (ID above 0) is selected, because
            ' the items are filtered by that code.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
                cboOutcomeType.Items.Clear()
                ' The blank item at index 0 keeps SelectedIndex 0 valid for ClearFields.
                cboOutcomeType.Items.Add(New cComboItem("", 0))
                For Each row In tblOutcomeTypes.Select("idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID)
                    item = New cComboItem(row)
                    cboOutcomeType.Items.Add(item)
                Next
                ' Restoring by index picks the same entry only if the rebuilt list has the same
                ' order as before.
                cboOutcomeType.SelectedIndex = i
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Counts the outcome types with exactly this title under the selected budget code and returns
    ''' True if any exist. After an error the message is shown and False is returned.
    ''' </summary>
    Public Function OutcomeTypeExists(ByVal Title As String) As Boolean
        Dim Exists As Integer = 0
        Dim bln As Boolean = False
        Exc = ""
        Try
            cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupOutcomeTypes WHERE idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID & " AND Title = @Title"
            ' The title is passed as a parameter and not concatenated into the SQL text.
            cmdTXT.Parameters.AddWithValue("@Title", Title)
            Conn.Open()
            Exists = cmdTXT.ExecuteScalar
            bln = Exists > 0
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The shared cmdTXT would otherwise keep @Title for the next query that uses it.
            cmdTXT.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
        Return bln
    End Function

#End Region

End Class
