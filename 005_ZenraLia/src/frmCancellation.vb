' Cancels a payment (outcome) or collection (income) invoice or a collection receipt, or edits the
' reason text of an existing cancellation, for the grid row passed to the constructor. The Load
' handler builds the title and info label from that row's cells. In edit mode it also loads the
' stored reason and locks the date. btnCancel_Click checks dates with FieldsValid, asks for
' confirmation and then calls CancelInvoice, CancelReceipt or SaveReason. Each of these opens the
' shared Conn, runs its commands, and in Finally closes Conn and clears parameters; any failure
' message is kept in Exc, then logged and shown afterwards. On success the row is restyled as
' cancelled, any open related forms are told, a print form can be opened, and this form closes.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmCancellation
    ''' <summary>
    ''' True when the row is an invoice, with outcome or income told apart by the row's isOutcome
    ''' cell; False when it is a receipt. Read only when a new cancellation is being made.
    ''' </summary>
    Private mForInvoices As Boolean
    Private mIdInvoice As Long
    Private mIdReceipt As Integer
    ''' <summary>
    ''' Source of every id and date used here. On success its style and isCancelled cell are changed
    ''' in place, so the calling grid shows the cancellation without a reload.
    ''' </summary>
    Private mSelectedRow As DataGridViewRow
    ''' <summary>
    ''' True switches the form to editing the reason of an existing cancellation; the row must then
    ''' carry CancelType, idCancel and DateCancel cells instead of the invoice or receipt ones.
    ''' </summary>
    Private mEditCancellation As Boolean
    
    ''' <summary>
    ''' Compared directly against the row's CancelType cell, so the implicit values (Outcomes 0,
    ''' Incomes 1, Receipts 2) must match what that cell holds.
    ''' </summary>
    Public Enum CancelTypes
        Outcomes
        Incomes
        Receipts
    End Enum

    ''' <summary>
    ''' The mode flags and the row are stored before InitializeComponent, and the Load handler
    ''' depends on all three.
    ''' </summary>
    Public Sub New(ByVal ForInvoices As Boolean, ByVal SelectedRow As DataGridViewRow, ByVal EditCancellation As Boolean)
        mForInvoices = ForInvoices
        mSelectedRow = SelectedRow
        mEditCancellation = EditCancellation

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Edit mode reads cancellation columns (idCancel, idInvoice, DateInvoice, Sumary and others),
    ''' while new-cancellation mode reads the invoice or receipt columns (idOutcome or idIncome,
    ''' DateOutcome or DateIncome, DateReceipt), so the caller's grid must supply the matching set.
    ''' </summary>
    Private Sub frmCancellation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mEditCancellation Then
            If mSelectedRow.Cells("CancelType").Value = CancelTypes.Outcomes Then
                Me.Text = "Ενημέρωση αιτιολογίας ακύρωσης εντάλματος πληρωμής"
                lblInfo.Text = "Ακύρωση Νο: " & mSelectedRow.Cells("idCancel").Value & vbCrLf & _
                "Ένταλμα πληρωμής Νο " & mSelectedRow.Cells("idInvoice").Value & vbCrLf & _
                "Ημερομηνία: " & CDate(mSelectedRow.Cells("DateInvoice").Value).ToString(FormatDateSimple) & vbCrLf & _
                mSelectedRow.Cells("BudgetCode").Value & ": " & mSelectedRow.Cells("OutcomeType").Value & vbCrLf & _
                "Ποσό: " & CDec(mSelectedRow.Cells("Amount").Value).ToString("C")
            ElseIf mSelectedRow.Cells("CancelType").Value = CancelTypes.Incomes Then
                Me.Text = "Ενημέρωση αιτιολογίας ακύρωσης εντάλματος είσπραξης"
                lblInfo.Text = "Ακύρωση Νο: " & mSelectedRow.Cells("idCancel").Value & vbCrLf & _
                "Ένταλμα είσπραξης Νο " & mSelectedRow.Cells("idInvoice").Value & vbCrLf & _
                "Ημερομηνία: " & CDate(mSelectedRow.Cells("DateInvoice").Value).ToString(FormatDateSimple) & vbCrLf & _
                mSelectedRow.Cells("BudgetCode").Value & ": " & mSelectedRow.Cells("IncomeType").Value & vbCrLf & _
                "Ποσό: " & CDec(mSelectedRow.Cells("Amount").Value).ToString("C")
            ElseIf mSelectedRow.Cells("CancelType").Value = CancelTypes.Receipts Then
                Me.Text = "Ενημέρωση αιτιολογίας ακύρωσης απόδειξης είσπραξης"
                lblInfo.Text = "Ακύρωση Νο: " & mSelectedRow.Cells("idCancel").Value & vbCrLf & _
                lblInfo.Text & mSelectedRow.Cells("MainTitle").Value & " " & mSelectedRow.Cells("SubTitle").Value & " Νο " & mSelectedRow.Cells("ReceiptNum").Value & vbCrLf & _
                " Ημερομηνία: " & CDate(mSelectedRow.Cells("DateReceipt").Value).ToString(FormatDateSimple) & vbCrLf & _
                "Ποσό: " & CDec(mSelectedRow.Cells("Sumary").Value).ToString("C")
            End If
            ' The button caption becomes "Update". LoadReason then fills txtReason, which raises
            ' TextChanged and so sets the button's enabled state from the loaded text.
            btnCancel.Text = "Ενημέρωση"
            LoadReason()
        Else
            ' Default cancel date. When today falls outside the budget year, the default is 31
            ' December of that year, so it passes FieldsValid's year check; for example, with
            ' budget year Y and today in Y+1 it becomes the last day of Y.
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateCancel.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateCancel.Value = Date.Now()
            End If

            If mForInvoices Then
                If mSelectedRow.Cells("isOutcome").Value Then
                    Me.Text = "Ακύρωση εντάλματος πληρωμής"
                    lblInfo.Text = "Ένταλμα πληρωμής Νο " & mSelectedRow.Cells("idOutcome").Value & vbCrLf & _
                    "Ημερομηνία: " & CDate(mSelectedRow.Cells("DateOutcome").Value).ToString(FormatDateSimple) & vbCrLf & _
                    mSelectedRow.Cells("BudgetCode").Value & ": " & mSelectedRow.Cells("OutcomeType").Value & vbCrLf & _
                    "Ποσό: " & CDec(mSelectedRow.Cells("Amount").Value).ToString("C")
                Else
                    Me.Text = "Ακύρωση εντάλματος είσπραξης"
                    lblInfo.Text = "Ένταλμα είσπραξης Νο " & mSelectedRow.Cells("idIncome").Value & vbCrLf & _
                    "Ημερομηνία: " & CDate(mSelectedRow.Cells("DateIncome").Value).ToString(FormatDateSimple) & vbCrLf & _
                    mSelectedRow.Cells("BudgetCode").Value & ": " & mSelectedRow.Cells("IncomeType").Value & vbCrLf & _
                    "Ποσό: " & CDec(mSelectedRow.Cells("Amount").Value).ToString("C")
                End If
            Else
                Me.Text = "Ακύρωση απόειξης είσπραξης"
                lblInfo.Text = lblInfo.Text & mSelectedRow.Cells("MainTitle").Value & " " & mSelectedRow.Cells("SubTitle").Value & " Νο " & mSelectedRow.Cells("ReceiptNum").Value & vbCrLf & _
                " Ημερομηνία: " & CDate(mSelectedRow.Cells("DateReceipt").Value).ToString(FormatDateSimple) & vbCrLf & _
                "Ποσό: " & CDec(mSelectedRow.Cells("Sumary").Value).ToString("C")
            End If
            ' Stays disabled until txtReason_TextChanged sees non-blank text, so a new
            ' cancellation can't be sent without a reason.
            btnCancel.Enabled = False
        End If
        txtReason.Focus()
    End Sub

    ''' <summary>
    ''' Shows the stored reason and the original cancel date. The date picker is disabled because
    ''' only the reason can change in edit mode, which is also why btnCancel_Click skips FieldsValid
    ''' in that mode.
    ''' </summary>
    Private Sub LoadReason()
        Dim Reason As String = ""

        Exc = ""
        Try
            DateCancel.Value = CDate(mSelectedRow.Cells("DateCancel").Value)
            DateCancel.Enabled = False
            ' Outcome and income cancellations share tblInvoiceCancellations; receipt
            ' cancellations are in tblReceiptCancellations. Both are looked up by the row's
            ' idCancel.
            If mSelectedRow.Cells("CancelType").Value = CancelTypes.Outcomes Or mSelectedRow.Cells("CancelType").Value = CancelTypes.Incomes Then
                cmdTXT.CommandText = "SELECT Reason FROM tblInvoiceCancellations WHERE idCancel=" & mSelectedRow.Cells("idCancel").Value
            Else
                cmdTXT.CommandText = "SELECT Reason FROM tblReceiptCancellations WHERE idCancel=" & mSelectedRow.Cells("idCancel").Value
            End If
            Conn.Open()
            Reason = CStr(cmdTXT.ExecuteScalar)
            txtReason.Text = Reason
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closing in Finally releases the shared connection whether or not the query threw;
            ' the error is reported only after that.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Checks run as one ElseIf chain: the year must equal the budget year, the date must not be
    ''' after today, and it must not be before the document's own date. The chain stops at the first
    ''' failure, so Reason holds at most one line. Both sides of each comparison go through
    ''' FormatDateSimple text and back, so only the parts that format keeps are compared.
    ''' </summary>
    Private Function FieldsValid(ByVal IsForVoucher As Boolean) As Boolean
        Dim retValue As Boolean = True
        Dim Reason As String = ""

        If Organization.Budget.BudgetYear <> DateCancel.Value.Year Then
            retValue = False
            Reason = Reason & "Η ημερομηνία ακύρωσης είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbCrLf
        ElseIf CDate(DateCancel.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then
            retValue = False
            Reason = Reason & "Η ημερομηνία ακύρωσης είναι μεταγενέστερη της σημερινής ημερομηνίας." & vbCrLf
        Else
            ' IsForVoucher True means an invoice: isOutcome picks DateOutcome or DateIncome as the
            ' lower bound. Otherwise DateReceipt is the bound.
            If IsForVoucher Then
                If mSelectedRow.Cells("isOutcome").Value Then
                    If CDate(DateCancel.Value.ToString(FormatDateSimple)) < CDate(CDate(mSelectedRow.Cells("DateOutcome").Value).ToString(FormatDateSimple)) Then
                        retValue = False
                        Reason = Reason & "Η ημερομηνία ακύρωσης είναι προγενέστερη του εντάλματος πληρωμής." & vbCrLf
                    End If
                Else
                    If CDate(DateCancel.Value.ToString(FormatDateSimple)) < CDate(CDate(mSelectedRow.Cells("DateIncome").Value).ToString(FormatDateSimple)) Then
                        retValue = False
                        Reason = Reason & "Η ημερομηνία ακύρωσης είναι προγενέστερη του εντάλματος είσπραξης." & vbCrLf
                    End If
                End If
            Else
                If CDate(DateCancel.Value.ToString(FormatDateSimple)) < CDate(CDate(mSelectedRow.Cells("DateReceipt").Value).ToString(FormatDateSimple)) Then
                    retValue = False
                    Reason = Reason & "Η ημερομηνία ακύρωσης είναι προγενέστερη της απόδειξης είσπραξης." & vbCrLf
                End If
            End If
        End If

        ' A False result makes every caller exit before any database work, after the user has seen
        ' the reason.
        If retValue = False Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Reason, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return retValue
    End Function

    ''' <summary>
    ''' Calls usp_CancelInvoice with the budget id, the item id, the outcome flag (1 or 0), the date
    ''' and the trimmed reason. The scalar it returns is taken as the new cancellation id and is
    ''' passed to the report form. For outcomes, the linked idBill is read first on the same open
    ''' connection, so the bill form can be refreshed afterwards.
    ''' </summary>
    Private Sub CancelInvoice()
        Dim idInvoice As Long = 0
        Dim Success As Boolean = True
        Dim ErrorMessage As String = ""
        Dim idBill As Long = 0

        Dim prmidBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmidItem As New VistaDBParameter("@idItem", VistaDBType.BigInt, 8, 1)
        Dim prmisOutcome As New VistaDBParameter("@isOutcome", VistaDBType.Bit, 1, 1)
        Dim prmidReceipt As New VistaDBParameter("@idReceipt", VistaDBType.Int, 4, 1)
        Dim prmDateCancel As New VistaDBParameter("@DateCancel", VistaDBType.Date)
        Dim prmReason As New VistaDBParameter("@Reason", VistaDBType.NVarChar, 250, 1)

        Exc = ""
        Try
            ClearDataset()
            prmidBudget.Value = Organization.Budget.IdBudget
            prmReason.Value = Trim(txtReason.Text)
            prmDateCancel.Value = DateCancel.Value
            ' The isOutcome cell decides which id cell feeds @idItem and whether @isOutcome is 1
            ' or 0.
            If mSelectedRow.Cells("isOutcome").Value Then
                prmidItem.Value = mSelectedRow.Cells("idOutcome").Value
                prmisOutcome.Value = 1
            Else
                prmidItem.Value = mSelectedRow.Cells("idIncome").Value
                prmisOutcome.Value = 0
            End If

            cmdSP.CommandText = "usp_CancelInvoice"
            cmdSP.Parameters.Add(prmidBudget)
            cmdSP.Parameters.Add(prmidItem)
            cmdSP.Parameters.Add(prmisOutcome)
            cmdSP.Parameters.Add(prmDateCancel)
            cmdSP.Parameters.Add(prmReason)

            Conn.Open()
            If mSelectedRow.Cells("isOutcome").Value Then
                cmdTXT.CommandText = "SELECT idBill FROM tblOutcomes WHERE idOutcome=" & mSelectedRow.Cells("idOutcome").Value
                ' Only outcomes set idBill; for incomes it stays 0, and the bill refresh below is
                ' skipped.
                idBill = CLng(cmdTXT.ExecuteScalar)
            End If
            ' A result greater than zero counts as success below; zero or less leads to the
            ' "unspecified error" branch even though no exception was raised.
            idInvoice = CLng(cmdSP.ExecuteScalar)

            If mSelectedRow.Cells("isOutcome").Value Then
                LogUserAction(UserActions.CancelOutcomeInvoice, "ΗΜΕΡ/NIA.: " & Date.Now.ToString & ", ΕΝΤΑΛΜΑ " & mSelectedRow.Cells("idOutcome").Value, False)
            Else
                LogUserAction(UserActions.CancelIncomeInvoice, "ΗΜΕΡ/NIA.: " & Date.Now.ToString & ", ΕΝΤΑΛΜΑ " & mSelectedRow.Cells("idIncome").Value, False)
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Success path: restyle the row, notify any open forms, offer printing, then close.
            If idInvoice > 0 Then
                ' Grey strikeout text and the isCancelled cell mark the row as cancelled in the
                ' grid right away.
                mSelectedRow.DefaultCellStyle.ForeColor = Color.Gray
                mSelectedRow.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
                mSelectedRow.Cells("isCancelled").Value = True

                ' fOutcome, fOutcomeAPD, fIncome and fBills are notified only when they are not
                ' Nothing, that is, only when those forms are open.
                If CBool(mSelectedRow.Cells("isOutcome").Value) AndAlso Not fOutcome Is Nothing Then
                    fOutcome.SetOutcomeCancelled()
                End If
                If CBool(mSelectedRow.Cells("isOutcome").Value) AndAlso Not fOutcomeAPD Is Nothing Then
                    fOutcomeAPD.SetOutcomeCancelled()
                End If

                If idBill > 0 Then
                    If Not fBills Is Nothing Then
                        fBills.UpdateBill(idBill)
                    End If
                End If

                If CBool(mSelectedRow.Cells("isOutcome").Value) Then
                    If MsgBox("Η ακύρωση του εντάλματος πληρωμής ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να εκτυπωθεί το ακυρωτικό σημείωμα τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                        ' The report form opens only if no fReportView exists yet; if one is
                        ' already open, answering Yes opens nothing new.
                        If fReportView Is Nothing Then
                            fReportView = New frmReportView(idInvoice, frmReportView.ReportTypes.InvoiceCancellation)
                            fReportView.StartPosition = FormStartPosition.CenterScreen
                            fReportView.MdiParent = fMain
                            fReportView.Show()
                        End If
                    End If
                Else
                    If Not fIncome Is Nothing Then
                        fIncome.SetIncomeCancelled()
                    End If

                    If MsgBox("Η ακύρωση του εντάλματος είσπραξης ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να εκτυπωθεί το ακυρωτικό σημείωμα τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                        If fReportView Is Nothing Then
                            fReportView = New frmReportView(idInvoice, frmReportView.ReportTypes.InvoiceCancellation)
                            fReportView.StartPosition = FormStartPosition.CenterScreen
                            fReportView.MdiParent = fMain
                            fReportView.Show()
                        End If
                    End If
                End If
                ' The form closes only on success; on any failure it stays open with its inputs so
                ' the user can try again.
                Close()
            Else
                LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
                MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs usp_CancelReceipt through adGen, filling dsGen with two result sets. The ID column in
    ''' the first row of the first set is the new cancellation id; the second set goes to fVouchers.
    ''' If a set or that row is missing, the exception is caught into Exc like any other failure.
    ''' </summary>
    Private Sub CancelReceipt()
        ' Repeats the receipt date checks, so nothing is written when the dates fail.
        If Not FieldsValid(False) Then Exit Sub

        Dim SQL As String
        Dim idReceipt As Long = 0
        Dim Success As Boolean = True
        Dim ErrorMessage As String = ""
        Dim dr As DataRow = Nothing
        Dim IncomeReceipts As List(Of Integer) = Nothing

        Dim prmidBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmidReceipt As New VistaDBParameter("@idReceipt", VistaDBType.Int, 4, 1)
        Dim prmDateCancel As New VistaDBParameter("@DateCancel", VistaDBType.Date)
        Dim prmReason As New VistaDBParameter("@Reason", VistaDBType.NVarChar, 250, 1)

        Exc = ""
        Try
            ClearDataset()
            prmidBudget.Value = Organization.Budget.IdBudget
            prmidReceipt.Value = mSelectedRow.Cells("idReceipt").Value
            prmReason.Value = Trim(txtReason.Text)
            prmDateCancel.Value = DateCancel.Value

            cmdSP.Parameters.Add(prmidBudget)
            cmdSP.Parameters.Add(prmidReceipt)
            cmdSP.Parameters.Add(prmDateCancel)
            cmdSP.Parameters.Add(prmReason)

            cmdSP.CommandText = "usp_CancelReceipt"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' Fill runs cmdSP through the adapter. The first two tables of dsGen are then renamed
            ' by position, so the procedure must return them in this order.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "Cancellation"
            dsGen.Tables(1).TableName = "canceled"
            dr = dsGen.Tables("Cancellation").Rows(0)
            idReceipt = CLng(dr("ID"))

            ' The one receipt id is handed to frmExporter, which prints the cancellation notes for
            ' the receipt and its income invoices.
            IncomeReceipts = New List(Of Integer)
            IncomeReceipts.Add(CInt(mSelectedRow.Cells("idReceipt").Value))

            LogUserAction(UserActions.CancelReceipt, "ΗΜΕΡ/NIA.: " & Date.Now.ToString & ",  " & mSelectedRow.Cells("MainTitle").Value & " " & mSelectedRow.Cells("SubTitle").Value & " Νο " & mSelectedRow.Cells("ReceiptNum").Value)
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
            ' A returned ID greater than zero counts as success; otherwise the "unspecified error"
            ' branch is logged and shown.
            If idReceipt > 0 Then
                mSelectedRow.DefaultCellStyle.ForeColor = Color.Gray
                mSelectedRow.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
                mSelectedRow.Cells("isCancelled").Value = True
                If Not fReceipt Is Nothing Then
                    fReceipt.SetReceiptCancelled()
                End If

                If Not fVouchers Is Nothing Then
                    ' Passes the procedure's second result set, renamed "canceled", so the
                    ' vouchers form can mark those vouchers.
                    fVouchers.SetVouchersAsCancelled(dsGen.Tables("canceled"))
                End If

                If MsgBox("Η ακύρωση της απόδειξης είσπραξης ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να εκτυπωθούν τα ακυρωτικά σημειώματα της απόδειξης και των ενταλμάτων είσπραξης τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                    ' As with the report form, the exporter opens only when no instance is already
                    ' open.
                    If fExporter Is Nothing Then
                        fExporter = New frmExporter(False, frmExporter.ReportTypes.ReceiptCancellation, IncomeReceipts)
                        fExporter.StartPosition = FormStartPosition.CenterScreen
                        fExporter.MdiParent = fMain
                        fExporter.Show()
                    End If
                End If
                Close()
            Else
                LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα")
                MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited reason. For invoice cancellations it runs one UPDATE by idCancel. For a
    ''' receipt it updates the receipt cancellation, then every income invoice cancellation whose
    ''' income belongs to the same receipt, so all of them carry the same reason. It then offers
    ''' printing and closes on success.
    ''' </summary>
    Private Sub SaveReason()
        Dim Reason As String = ""
        Dim IncomeReceipts As List(Of Integer) = Nothing
        Dim prmReason As New VistaDBParameter("@Reason", VistaDBType.NVarChar, 250, 1)

        Exc = ""
        Try
            Reason = Trim(txtReason.Text)
            prmReason.Value = Reason
            ' The @Reason parameter is added once and reused by every UPDATE below; changing
            ' CommandText leaves it in place until Finally clears it.
            cmdTXT.Parameters.Add(prmReason)
            Conn.Open()
            If mSelectedRow.Cells("CancelType").Value = CancelTypes.Outcomes Or mSelectedRow.Cells("CancelType").Value = CancelTypes.Incomes Then
                'invoices
                cmdTXT.CommandText = "UPDATE tblInvoiceCancellations SET Reason =@Reason WHERE idCancel=" & mSelectedRow.Cells("idCancel").Value
                cmdTXT.ExecuteNonQuery()
            Else
                'receipts
                cmdTXT.CommandText = "UPDATE tblReceiptCancellations SET Reason =@Reason WHERE idCancel=" & mSelectedRow.Cells("idCancel").Value
                cmdTXT.ExecuteNonQuery()

                ' isOutcome=0 limits this to income invoice cancellations, and the subquery picks
                ' incomes whose idReceipt is the row's receipt.
                cmdTXT.CommandText = "UPDATE tblInvoiceCancellations SET Reason =@Reason WHERE isOutcome=0 AND idInvoice IN (SELECT idIncome FROM tblIncomes WHERE idReceipt=" & mSelectedRow.Cells("idReceipt").Value & ") "
                cmdTXT.ExecuteNonQuery()

                IncomeReceipts = New List(Of Integer)
                IncomeReceipts.Add(CInt(mSelectedRow.Cells("idReceipt").Value))
            End If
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
            If mSelectedRow.Cells("CancelType").Value = CancelTypes.Outcomes Or mSelectedRow.Cells("CancelType").Value = CancelTypes.Incomes Then
                If MsgBox("Η ενημέρωση της αιτιολογίας ακύρωσης ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να εκτυπωθεί το ακυρωτικό σημείωμα τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                    If fReportView Is Nothing Then
                        ' The print request here uses the row's idCancel, while CancelInvoice
                        ' passes the id that usp_CancelInvoice returned.
                        fReportView = New frmReportView(CLng(mSelectedRow.Cells("idCancel").Value), frmReportView.ReportTypes.InvoiceCancellation)
                        fReportView.StartPosition = FormStartPosition.CenterScreen
                        fReportView.MdiParent = fMain
                        fReportView.Show()
                    End If
                End If
            Else
                If MsgBox("Η ενημέρωση της αιτιολογίας ακύρωσης ολοκληρώθηκε με επιτυχία." & vbCrLf & "Θέλετε να εκτυπωθούν τα ακυρωτικά σημειώματα της απόδειξης και των ενταλμάτων είσπραξης τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                    If fExporter Is Nothing Then
                        fExporter = New frmExporter(False, frmExporter.ReportTypes.ReceiptCancellation, IncomeReceipts)
                        fExporter.StartPosition = FormStartPosition.CenterScreen
                        fExporter.MdiParent = fMain
                        fExporter.Show()
                    End If
                End If
            End If
            ' Closes after a successful save whether or not printing was chosen; on an error the
            ' form stays open.
            Close()
        End If
    End Sub

    ''' <summary>
    ''' In edit mode it only confirms, chosen by CancelType, and then saves the reason. For a new
    ''' cancellation it runs FieldsValid first, then confirms and cancels. The receipt prompt warns
    ''' that all income invoices linked to the receipt are cancelled too.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If mEditCancellation Then
            If mSelectedRow.Cells("CancelType").Value = CancelTypes.Outcomes Then
                If MsgBox("Έχετε επιλέξει την ενημέρωση της αιτιολογίας ακύρωσης εντάματος πληρωμής." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    SaveReason()
                End If
            ElseIf mSelectedRow.Cells("CancelType").Value = CancelTypes.Incomes Then
                If MsgBox("Έχετε επιλέξει την ενημέρωση της αιτιολογίας ακύρωσης εντάματος είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    SaveReason()
                End If
            ElseIf mSelectedRow.Cells("CancelType").Value = CancelTypes.Receipts Then
                If MsgBox("Έχετε επιλέξει την ενημέρωση της αιτιολογίας ακύρωσης απόδιξης είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    SaveReason()
                End If
            End If
        Else
            ' FieldsValid runs before the confirmation prompt, so invalid dates are reported
            ' without asking the user to confirm first.
            If mForInvoices Then
                If Not FieldsValid(True) Then Exit Sub

                If CBool(mSelectedRow.Cells("isOutcome").Value) Then
                    If MsgBox("Έχετε επιλέξει την ακύρωση εντάματος πληρωμής." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                        CancelInvoice()
                    End If
                Else
                    If MsgBox("Έχετε επιλέξει την ακύρωση εντάματος είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                        CancelInvoice()
                    End If
                End If
            Else
                If Not FieldsValid(False) Then Exit Sub

                If MsgBox("Έχετε επιλέξει την ακύρωση απόδειξης είσπραξης." & vbCrLf & vbCrLf & "ΠΡΟΣΟΧΗ!" & vbCrLf & "Θα ακυρωθούν και όλα τα σχετικά με την άπόδειξη, εντάλματα είσπραξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    CancelReceipt()
                End If
            End If
        End If
    End Sub

    Private Sub txtReason_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReason.TextChanged
        ' Enabled only when the trimmed text is non-empty, so a reason of spaces alone can't be
        ' submitted. Because LoadReason's assignment raises this event too, an empty stored reason
        ' leaves the button disabled in edit mode.
        btnCancel.Enabled = Trim(txtReason.Text).Length > 0
    End Sub

End Class
