' Checks the pending outcome rows in OutcomesTemp against funding-code and bill balances, and
' marks an edited outcome as cancelled. TempsValid runs two passes over the temporary rows. The
' first sums OutcomeAmount per idDrawingBudget and compares it with ForecastRest in tblCodes;
' overruns are collected in ExcededCodes and set ExcedingRemCaused, but they do not make the
' result False. The second compares each bill's pending Amount with what remains unpaid in
' tblOutcomes; overruns there fail the check. SetOutcomeCancelled acts only while the form is in
' Edit state.
Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

#Region "Variables & Objects"
#End Region
#Region "Routines"
    ''' <summary>
    ''' Κανονικοποίηση προσωρινών γραμμών εντολής πίστωσης και επιστροφή αποτελέσματος αν η εντολή είναι έγκυρη
    ''' </summary>
    Private Function TempsValid() As Boolean
        TempsValid = True
        Dim Err As String = "", idBill As Long, BillTempAmt As Decimal, BillOutcomeAmt As Decimal
        Dim drw As DataRow = Nothing, Amt As Decimal, ForecRes As Decimal, [Rem] As Decimal
        ExcedingRemCaused = False
        ExcededCodes = ""
        Exc = ""
        Try
            Dim BillSet As New List(Of Long)
            Dim DrwBdgCodes As New Hashtable
            Dim BilledAmount As Decimal
            ' Builds the distinct set of bill ids referenced by the pending rows; IndexOf skips
            ' repeats.
            For Each drw In OutcomesTemp.Select("idBill > 0")
                If BillSet.IndexOf(CLng(drw.Item("idBill"))) = -1 Then
                    BillSet.Add(CLng(drw.Item("idBill")))
                End If
            Next
            'Υπολογισμός για διαθεσιμότητα κωδικών
            ClearDataset()
            'Πόσο Καταλήγει ανά κωδικό χρηματοδότησης
            Conn.Open()
            For Each drw In OutcomesTemp.Rows
                ' Keys are id strings, so rows with idDrawingBudget 7 for 100 and 50 leave key "7"
                ' holding 150.
                If DrwBdgCodes.Item(CStr(drw.Item("idDrawingBudget"))) Is Nothing Then
                    DrwBdgCodes.Add(CStr(drw.Item("idDrawingBudget")), CDec(drw.Item("OutcomeAmount")))
                Else
                    BilledAmount = CDec(DrwBdgCodes.Item(CStr(drw.Item("idDrawingBudget"))))
                    BilledAmount += CDec(drw.Item("OutcomeAmount"))
                    DrwBdgCodes.Item(CStr(drw.Item("idDrawingBudget"))) = BilledAmount
                End If
            Next
            'Κατανομή ποσών ανά κωδικό χρηματοδότησης
            For Each Key As String In DrwBdgCodes.Keys
                'Ανάκτηση Ανανεωμένων ποσών
                drw = tblCodes.Select("idDrawingBudget=" & Key)(0)
                BilledAmount = CDec(DrwBdgCodes.Item(Key))
                ForecRes = CDec(drw.Item("ForecastRest"))
                'Έλεγχος αν Το συνολικό ποσό των ενταλμάτων ανά κωδικό
                'υπερβαίνει το διαθέσιμο υπόλοιπο πρόβλεψης του κωδικού χρηματοδότησης
                If BilledAmount > ForecRes Then
                    ' Example: billed 150 against ForecastRest 120 appends the code with an excess
                    ' of 30 in currency format; the method's result stays unchanged.
                    ExcededCodes &= drw.Item("BudgetCode") & ": " & drw.Item("Title") & " κατά " & (BilledAmount - ForecRes).ToString("C") & vbCrLf
                    ExcedingRemCaused = True
                End If
            Next

            For Each idBill In BillSet
                'Ανάκτησε τα στοιχεία της εντολής πίστωσης
                drw = OutcomesTemp.Select("idBill=" & idBill)(0)
                'Υπολογισμός ποσού ενταλμάτων
                Amt = OutcomesTemp.Compute("SUM(Amount)", "idBill = " & idBill)
                'Έλεγχος αν Το ποσό πληρωμής της εντολής
                'υπερβαίνει το οφειλόμενο υπόλοιπο ποσό εντολής
                'Αντλησε το αρχικό ποσό του παραστατικού
                cmdTXT.CommandText = "SELECT Amount FROM tblBills WHERE idBill=" & idBill
                BillTempAmt = cmdTXT.ExecuteScalar
                'Αντλησε την συμμετοχή του στις εντολές
                cmdTXT.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & idBill
                Dim OutcomeSum As Object = cmdTXT.ExecuteScalar
                ' SUM over a bill with no recorded outcomes returns DBNull, treated here as zero
                ' already paid.
                BillOutcomeAmt = If(OutcomeSum Is Nothing OrElse IsDBNull(OutcomeSum), 0D, CDec(OutcomeSum))
                [Rem] = BillTempAmt - BillOutcomeAmt
                ' Example: bill Amount 1000 with 600 already in tblOutcomes leaves 400; pending
                ' rows totalling 450 fail and add a message naming the invoice.
                If Amt > [Rem] Then
                    TempsValid = False
                    Err &= "Το συνολικό ποσό " & Amt.ToString("C") & " ενταλμάτων υπερβαίνει το οφειλόμενο για την εξόφληση ποσό " & _
                [Rem].ToString("C") & " του παραστατικού " & drw.Item("InvoiceType") & ", " & drw.Item("Receipt") & vbCrLf
                End If
            Next
        Catch EX As Exception
            ' Any exception makes the whole validation fail, and its message is reported after
            ' cleanup.
            Exc = EX.Message : TempsValid = False
        Finally
            ' Runs on every path, so the connection opened before the loops is closed even after
            ' an exception.
            Conn.Close() : cmdSP.Parameters.Clear()
        End Try
        ' An exception message takes precedence, so only one message box is shown per call.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf Not TempsValid Then
            MsgBox("Η ενταλματοποίηση όλων ακυρώθηκε επειδή" & vbCrLf & Err, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Exc = ""
    End Function
    Public Sub SetOutcomeCancelled()
        ' Outside Edit state nothing changes; otherwise the label's Tag holds True as the
        ' cancelled marker and saving is disabled on the main form.
        If mFormState = FormStates.Edit Then
            lblCancelled.BackColor = Color.Maroon
            lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
            lblCancelled.Tag = True
            fMain.btnSave.Enabled = False
        End If
    End Sub
#End Region
End Class
