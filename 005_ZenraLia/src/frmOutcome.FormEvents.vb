' Drives the lifecycle of the payment-order form and fills it from an existing bill. The
' constructor stores the requested state, id and grid row and sets up a centred progress control,
' and Load later uses them to either start a blank entry or call LoadOutcome. Closing tears down
' shared state (fOutcome, the cash-pay menu, the loaded-forms registry) and can be cancelled while
' an insert is running. InsertBill pre-fills and locks the fields from a bill and its earlier
' payments, using the shared Conn, adGen, dsGen, cmdTXT and Exc.
Imports Stimulsoft.Report

Imports WinForms = System.Windows.Forms
Imports ImageRes

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    Private TXT As New clsAmoutText

    Private TempOutcomeID As Long = 0


    Private TLP As New ToolTip


    Public Sub New(ByVal FormState As myMod.FormStates, Optional ByVal IdOutcome As Long = 0&, Optional ByVal GridRow As DataRow = Nothing)

        mFormState = FormState
        mIdOutcome = IdOutcome
        mGridRow = GridRow

        IsPopulating = True
        PROG = New uProgress
        PROG.Visible = False

        ' Lookup data is fetched before InitializeComponent, so it already exists when
        ' PopulateCombos fills the combos during Load.
        GetLookupData()

        InitializeComponent()

        btnBillHistory.Visible = False
        lblSupplier.Text = ""
        lblForecastRest.Text = ""

        pnlBottom.Controls.Add(PROG)
        PROG.BringToFront()

        ' Centres the progress control in the bottom panel: a 600-wide panel and a 200-wide
        ' control give Left = 300 - 100 = 200.
        PROG.Left = (pnlBottom.Width / 2) - (PROG.Width / 2)
        PROG.Top = (pnlBottom.Height / 2) - (PROG.Height / 2)

        BuildGrid()

    End Sub

    ''' <summary>
    ''' Records this form as the active one and refreshes button states, so the main form's New and
    ''' Save buttons checked in KeyUp reflect this form.
    ''' </summary>
    Private Sub frmOutcome_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ActivatedForm = Me

        ButtonStates()

    End Sub
    ''' <summary>
    ''' The confirmation only appears when fOutcome is set and an insert is in progress. Answering
    ''' No cancels the close and skips all of the teardown below.
    ''' </summary>
    Private Sub frmOutcome_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Not fOutcome Is Nothing Then
            If IsInserting Then
                If MsgBox("Εάν κλείσετε αυτή τη φόρμα θα διακοπεί η ενταλματοποίηση από το πρόχειρο η οποία είναι σε εξέλιξη." & vbNewLine & "Θελετε οποσδήποτε να διακοπεί;" _
                     , vbYesNo, "Διεργασία σε εξέλιξη") = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        IsAborted = True
        ' Re-enables the cash-pay menu item that Load disables.
        fMain.mnuCashPay.Enabled = True

        If Not fBillHistory Is Nothing Then
            fBillHistory.Close()
        End If

        ' RemoveForm is called only when the registry holds at least one form.
        If LoadedForms.Count > 0 Then RemoveForm("fOutcome")

        Deactivating()

        fOutcome = Nothing

    End Sub
    Private Sub frmOutcome_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' Ctrl+N works in any state. The save shortcuts apply only when lblCancelled.Tag is False.
        ' Ctrl+S calls Save, Ctrl+Shift+S calls AddToTemp, and each also needs the main Save
        ' button enabled.
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then
                CreateNew()
            End If
        ElseIf Not lblCancelled.Tag Then
            If (e.Control And Not e.Shift) AndAlso e.KeyCode = Keys.S Then
                If fMain.btnSave.Enabled Then Save()
            End If
            If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.S Then
                If fMain.btnSave.Enabled Then AddToTemp()
            End If
        End If

    End Sub

    Private Sub frmOutcome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim TotalTaxLabel As String = ""

        MdiParent = fMain

        fMain.mnuCashPay.Enabled = False

        IsInserting = False
        IsAborted = False

        LoadedForms.Add(Me, "fOutcome")

        btnBillHistory.Image = clsImages.MoneyClock


        TLP.SetToolTip(btnBillHistory, "Ιστορικό τμηματικής εξόφλησης παραστατικού")

        ' Builds a hint from the visible tax rates, each divided by 100 and formatted as a
        ' culture-dependent percent. Rates 24 and 6 give "24.00% A, 6.00% B, ". Trim then removes
        ' the final space and Substring cuts at the last comma, leaving "24.00% A, 6.00% B".
        For i = 0 To TaxPercents.Length - 1
            If TaxVisibles(i) Then
                TotalTaxLabel &= (TaxPercents(i) / 100).ToString("P") & " " & TaxLabels(i) & ", "
            End If
        Next

        ' When no rate is visible the string stays empty, and this guard stops Substring from
        ' receiving LastIndexOf's -1, which would throw.
        If TotalTaxLabel.Length > 0 Then
            TotalTaxLabel = Trim(TotalTaxLabel)

            TotalTaxLabel = TotalTaxLabel.Substring(0, TotalTaxLabel.LastIndexOf(","))

        End If

        lblTaxHint.Text = TotalTaxLabel

        PopulateCombos()

        ClearFields()

        ' In create mode only the title is set. Any other state loads the record given to the
        ' constructor.
        If mFormState = FormStates.CreateNew Then
            Text = "Ένταλμα πληρωμής (νέα καταχώρηση)"
        Else
            Text = "Ένταλμα πληρωμής (επεξεργασία) | No " & mIdOutcome
            LoadOutcome(mFormState, mIdOutcome, mGridRow)
        End If

    End Sub



    ''' <summary>
    ''' Scans the items for the first one whose ID matches and selects it. When nothing matches, the
    ''' combo is left unchanged. Every item must be a cComboItem, or the loop's cast fails.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)

        For Each cbItem As cComboItem In CBO.Items
            If cbItem.ID = ID Then
                CBO.SelectedItem = cbItem
                CBO.Text = cbItem.Text
                Exit For
            End If
        Next

    End Sub

    Private Sub ExportData()

        Dim gridExport As New clsExcelExport(OutcomesTemp, grdInvoices.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListTempOutcomes)
        Dim ExportResult As clsExcelExport.ExportResults
        ExportResult = gridExport.ExportToExcel()

        ' The Failed case shows whatever message is currently held in Exc. Any result not listed
        ' here shows nothing.
        Select Case ExportResult
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", vbInformation, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine _
                       & ExportFile & vbNewLine _
                       & "είναι σε χρήση.", vbExclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, vbCritical, MSGError)
        End Select

    End Sub

    Public Sub InsertBill(ByVal IdBill As Long)

        Dim RowBill As DataRow = Nothing

        ' The call is ignored while an insert is running.
        If IsInserting Then Exit Sub

        Exc = ""

        Try
            mIdBill = IdBill
            ' The amounts are reset first, so a failed load leaves them at zero rather than at a
            ' previous bill's values.
            BillAmount = 0
            AmountPaidForBill = 0
            AmountToPayForBill = 0

            ClearDataset()

            cmdTXT.CommandText = "SELECT * FROM tblBills WHERE idBill=" & mIdBill

            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "bill")
            ' Rows(0) throws when the bill id is not found. The Catch turns that into Exc, and
            ' Finally still closes the connection, including after the Exit Sub below.
            RowBill = dsGen.Tables("bill").Rows(0)

            ' Both sides are cut to their date part, so only a bill dated after today is rejected,
            ' whatever its time of day.
            If CDate(CDate(RowBill.Item("DateBill")).ToShortDateString) > CDate(Date.Now.ToShortDateString) Then
                MsgBox("Το παραστατικό για το οποίο προσπαθείτε να εκδόσετε ένταλμα πληρωμής, έχει ημερομηνία μεταγενέστερη της σημερινής!", MsgBoxStyle.Exclamation, myMod.MSGActCancel)
                Exit Sub
            End If

            cmdTXT.CommandText = "SELECT idOutcome,Amount,DateOutcome FROM tblOutcomes WHERE idBill=" & mIdBill
            adGen.Fill(dsGen, "billhist")

            AmountOfInsertedBill = RowBill.Item("Amount")

            BillAmount = RowBill.Item("Amount")

            BillHistory = dsGen.Tables("billhist")



            btnBillHistory.Visible = BillHistory.Rows.Count > 0

            cmdTXT.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & mIdBill

            ' SUM yields DBNull when the bill has no payments, which is treated as 0. Example: a
            ' bill of 1000 with earlier payments of 300 and 200 gives 500 paid and 500 left, which
            ' goes into txtAmount and lblPayable.
            Dim PaidForBill As Object = cmdTXT.ExecuteScalar
            AmountPaidForBill = If(IsDBNull(PaidForBill), 0D, PaidForBill)

            AmountToPayForBill = BillAmount - AmountPaidForBill

            InitSupplier(RowBill.Item("idSupplier"))

            SelectComboItem(cboInvoiceType, RowBill.Item("idInvoiceType"))


            txtAmount.Text = AmountToPayForBill

            txtReceipt.Text = RowBill.Item("Receipt")
            DateBill.Value = RowBill.Item("DateBill")
            DateBill.Enabled = False

            lblPayable.Text = AmountToPayForBill.ToString("C")
            ShowEuro(txtAmount)
            ' A budget code with CumulateTo 0 is selected directly. Otherwise its CumulateTo
            ' parent goes in cboBudgetCodes and the code itself in cboChild. The outcome type is
            ' set only when the bill has a budget code.
            If RowBill.Item("idDrawingBudget") > 0 Then
                If tblCodes.Select("idDrawingBudget=" & RowBill.Item("idDrawingBudget"))(0).Item("CumulateTo") = 0 Then
                    SelectComboItem(cboBudgetCodes, RowBill.Item("idDrawingBudget"))
                Else
                    SelectComboItem(cboBudgetCodes, tblCodes.Select("idDrawingBudget=" & RowBill.Item("idDrawingBudget"))(0).Item("CumulateTo"))
                    SelectComboItem(cboChild, RowBill.Item("idDrawingBudget"))
                End If

                SelectComboItem(cboOutcomeType, RowBill.Item("idOutcomeType"))


            End If

            ' Earlier payments mark this as a partial settlement, so VAT is shown as zero and tax
            ' comments are disabled. Otherwise the bill's VAT is shown and its stored rates are
            ' divided by 100 for percent display, so 20 shows as 20%.
            If BillHistory.Rows.Count > 0 Then

                Text = "Ένταλμα πληρωμής (νέα καταχώρηση - για εξόφληση παραστατικού από το πρόχειρο παραστατικών)"
                lblAmountHint.Text = "<-- Υπόλοιπο ποσό για την εξόφληση παραστατικού"

                txtFPA.Text = Decimal.Zero.ToString("C")
                txtTaxComments.Enabled = False
            Else
                txtFPA.Text = CDec(RowBill.Item("FPA")).ToString("C")
                txtTaxPercent.Text = CDec(RowBill.Item("TaxPercent") / 100).ToString("P")
                txtMTPYPercent.Text = CDec(RowBill.Item("MTPYPercent") / 100).ToString("P")
                txtIKAEmployerPercent.Text = CDec(RowBill.Item("IKAEmployerPercent") / 100).ToString("P")
                txtIKAEmployeePercent.Text = CDec(RowBill.Item("IKAEmployeePercent") / 100).ToString("P")
                txtTaxComments.Enabled = True
            End If

            ' These fields come from the bill and are locked so the order cannot differ from it.
            txtTaxPercent.Enabled = False
            txtMTPYPercent.Enabled = False
            txtIKAEmployeePercent.Enabled = False
            txtIKAEmployerPercent.Enabled = False
            txtFPA.Enabled = False
            txtReceipt.Enabled = False
            cboInvoiceType.Enabled = False

            btnSuppliers.Enabled = False

            txtAmount.Focus()
            ' Focus ends on DateOutcome, because it receives focus last.
            DateOutcome.Focus()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()

        End Try

        ' The error is logged and shown only after Finally has closed the connection.
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If

    End Sub

End Class
