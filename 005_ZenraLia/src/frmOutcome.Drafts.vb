' Keeps a draft list of outcome entries in the in-memory OutcomesTemp table and writes it to the
' database in the background. AddToTemp first asks TempRowExist whether an identical new entry is
' already in the draft. It then inserts a row or updates the selected one, filling in values from
' the tax calculator and the budget code lookups. PrepareToCreateOutcomeInvoices locks the form
' and starts BGW, whose DoWork saves the draft through SaveOutcomesTemp and then validates it. The
' shared Exc field carries each step's error text to the next step, so every step clears it first
' and callers read it afterwards.
Imports VistaDB
Imports VistaDB.Provider
Imports System.Windows.Forms
Imports System.ComponentModel
Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a new entry (no grid row selected) matches an existing draft row on
    ''' bill, budget code, types, texts, amounts and dates. When a row is being edited it returns
    ''' False without checking. On any error it logs, shows a message, leaves Exc set and returns
    ''' False.
    ''' </summary>
    Private Function TempRowExist() As Boolean
        Dim Result As Boolean = False
        Dim Rows() As DataRow = Nothing

        Dim tAmount As Decimal = 0
        Dim tPayable As Decimal = 0
        Dim tFPA As Decimal = 0
        Dim tTaxPercent As Decimal = 0
        Dim tTaxAmount As Decimal = 0

        Dim where As String = ""

        ' Cleared here so AddToTemp can tell a real "no duplicate" result from a failure by
        ' checking Exc afterwards.
        Exc = ""
        Try
            If SelRow Is Nothing Then
                ' The currency and percent signs are stripped so the text can convert implicitly
                ' to Decimal under the current culture. An empty amount or percent fails the
                ' conversion and lands in the Catch.
                tAmount = Trim(txtAmount.Text.Replace("€", ""))
                tTaxPercent = Trim(txtTaxPercent.Text.Replace("%", ""))
                ' An empty FPA field leaves tFPA at 0 instead of failing the conversion.
                If Trim(txtFPA.Text).Length > 0 Then
                    tFPA = Trim(txtFPA.Text.Replace("€", ""))
                End If
                ' The tax is worked out by clsTaxCalculator and rounded to cents, as AddToTemp stores
                ' it. For example, amount 124, FPA 24 and tax 20% give a tax of 20 and a payable of 104.
                Dim tCalc As New clsTaxCalculator(tAmount, tFPA, tTaxPercent, Trim(txtMTPYPercent.Text.Replace("%", "")), Trim(txtIKAEmployerPercent.Text.Replace("%", "")), Trim(txtIKAEmployeePercent.Text.Replace("%", "")))
                tCalc.CalculateTaxes()
                tTaxAmount = CDec(tCalc.TaxAmount.ToString("0.00"))
                tPayable = tAmount - tTaxAmount

                ' Builds a DataTable.Select filter whose fields match those AddToTemp writes, so a
                ' duplicate compares like with like.
                where = "idBill=" & mIdBill
                ' For a cumulator budget code, the real code is the child chosen in cboChild, the
                ' same choice AddToTemp makes when it stores the row.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    where &= " AND idDrawingBudget=" & CType(cboChild.SelectedItem, cComboItem).ID
                Else
                    where &= " AND idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                End If
                where &= " AND OutcomeType = '" & Trim(cboOutcomeType.Text).Replace("'", "''") & "'"
                where &= " AND InvoiceType = '" & Trim(cboInvoiceType.Text).Replace("'", "''") & "'"
                where &= " AND Receipt = '" & Trim(txtReceipt.Text).Replace("'", "''") & "'"
                where &= " AND Comments = '" & Trim(txtComments.Text).Replace("'", "''") & "'"
                where &= " AND TaxComments = '" & Trim(txtTaxComments.Text).Replace("'", "''") & "'"
                where &= " AND FPA = " & tFPA.ToString(System.Globalization.CultureInfo.InvariantCulture)
                where &= " AND Amount = " & tAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                where &= " AND TaxAmount = " & tTaxAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                where &= " AND DateOutcome = '" & DateOutcome.Value.ToString(FormatDateSimple) & "'"

                ' When DateBill is unchecked the bill date is left out of the filter, so rows with
                ' any bill date, or none, can match.
                If DateBill.Checked Then
                    where &= " AND DateBill = '" & DateBill.Value.ToString(FormatDateSimple) & "'"
                End If
                Rows = OutcomesTemp.Select(where)

                Result = Rows.Length > 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Adds the entered outcome to the draft, or overwrites the draft row behind the selected grid
    ''' row. The entry is dropped when an insert run is active, when field validation fails, or when
    ''' the user declines to add a duplicate.
    ''' </summary>
    Private Sub AddToTemp()
        ' IsInserting is set by PrepareToCreateOutcomeInvoices, so no draft edits happen while the
        ' background save and check run.
        If IsInserting Then Exit Sub
        If Not (FieldsValid()) Then Exit Sub
        If TempRowExist() Then
            ' The confirmation is asked only when the duplicate check itself did not fail.
            ' Answering No leaves the draft unchanged.
            If Exc.Length = 0 AndAlso
               MsgBox("Υπάρχει στο πρόχειρο ήδη μία εγγραφή με τα ίδια ακριβώς στοιχεία." & vbCrLf & _
                      "Θέλετε ωστόσο να γίνει προσθήκη στο πρόχειρο;", _
                      MsgBoxStyle.YesNo, _
                      MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim row As DataRow = Nothing
        Dim Rows() As DataRow = Nothing

        Dim tAmount As Decimal = 0
        Dim tFPA As Decimal = 0

        Dim tTaxCalculator As clsTaxCalculator = Nothing
        Dim tTaxPercent As Decimal
        Dim tMTPYPercent As Decimal
        Dim tIKAEmployerPercent As Decimal
        Dim tIKAEmployeePercent As Decimal
        Dim CumRows() As DataRow = Nothing


        DateOutcome.Focus()
        Exc = ""
        Try
            ' IsPopulating stays True while row values and the summary are rewritten.
            IsPopulating = True


            DateOutcome.Focus()

            tAmount = Trim(txtAmount.Text.Replace("€", ""))
            tTaxPercent = Trim(txtTaxPercent.Text.Replace("%", ""))
            tMTPYPercent = Trim(txtMTPYPercent.Text.Replace("%", ""))
            tIKAEmployerPercent = Trim(txtIKAEmployerPercent.Text.Replace("%", ""))
            tIKAEmployeePercent = Trim(txtIKAEmployeePercent.Text.Replace("%", ""))
            If Trim(txtFPA.Text).Length > 0 Then
                tFPA = Trim(txtFPA.Text.Replace("€", ""))
            End If

            ' Amount, FPA and the four percentages feed one calculation. Both branches below take
            ' Payable and TaxAmount from it.
            tTaxCalculator = New clsTaxCalculator(tAmount, tFPA, tTaxPercent,
                                                  tMTPYPercent, tIKAEmployerPercent, tIKAEmployeePercent)
            tTaxCalculator.CalculateTaxes()

            If SelRow Is Nothing Then
                ' TempOutcomeID is a running counter, so each new draft row gets a distinct
                ' idOutcome. The edit branch later finds the row again by that value.
                TempOutcomeID += 1
                row = OutcomesTemp.NewRow
                row("idBill") = mIdBill
                row("idOutcome") = TempOutcomeID
                If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    row("idDrawingBudget") = CType(cboChild.SelectedItem, cComboItem).ID
                Else
                    row("idDrawingBudget") = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                End If

                ' With no list item selected, the id is stored as 0 while the typed text is still
                ' kept in OutcomeType.
                If cboOutcomeType.SelectedItem Is Nothing Then
                    row("idOutcomeType") = 0
                Else
                    row("idOutcomeType") = CType(cboOutcomeType.SelectedItem, cComboItem).ID
                End If
                row("OutcomeType") = Trim(cboOutcomeType.Text)
                row("idSupplier") = Supplier.Tag

                If cboInvoiceType.SelectedItem Is Nothing Then
                    row("idInvoiceType") = 0
                Else
                    row("idInvoiceType") = CType(cboInvoiceType.SelectedItem, cComboItem).ID
                End If
                row("InvoiceType") = Trim(cboInvoiceType.Text)
                ' Each amount goes through ToString("0.00") and back through CDec, which rounds it
                ' to cents. For example, 104.456 is stored as 104.46, the same rounding
                ' TempRowExist uses when it compares amounts.
                row("OutcomeAmount") = CDec(tTaxCalculator.Payable.ToString("0.00"))
                row("Amount") = CDec(tAmount.ToString("0.00"))

                row("TaxPercent") = tTaxPercent
                row("TaxAmount") = CDec(tTaxCalculator.TaxAmount.ToString("0.00"))
                row("TaxComments") = Trim(txtTaxComments.Text)
                row("MTPYPercent") = tMTPYPercent
                row("IKAEmployerPercent") = tIKAEmployerPercent
                row("IKAEmployeePercent") = tIKAEmployeePercent

                ' Dates are kept in the draft as text in FormatDateSimple. SaveOutcomesTemp turns
                ' them back into dates with CDate.
                row("DateOutcome") = DateOutcome.Value.ToString(FormatDateSimple)
                If DateBill.Checked Then
                    row("DateBill") = DateBill.Value.ToString(FormatDateSimple)
                Else
                    row("DateBill") = DBNull.Value
                End If

                ' Reads the budget code's row to copy its code and title into the draft row. The
                ' first match is used, and the code is expected to exist in tblCodes.
                Rows = tblCodes.Select("idDrawingBudget=" & row("idDrawingBudget"))

                row("BudgetCode") = Rows(0)("BudgetCode")
                row("CodeTitle") = Rows(0)("Title")

                ' When the code rolls up into a cumulator, the display title has three parts, for
                ' example "61.01: Supplies \ Paper". Otherwise it has two, for example "61.01:
                ' Paper".
                CumRows = tblCumulators.Select("idDrawingBudget=" & Rows(0)("CumulateTo"))
                If CumRows.Length > 0 Then
                    row("BudgetCodeTitle") = Rows(0)("BudgetCode") & ": " & CumRows(0)("Title") & " \ " & Rows(0)("Title")
                Else
                    row("BudgetCodeTitle") = Rows(0)("BudgetCode") & ": " & Rows(0)("Title")
                End If

                row("Receipt") = Trim(txtReceipt.Text)
                row("Comments") = Trim(txtComments.Text)
                row("FPA") = CDec(tFPA.ToString("0.00"))
                row("ToCustSup") = ToByte(chkToSupCustReport.Checked)

                ' The row is added to the table only after all its fields are set.
                OutcomesTemp.Rows.Add(row)
            Else
                ' The edit branch takes the draft row whose idOutcome equals the selected grid
                ' row's and overwrites its fields in place.
                row = OutcomesTemp.Select("idOutcome=" & SelRow.Cells("idOutcome").Value)(0)
                If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                    row("idDrawingBudget") = CType(cboChild.SelectedItem, cComboItem).ID
                Else
                    row("idDrawingBudget") = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                End If

                row("idOutcomeType") = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                row("idSupplier") = Supplier.Tag
                If cboInvoiceType.SelectedItem Is Nothing Then
                    row("idInvoiceType") = 0
                Else
                    row("idInvoiceType") = CType(cboInvoiceType.SelectedItem, cComboItem).ID
                End If
                If cboOutcomeType.SelectedItem Is Nothing Then
                    row("idOutcomeType") = 0
                Else
                    row("idOutcomeType") = CType(cboOutcomeType.SelectedItem, cComboItem).ID
                End If
                row("InvoiceType") = Trim(cboInvoiceType.Text)
                row("OutcomeType") = cboOutcomeType.Text
                row("OutcomeAmount") = CDec(tTaxCalculator.Payable.ToString("0.00"))
                row("Amount") = CDec(tAmount.ToString("0.00"))

                row("TaxPercent") = tTaxPercent
                row("TaxAmount") = CDec(tTaxCalculator.TaxAmount.ToString("0.00"))
                row("TaxComments") = Trim(txtTaxComments.Text)
                row("MTPYPercent") = tMTPYPercent
                row("IKAEmployerPercent") = tIKAEmployerPercent
                row("IKAEmployeePercent") = tIKAEmployeePercent

                row("DateOutcome") = DateOutcome.Value.ToString(FormatDateSimple)
                If DateBill.Checked Then
                    row("DateBill") = DateBill.Value.ToString(FormatDateSimple)
                Else
                    row("DateBill") = DBNull.Value
                End If

                Rows = tblCodes.Select("idDrawingBudget=" & row("idDrawingBudget"))
                row("BudgetCode") = Rows(0)("BudgetCode")
                row("CodeTitle") = Rows(0)("Title")

                CumRows = tblCumulators.Select("idDrawingBudget=" & Rows(0)("CumulateTo"))
                If CumRows.Length > 0 Then
                    row("BudgetCodeTitle") = Rows(0)("BudgetCode") & ": " & CumRows(0)("Title") & " \ " & Rows(0)("Title")
                Else
                    row("BudgetCodeTitle") = Rows(0)("BudgetCode") & ": " & Rows(0)("Title")
                End If
                row("Receipt") = Trim(txtReceipt.Text)
                row("Comments") = Trim(txtComments.Text)
                row("FPA") = CDec(tFPA.ToString("0.00"))
                row("ToCustSup") = ToByte(chkToSupCustReport.Checked)
            End If

            ' After a draft change every invoice grid row is made read-only.
            For Each RW As DataGridViewRow In grdInvoices.Rows
                RW.ReadOnly = True
            Next
            ' Refreshes the draft summary from OutcomesTemp.
            ShowTempSumary()
            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole database OutcomesTemp table with the rows of the in-memory draft inside
    ''' one transaction. A failure rolls back, so the stored draft stays as it was. SupressDialog
    ''' hides only the success message, and errors are still logged and shown.
    ''' </summary>
    Private Sub SaveOutcomesTemp(Optional ByVal SupressDialog As Boolean = False)

        Dim RW As DataRow = Nothing
        Dim Conn As VistaDBConnection = Nothing
        Dim CMD As VistaDBCommand = Nothing
        Dim CMDDel As VistaDBCommand = Nothing
        Dim ADPT As VistaDBDataAdapter = Nothing
        Dim DS As DataSet = Nothing
        Dim Tran As VistaDBTransaction = Nothing

        ' One set of parameter objects is bound once to the stored procedure and given new values
        ' for each row. The sizes set the text lengths, 100 or 150 characters, sent for each
        ' field.
        Dim pidBill As New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)
        Dim pidDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim pidOutcomeType As New VistaDBParameter("@idOutcomeType", VistaDBType.Int, 4, 1)
        Dim pOutcomeType As New VistaDBParameter("@OutcomeType", VistaDBType.NVarChar, 100, 1)
        Dim pidSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim pidInvoiceType As New VistaDBParameter("@idInvoiceType", VistaDBType.Int, 4, 1)
        Dim pAmount As New VistaDBParameter("@Amount", VistaDBType.Decimal)
        Dim pFPA As New VistaDBParameter("@FPA", VistaDBType.Decimal)

        Dim pTaxPercent As New VistaDBParameter("@TaxPercent", VistaDBType.Float)
        Dim pTaxAmount As New VistaDBParameter("@TaxAmount", VistaDBType.Decimal)
        Dim pTaxComments As New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1)
        Dim pDateOutcome As New VistaDBParameter("@DateOutcome", VistaDBType.DateTime)
        Dim pDateBill As New VistaDBParameter("@DateBill", VistaDBType.DateTime)
        Dim pInvoiceType As New VistaDBParameter("@InvoiceType", VistaDBType.NVarChar, 100, 1)
        Dim pReceipt As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 100, 1)
        Dim pComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 150, 1)
        Dim pMTPYPercent As New VistaDBParameter("@MTPYPercent", VistaDBType.Float)
        Dim pIKAEmployerPercent As New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Float)
        Dim pIKAEmployeePercent As New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Float)
        Dim pToCustSup As New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)

        Exc = ""
        Try
            Conn = New VistaDBConnection
            CMD = New VistaDBCommand
            CMDDel = New VistaDBCommand
            ADPT = New VistaDBDataAdapter
            DS = New DataSet

            ' Uses the same connection string as the shared module connection but a separate
            ' connection object, which is opened and closed here.
            Conn.ConnectionString = myMod.Conn.ConnectionString
            CMD.CommandType = CommandType.StoredProcedure
            CMDDel.CommandType = CommandType.Text


            CMD.Connection = Conn
            CMDDel.Connection = Conn

            CMD.CommandText = "usp_CreateOutcomeTemp"
            CMD.Parameters.AddRange(New VistaDBParameter() {pidBill, pidDrawingBudget, pidOutcomeType, pOutcomeType, _
                                                            pidSupplier, pidInvoiceType, pAmount, pFPA, pDateOutcome, _
                                                            pDateBill, pInvoiceType, pReceipt, pComments, pTaxPercent, _
                                                            pTaxAmount, pTaxComments, pMTPYPercent, pIKAEmployerPercent, _
                                                            pIKAEmployeePercent, pToCustSup})

            Conn.Open()
            ' The delete and all the inserts share one transaction, so an error partway through
            ' does not leave a half-written draft.
            Tran = Conn.BeginTransaction()
            CMD.Transaction = Tran
            CMDDel.Transaction = Tran
            ' Every existing draft row is deleted first, so each saved row comes from the
            ' in-memory table.
            CMDDel.CommandText = "DELETE FROM OutcomesTemp"
            CMDDel.ExecuteNonQuery()

            ' Each in-memory row becomes one call to usp_CreateOutcomeTemp. The draft idOutcome is
            ' not among the parameters sent.
            For Each RW In OutcomesTemp.Rows
                pidBill.Value = RW.Item("idBill")
                pidDrawingBudget.Value = RW.Item("idDrawingBudget")
                pidOutcomeType.Value = RW.Item("idOutcomeType")
                pOutcomeType.Value = RW.Item("OutcomeType")
                pidSupplier.Value = RW.Item("idSupplier")
                pidInvoiceType.Value = RW.Item("idInvoiceType")
                pAmount.Value = RW.Item("Amount")
                pFPA.Value = RW.Item("FPA")
                ' The stored text date is parsed with CDate and formatted again. DateBill is
                ' passed as stored, so an unchecked date goes as DBNull.
                pDateOutcome.Value = CDate(RW.Item("DateOutcome")).ToString(FormatDateSimple)
                pDateBill.Value = RW.Item("DateBill")
                pInvoiceType.Value = RW.Item("InvoiceType")
                pReceipt.Value = RW.Item("Receipt")
                pComments.Value = RW.Item("Comments")

                pTaxPercent.Value = RW.Item("TaxPercent")
                pTaxAmount.Value = RW.Item("TaxAmount")
                pTaxComments.Value = RW.Item("TaxComments")
                pMTPYPercent.Value = RW.Item("MTPYPercent")
                pIKAEmployerPercent.Value = RW.Item("IKAEmployerPercent")
                pIKAEmployeePercent.Value = RW.Item("IKAEmployeePercent")
                pToCustSup.Value = RW.Item("ToCustSup")
                CMD.ExecuteNonQuery()
            Next
            Tran.Commit()
            ' Set to Nothing after the commit so the Catch block cannot try to roll back a
            ' transaction that is already committed.
            Tran = Nothing
            ' This method also runs on the BGW worker thread, so the summary refresh is moved to
            ' the UI thread when needed.
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf ShowTempSumary))
            Else
                ShowTempSumary()
            End If

        Catch ex As Exception
            Exc = ex.Message
            If Tran IsNot Nothing Then
                Try
                    ' An error during rollback is swallowed, so the first exception message in Exc
                    ' is the one reported.
                    Tran.Rollback()
                Catch
                End Try
            End If
        Finally
            Conn.Close()
            ' Detaches the shared parameter objects from the command.
            CMD.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        ElseIf Not SupressDialog Then
            MsgBox("Το πρόχειρο αποθηκεύτηκε με επιτυχία.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Clears the entry fields, sets IsInserting and disables the form's editing controls and the
    ''' main window's New and Save buttons. It then starts the background save and check.
    ''' ProcessAborted is reset so the worker can report a failure afresh. RunWorkerAsync throws if
    ''' BGW is already running.
    ''' </summary>
    Private Sub PrepareToCreateOutcomeInvoices()

        PROG.Show()
        PROG.Hint = "Προετοιμασία. Παρακαλώ περιμένετε..."
        PROG.Progress = ""

        ClearFields()

        IsInserting = True
        myMod.fMain.btnNew.Enabled = False
        myMod.fMain.btnSave.Enabled = False
        btnAddToTemp.Enabled = False
        MNU.Enabled = False
        grdInvoices.Enabled = False
        pnlOutcome.Enabled = False
        pnlBill.Enabled = False
        ProcessAborted = False

        BGW.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Shows a progress message in PROG from any thread. Off the UI thread it calls itself again
    ''' through Invoke, which waits until the UI thread has applied the text.
    ''' </summary>
    Private Sub UpdateProgress(ByVal MSG As String)
        If PROG.InvokeRequired Then
            Dim dlg As New DLGProgress(AddressOf UpdateProgress)
            Me.Invoke(dlg, New Object() {MSG})
        Else
            PROG.Progress = MSG
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It saves the draft without the success dialog, then checks all
    ''' draft rows with TempsValid. Any failure sets ProcessAborted and ends the work early,
    ''' skipping the remaining steps and messages.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As Object, _
                           ByVal e As System.ComponentModel.DoWorkEventArgs) _
                           Handles BGW.DoWork

        UpdateProgress("Αποθήκευση προχείρου...")

        SaveOutcomesTemp(True)
        ' SaveOutcomesTemp reports failure only through the shared Exc field, so it is read right
        ' after the call.
        If Exc.Length > 0 Then
            ProcessAborted = True
            Exit Sub
        End If

        UpdateProgress("Αποθήκευση προχείρου ολοκληρώθηκε.")
        ' The short pauses keep each progress message on screen for about half a second.
        Threading.Thread.Sleep(500)

        UpdateProgress("Έλεγχος εγκυρότητας...")

        Threading.Thread.Sleep(500)

        If Not TempsValid() Then
            ProcessAborted = True
            Exit Sub
        End If

        UpdateProgress("Όλες οι εγγραφές στο πρόχειρο είναι ΟΚ.")

        Threading.Thread.Sleep(500)

    End Sub

End Class
