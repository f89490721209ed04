' Validates a payment voucher, asks the user to confirm it and writes it to the VistaDB database
' through a create or update stored procedure. Taxes are computed by clsTaxCalculator from the
' typed amounts and percentages, and every value is rounded to two decimals before it is bound to
' the shared cmdSP command. After a successful write, Save removes the matching draft row, logs
' the action, and sets the linked bill's paid and locked flags from the total of its outcomes. It
' then lowers the cached remainder on the charged combo item and reloads the form for a new
' voucher or for the edited one. The remaining handlers drive the draft grid (OutcomesTemp), the
' supplier label and the budget-code cascade, sharing SelRow, mFormState, mIdBill and mIdOutcome
' with Save.
Imports System.Data.SqlClient
Imports VistaDB
Imports VistaDB.Provider
Imports Ionic.Zip
Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    Public Sub Save()
        ' While IsInserting is set, Save returns at once and changes nothing.
        If IsInserting Then
            Exit Sub
        End If
        Dim IdOutcome As Long = 0
        Dim OutcomeAmount As Decimal = 0
        Dim OutcomeTax As Decimal = 0
        Dim BudgetRest As Decimal = 0
        Dim PayableAmount As Decimal = 0
        Dim DrawingBudgetOutcomes As Integer = 0
        Dim OutcomesNum As Integer = 0
        Dim BillsNum As Integer = 0
        Dim drAM() As DataRow = Nothing
        ' Moving focus away from the control being edited makes WinForms run its leave and
        ' validation handling, so the values read below are the committed ones.
        DateOutcome.Focus()
        ' Exc is shared error text; emptying it means the Exc.Length checks below only see
        ' failures from this call.
        Exc = ""
        Try
            If Not FieldsValid() Then Exit Sub
            ' When cboChild is enabled, the available remainder comes from the selected child item
            ' rather than from the top-level budget code.
            If cboChild.Enabled Then
                BudgetRest = CType(cboChild.SelectedItem, cComboItem).Amount
            Else
                BudgetRest = CType(cboBudgetCodes.SelectedItem, cComboItem).Amount
            End If
            ' Any failed validation cast or conversion in this block lands in the Catch and is
            ' reported below, without any confirmation prompt or database work.
            PayableAmount = CDec(Me.lblPayable.Tag)
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else

            If mFormState = FormStates.CreateNew Then
                ' New voucher: the payable amount is compared with the remainder directly, e.g. a
                ' remainder of 1000 and payable 1200 shows the overrun warning, while payable 900
                ' shows the plain confirmation.
                If PayableAmount > BudgetRest Then
                    If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbNewLine & vbNewLine & "ΠΡΟΣΟΧΗ!" & vbNewLine & "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbNewLine & vbNewLine & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                Else
                    If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα πληρωμής." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                End If
            Else
                ' Editing: the voucher's loaded amount is added back before comparing, e.g. a
                ' remainder of 100, a loaded amount of 500 and payable 550 give 50, which is not
                ' negative, so only the plain confirmation appears.
                If (BudgetRest + LoadedOutcomeAmount - PayableAmount) < 0 Then
                    If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος πληρωμής." & vbNewLine & vbNewLine & "ΠΡΟΣΟΧΗ!" & vbNewLine & "Με την καταχώρηση του εντάλματος θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου." & vbNewLine & vbNewLine & "Θέλετε οποσδήποτε να πραγματοποιηθεί η τροποποίηση;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                Else
                    If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος πληρωμής." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                End If
            End If

            ' A zero amount needs its own confirmation; answering No leaves before any parameter
            ' is built or the connection is opened.
            If CDec(Trim(Me.txtAmount.Text)) = 0 Then
                If MsgBox("ΠΡΟΣΟΧΗ!" & vbNewLine & "Το ποσό του εντάλματος είναι μηδενικό." & vbNewLine & "Θέλετε οποσδήποτε να το καταχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            End If

            ' The create and update procedures receive the same parameter set, except that only
            ' the update call also gets @idOutcome.
            Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
            Dim prmIdOutcome As New VistaDBParameter("@idOutcome", VistaDBType.BigInt, 8, 1)
            Dim prmIdBill As New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)
            Dim prmOutcomeType As New VistaDBParameter("@OutcomeType", VistaDBType.VarChar, 100, 1)
            Dim prmIdDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
            Dim prmIdSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
            Dim prmInvoiceType As New VistaDBParameter("@InvoiceType", VistaDBType.VarChar, 100, 1)
            Dim prmReceipt As New VistaDBParameter("@Receipt", VistaDBType.VarChar, 20, 1)
            Dim prmAmount As New VistaDBParameter("@Amount", VistaDBType.Money)
            Dim prmFPA As New VistaDBParameter("@FPA", VistaDBType.Money)
            Dim prmIdUser As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
            Dim prmAmountText As New VistaDBParameter("@AmountText", VistaDBType.VarChar, 150, 1)
            Dim prmOutcomeDate As New VistaDBParameter("@DateOutcome", VistaDBType.DateTime)
            Dim prmBillDate As New VistaDBParameter("@DateBill", VistaDBType.DateTime)
            Dim prmComments As New VistaDBParameter("@Comments", VistaDBType.VarChar, 150, 1)
            Dim prmTaxPercent As New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
            Dim prmTaxAmount As New VistaDBParameter("@TaxAmount", VistaDBType.Money)
            Dim prmTaxComments As New VistaDBParameter("@TaxComments", VistaDBType.VarChar, 150, 1)
            Dim prmTaxPurpose As New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1)

            Dim prmMTPYPercent As New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal)
            Dim prmMTPYStampPercent As New VistaDBParameter("@MTPYStampPercent", VistaDBType.Decimal)
            Dim prmMTPYOGAPercent As New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Decimal)
            Dim prmIKAEmployerPercent As New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal)
            Dim prmIKAEmployeePercent As New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal)
            Dim prmMTPYAmount As New VistaDBParameter("@MTPYAmount", VistaDBType.Money)
            Dim prmMTPYStampAmount As New VistaDBParameter("@MTPYStampAmount", VistaDBType.Money)
            Dim prmMTPYOGAAmount As New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Money)
            Dim prmIKAEmployerAmount As New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Money)
            Dim prmIKAEmployeeAmount As New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Money)
            Dim prmToCustSup As New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)

            Dim TaxType As TaxTypes = TaxTypes.Regular
            Dim MTPYPercent As Decimal = 0
            Dim IKAEmployerPercent As Decimal = 0
            Dim IKAEmployeePercent As Decimal = 0
            Dim TaxCalc As clsTaxCalculator = Nothing
            Dim TaxPercent As Decimal = 0

            Try
                DateOutcome.Focus()
                ' Currency and percent signs are stripped before conversion; an empty tax box
                ' leaves OutcomeTax at 0.
                OutcomeAmount = CDec(Trim(txtAmount.Text.Replace("€", "")))
                If Trim(txtFPA.Text).Length > 0 Then
                    OutcomeTax = CDec(Trim(txtFPA.Text.Replace("€", "")))
                End If
                TaxPercent = CDec(Trim(txtTaxPercent.Text.Replace("%", "")))
                MTPYPercent = CDec(Trim(txtMTPYPercent.Text.Replace("%", "")))
                IKAEmployerPercent = CDec(Trim(txtIKAEmployerPercent.Text.Replace("%", "")))
                IKAEmployeePercent = CDec(Trim(txtIKAEmployeePercent.Text.Replace("%", "")))
                ' The percentage rounded to two decimals is looked up in TaxPercents, and the same
                ' index in TaxPurposes gives the tax type, e.g. 24 becomes 24.00 and matches an
                ' entry of 24. With no match the type stays Regular.
                For i = 0 To TaxPercents.Length - 1
                    If TaxPercents(i) = CDec(TaxPercent.ToString("0.00")) Then
                        TaxType = TaxPurposes(i) : Exit For
                    End If
                Next
                ' For a voucher on an existing bill with no payment history yet, the calculator
                ' works from the bill's inserted amount. Later vouchers on that bill, and vouchers
                ' without a bill, use the typed amount.
                If mIdBill > 0 And AmountOfInsertedBill > 0 Then
                    'CASE: the outcome has been created for an existing bill
                    If Me.BillHistory.Rows.Count = 0 Then
                        TaxCalc = New clsTaxCalculator(Me.AmountOfInsertedBill, OutcomeTax, TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
                    Else
                        TaxCalc = New clsTaxCalculator(OutcomeAmount, OutcomeTax, TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
                    End If
                Else
                    TaxCalc = New clsTaxCalculator(OutcomeAmount, OutcomeTax, TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
                End If
                ' CalculateTaxes must run before TaxAmount, the MTPY and IKA amounts and Payable
                ' are read below.
                TaxCalc.CalculateTaxes()
                prmIdBudget.Value = myMod.Organization.Budget.IdBudget
                prmIdOutcome.Value = mIdOutcome
                prmOutcomeType.Value = Trim(cboOutcomeType.Text)
                ' Under a cumulator code the money is charged to the selected child, so its ID is
                ' sent as the drawing budget.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    prmIdDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
                Else
                    prmIdDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                End If
                ' Supplier.Tag holds the supplier's id; SetSupplierAsUsed later reads the same
                ' value through CInt.
                prmIdSupplier.Value = Me.Supplier.Tag
                prmInvoiceType.Value = Trim(cboInvoiceType.Text)
                prmReceipt.Value = GreekCharToASCII(Trim(txtReceipt.Text))
                ' Each value is formatted with "0.00" and converted back, which rounds it to two
                ' decimals, e.g. 12.346 becomes 12.35.
                prmAmount.Value = CDec(CDec(Me.txtAmount.Text).ToString("0.00"))
                prmFPA.Value = CDec(OutcomeTax.ToString("0.00"))
                prmTaxPurpose.Value = TaxType
                prmTaxPercent.Value = CDec(TaxPercent.ToString("0.00"))
                prmTaxAmount.Value = CDec(TaxCalc.TaxAmount.ToString("0.00"))
                prmMTPYPercent.Value = CDec(MTPYPercent.ToString("0.00"))
                prmMTPYStampPercent.Value = CDec(TaxCalc.MTPYStampPercent.ToString("0.00"))
                prmMTPYOGAPercent.Value = CDec(TaxCalc.MTPYOGAPercent.ToString("0.00"))
                prmIKAEmployerPercent.Value = CDec(IKAEmployerPercent.ToString("0.00"))
                prmIKAEmployeePercent.Value = CDec(IKAEmployeePercent.ToString("0.00"))
                prmMTPYAmount.Value = CDec(TaxCalc.MTPYAmount.ToString("0.00"))
                prmMTPYStampAmount.Value = CDec(TaxCalc.MTPYStampAmount.ToString("0.00"))
                prmMTPYOGAAmount.Value = CDec(TaxCalc.MTPYOGAAmount.ToString("0.00"))
                prmIKAEmployerAmount.Value = CDec(TaxCalc.IKAEmployerAmount.ToString("0.00"))
                prmIKAEmployeeAmount.Value = CDec(TaxCalc.IKAEmployeeAmount.ToString("0.00"))
                ' The checkbox state is passed through ToByte to fill the Bit parameter.
                prmToCustSup.Value = ToByte(Me.chkToSupCustReport.Checked)
                prmTaxComments.Value = Trim(txtTaxComments.Text)
                prmIdUser.Value = myMod.LoggedUser.IdUser
                ' The amount in words is generated from the calculator's Payable result, not from
                ' the gross amount.
                prmAmountText.Value = TXT.LongToEuroFullText(TaxCalc.Payable, EuroTextFormats.FirstPerson)
                prmComments.Value = Trim(txtComments.Text)
                prmOutcomeDate.Value = Me.DateOutcome.Value
                ' An unchecked bill date is stored as NULL rather than as the picker's current
                ' value.
                If Me.DateBill.Checked Then prmBillDate.Value = Me.DateBill.Value Else prmBillDate.Value = DBNull.Value
                prmIdBill.Value = mIdBill
                ' The parameters go into the shared cmdSP collection; the Finally clears it so the
                ' next Save does not add the same names a second time.
                If mFormState = FormStates.CreateNew Then
                    'SP for creating new expend voucher
                    cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {prmIdBudget, prmIdBill, prmOutcomeType, prmIdDrawingBudget, prmIdSupplier, prmInvoiceType, prmReceipt, prmAmount, prmFPA, prmIdUser, prmAmountText, prmOutcomeDate, prmBillDate, prmComments, prmTaxPurpose, prmTaxPercent, prmTaxAmount, prmTaxComments, prmMTPYPercent, prmMTPYStampPercent, prmMTPYOGAPercent, prmIKAEmployerPercent, prmIKAEmployeePercent, prmMTPYAmount, prmMTPYStampAmount, prmMTPYOGAAmount, prmIKAEmployerAmount, prmIKAEmployeeAmount, prmToCustSup})
                    cmdSP.CommandText = "usp_CreateOutcomeInvoice"
                Else
                    'SP for updating existing outcome
                    cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {prmIdBudget, prmIdBill, prmIdOutcome, prmOutcomeType, prmIdDrawingBudget, prmIdSupplier, prmInvoiceType, prmReceipt, prmAmount, prmFPA, prmIdUser, prmAmountText, prmOutcomeDate, prmBillDate, prmComments, prmTaxPurpose, prmTaxPercent, prmTaxAmount, prmTaxComments, prmMTPYPercent, prmMTPYStampPercent, prmMTPYOGAPercent, prmIKAEmployerPercent, prmIKAEmployeePercent, prmMTPYAmount, prmMTPYStampAmount, prmMTPYOGAAmount, prmIKAEmployerAmount, prmIKAEmployeeAmount, prmToCustSup})
                    cmdSP.CommandText = "usp_UpdateOutcomeInvoice"
                End If


                ' From here on, every way out of the Try, including exceptions and the early exit
                ' below, passes through Finally, which closes the connection.
                Conn.Open()

                ' A new voucher only gets the latest existing date as PrevDate. An edited one gets
                ' the latest date among lower ids as PrevDate and the earliest date among higher
                ' ids as NextDate.
                If mFormState = FormStates.CreateNew Then
                    cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
                    PrevDate = cmdTXT.ExecuteScalar()
                    NextDate = Nothing
                Else
                    cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes WHERE idOutcome<" & mIdOutcome & " ORDER BY idOutcome ASC"
                    PrevDate = cmdTXT.ExecuteScalar()
                    cmdTXT.CommandText = "SELECT MIN(DateOutcome) FROM tblOutcomes WHERE idOutcome>" & mIdOutcome & " ORDER BY idOutcome DESC"
                    NextDate = cmdTXT.ExecuteScalar()
                End If

                ' Validation runs again now that PrevDate and NextDate hold values read from the
                ' database.
                If Not FieldsValid() Then Exit Sub
                ' The procedure's scalar result is the voucher id; a result of zero or less counts
                ' as failure and is reported as an unspecified error at the end.
                IdOutcome = cmdSP.ExecuteScalar
                If IdOutcome > 0 Then
                    'Remove from temp
                    If Me.SelRow IsNot Nothing AndAlso OutcomesTemp.Select("idOutcome=" & SelRow.Cells("idOutcome").Value).Length > 0 Then
                        drAM = OutcomesTemp.Select("idOutcome=" & SelRow.Cells("idOutcome").Value)
                        OutcomesTemp.Rows.Remove(drAM(0))
                    End If
                    If mFormState = FormStates.CreateNew Then
                        ' The log entry records the returned id, the voucher date and the gross
                        ' amount in currency format.
                        LogUserAction(UserActions.CreateNewOutcome, "ΕΝΤΑΛΜΑ " & IdOutcome & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & OutcomeAmount.ToString("C"), False)
                    Else
                        LogUserAction(UserActions.EditOutcome, "ΕΝΤΑΛΜΑ " & IdOutcome & ", " & DateOutcome.Value.ToString(FormatDateSimple) & ", " & OutcomeAmount.ToString("C"), False)
                    End If
                End If

                'Calculate amount paid for related bill and set this bill as paid if it is so
                If (mIdBill > 0 And IdOutcome > 0) Then
                    ' The sum includes the voucher just saved. For example, a bill of 300 with
                    ' outcomes of 100 and 200 leaves 0 and is marked paid, while outcomes
                    ' totalling 200 leave 100 and keep it unpaid. Both cases lock the bill.
                    cmdTXT.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & mIdBill
                    AmountPaidForBill = cmdTXT.ExecuteScalar
                    AmountToPayForBill = Me.BillAmount - Me.AmountPaidForBill
                    If Me.AmountToPayForBill = 0 Then
                        cmdTXT.CommandText = "UPDATE tblBills SET isPaid=1,isLocked=1 WHERE idBill=" & mIdBill
                        cmdTXT.ExecuteScalar()
                    Else
                        cmdTXT.CommandText = "UPDATE tblBills SET isPaid=0,isLocked=1 WHERE idBill=" & mIdBill
                        cmdTXT.ExecuteScalar()
                    End If
                End If

                ' Only the cached remainder on the charged code's combo item (the sub-chapter's under
                ' a cumulator) changes here; this writes nothing to the database.
                If CType(Me.cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    ' The amount subtracted is the gross OutcomeAmount rounded to two decimals,
                    ' not the payable amount, e.g. a remainder of 1000 and an amount of 250.004
                    ' leaves 750.00.
                    CType(Me.cboChild.SelectedItem, cComboItem).Amount -= CDec(OutcomeAmount.ToString("0.00"))
                Else
                    CType(Me.cboBudgetCodes.SelectedItem, cComboItem).Amount -= CDec(OutcomeAmount.ToString("0.00"))
                End If
            Catch ex As Exception
                ' Any exception in the block above, including one raised after the procedure
                ' already ran, is turned into the message shown below.
                Exc = ex.Message
            Finally
                Conn.Close()
                ' Clearing the shared parameter collection here covers success, failure and the
                ' early exit alike.
                cmdSP.Parameters.Clear()
            End Try


            ' Reaching this point is a success only when no exception occurred and the procedure
            ' returned a positive id.
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            ElseIf IdOutcome > 0 Then

                'Save temp
                SaveOutcomesTemp(True)

                ' After a new voucher, the supplier and bill windows are refreshed only if they
                ' are open. Lookups and combos are then reloaded so the next voucher starts from
                ' fresh data, and CreateNew resets the form.
                If mFormState = FormStates.CreateNew Then
                    'Set supplier as used(pme)
                    If fSuppliers IsNot Nothing Then fSuppliers.SetSupplierAsUsed(CInt(Me.Supplier.Tag))
                    'Set bill as paid if this outcome was inserted '
                    If (mIdBill > 0) Then
                        If Not fBills Is Nothing Then fBills.UpdateBill(mIdBill)
                    End If
                    GetLookupData()
                    PopulateCombos()
                    CreateNew()
                Else
                    'Update mGridRow
                    If Me.mGridRow IsNot Nothing Then
                        ' After an edit, the vouchers window updates the row it passed in, and
                        ' LoadOutcome reloads the saved record into the form in Edit state.
                        If fVouchers IsNot Nothing Then fVouchers.UpdateVoucher(True, mIdOutcome, mGridRow)
                    End If
                    GetLookupData()
                    PopulateCombos()
                    LoadOutcome(FormStates.Edit, IdOutcome, mGridRow)
                End If
                ' A report window is created only when fReportView is Nothing; an existing one is
                ' left as it is.
                If MsgBox("Η καταχώρηση του εντάλματος πληρωμής ολοκληρώθηκε επιτυχώς." & vbNewLine & "Θέλετε να εκτυπωθεί τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                    If fReportView Is Nothing Then
                        fReportView = New frmReportView(IdOutcome, frmReportView.ReportTypes.Outcome)
                        fReportView.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                        fReportView.MdiParent = fMain
                        fReportView.Show()
                    End If
                End If
            Else
                ' This branch is reached when no exception occurred but the procedure returned no
                ' positive id.
                LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
                MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the picked supplier list item and builds the label from its text and sub-items 1 to
    ''' 3, so the item must carry at least four sub-items.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As System.Windows.Forms.ListViewItem)
        Me.Supplier = LST
        Me.lblSupplier.Text = Me.Supplier.Text & ": " & Me.Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Me.Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Me.Supplier.SubItems(3).Text

    End Sub

    ''' <summary>
    ''' While the persist-date box is checked, the outcome date cannot be edited.
    ''' </summary>
    Private Sub chkPersistDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DateOutcome.Enabled = Not chkPersistDate.Checked
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete needs exactly one selected draft row, while creating vouchers and exporting need
        ' at least one row in the grid.
        Me.mnuDelete.Enabled = (grdInvoices.SelectedRows.Count = 1)
        Me.mnuCreateInvoices.Enabled = (grdInvoices.Rows.Count > 0)
        Me.mnuExportToExcel.Enabled = (grdInvoices.Rows.Count > 0)
    End Sub

    Private Sub btnAddToTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToTemp.Click
        ' Adds the current form values to the draft through AddToTemp.
        AddToTemp()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Yes calls DeleteTempRow; the stored draft changes only when the draft is saved
        ' afterwards.
        If MsgBox("Πρόκειται να διαγραφεί η επιλεγμένη εγγραφή. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbNewLine & myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.Yes Then DeleteTempRow()
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        ' Saves the draft grid on request, passing False where Save passes True.
        SaveOutcomesTemp(False)
    End Sub

    Private Sub mnuEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmpty.Click
        ' Yes calls ClearTempOutcomes; as with deletion, the stored draft is only replaced when
        ' the draft is saved.
        If MsgBox("Πρόκειται να αδειάσει το πρόχειρο. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then ClearTempOutcomes()
    End Sub

    Private Sub cboChild_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChild.SelectedIndexChanged

        ' IsPopulating suppresses this cascade while the combos are being filled programmatically.
        If IsPopulating Then Exit Sub
        Dim cChild As cComboItem = Nothing
        Dim drOutcomeType As DataRow = Nothing
        Dim [cType] As cComboItem = Nothing
        ' The outcome-type list is rebuilt each time, starting from a blank item with ID 0 that
        ' stays selected.
        Me.cboOutcomeType.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        ' A child with ID 0 is the empty choice, so the remainder label is cleared and outcome
        ' types are disabled.
        If CType(cboChild.SelectedItem, cComboItem).ID > 0 Then
            cChild = CType(cboChild.SelectedItem, cComboItem)
            Me.lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboChild.SelectedItem, cComboItem).Amount.ToString("c")
            ' A positive remainder is shown in green; zero or negative is shown in red.
            If CType(cboChild.SelectedItem, cComboItem).Amount > 0 Then Me.lblForecastRest.ForeColor = Drawing.Color.DarkGreen Else Me.lblForecastRest.ForeColor = Drawing.Color.Red
            ' Only outcome types whose idDrawingBudget equals the selected child's ID are offered.
            For Each drOutcomeType In tblOutcomeTypes.Select("idDrawingBudget=" & cChild.ID)
                [cType] = New cComboItem(drOutcomeType)
                cboOutcomeType.Items.Add([cType])
            Next
            cboOutcomeType.Enabled = True
        Else
            Me.lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
        End If

    End Sub

    Private Sub mnuCreateInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateInvoices.Click
        Dim msg As String
        msg = "Έχετε επιλέξει την ενταλματοποίηση όλων των ενταλμάτων πληρωμής από το πρόχειρο. Τα εντάλματα πληρωμής θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά. Πριν την ενταλματοποίηση θα πραγματοποιηθεί έλεγχος εγκυρότητας και υπέρβασης των προβλέψεων." & vbNewLine & vbNewLine & "Προτείνουμε να δημιουργήσετε αντίγραφο ασφαλείας πριν την ενέργεια αυτή." & vbNewLine & "Θέλετε να συνεχίσετε;"
        ' Yes hands the whole draft to PrepareToCreateOutcomeInvoices; No leaves the draft
        ' untouched.
        If MsgBox(msg, MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.Yes Then PrepareToCreateOutcomeInvoices()
    End Sub

    Private Sub grdInvoices_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdInvoices.DataBindingComplete
        If IsPopulating Then Exit Sub
        ' After binding no row starts selected, so the form fields are not filled from the first
        ' draft row.
        grdInvoices.ClearSelection()
    End Sub

    Private Sub grdInvoices_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdInvoices.SelectionChanged
        If IsPopulating Then Exit Sub
        ' SelRow set here is the row Save later uses to remove the matching draft entry; losing
        ' the selection clears the fields instead.
        If grdInvoices.SelectedRows.Count > 0 Then
            SelRow = grdInvoices.SelectedRows(0)
            ShowTempData()
        Else
            ClearFields()
        End If

    End Sub

End Class
