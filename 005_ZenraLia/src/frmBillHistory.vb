' Shows a plain-text summary of one bill and its partial payments, placed beside the outcome form.
' The constructor stores the bill id and a payments table supplied by the caller, positions the
' form relative to fOutcome and runs LoadBill straight away. LoadBill queries the bill's details
' into the shared dataset and writes a header, one line per payment, the total paid and the
' remaining balance into lblBill. While this form is open, fOutcome's btnBillHistory is disabled,
' and closing the form enables it again.
Imports System.Windows.Forms

Public Class frmBillHistory
    ''' <summary>
    ''' Concatenated into the WHERE clause of the bill query.
    ''' </summary>
    Private mIdBill As Long
    Private BillRow As DataRow
    ''' <summary>
    ''' This table is used exactly as given and is never queried here; its rows must have the
    ''' idOutcome, DateOutcome and Amount columns.
    ''' </summary>
    Private mBillHistory As DataTable

    Public Sub New(ByVal IdBill As Long, ByVal BillHistory As DataTable)
        MyBase.New()

        mIdBill = IdBill
        mBillHistory = BillHistory

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' fOutcome must be set before construction. For example, with Left 100, Width 600 and
        ' DPIFactor 1.0, this form goes to Left 650 and to fOutcome.Top plus 50.
        Me.Left = CInt(fOutcome.Left + fOutcome.Width - 50 * DPIFactor)
        Me.Top = CInt(fOutcome.Top + 50 * DPIFactor)
        ' Add any initialization after the InitializeComponent() call.
        LoadBill()
    End Sub

    Private Sub frmBillHistory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBillHistory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the button that Load disabled; the null check covers an outcome form that has
        ' already closed.
        If Not fOutcome Is Nothing Then fOutcome.btnBillHistory.Enabled = True
        If LoadedForms.Count > 0 Then RemoveForm("fBillHistory")
        Deactivating()
        fBillHistory = Nothing
    End Sub

    Private Sub frmBillHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MdiParent = fMain
        ' The button stays disabled for as long as this form is open; FormClosing enables it
        ' again.
        If Not fOutcome Is Nothing Then fOutcome.btnBillHistory.Enabled = False
        LoadedForms.Add(Me, "fBillHistory")
        Me.Text = "Ιστορικό τμηματικής εξόφλησης παραστατικού"
    End Sub

    Private Sub LoadBill()
        Dim Bill As Decimal
        Dim r As DataRow = Nothing
        Dim TotalAmount As Decimal = 0

        Bill = 0
        Exc = ""
        Try
            ' The reset ensures that an id with no matching row leaves BillRow as Nothing, which
            ' clears the label below.
            BillRow = Nothing
            ClearDataset()
            cmdTXT.CommandText = "SELECT Amount,FPA,(I.Title) AS InvoiceType,Receipt,DateBill,(SUP.Title) AS Supplier  " & _
                                 "FROM tblBills AS B " & _
                                 " JOIN LookupSuppliers AS SUP " & _
                                 " ON B.idSupplier=SUP.idSupplier " & _
                                 " JOIN LookupInvoiceTypes AS I " & _
                                 " ON B.idInvoiceType=I.ID " & _
                                 " WHERE idBill=" & mIdBill
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            ' Only the first row of the "bill" table is used.
            adGen.Fill(dsGen, "bill")
            If dsGen.Tables("bill").Rows.Count > 0 Then
                BillRow = dsGen.Tables("bill").Rows(0)
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        ' The label is written only if the query succeeded.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Try
                If Not BillRow Is Nothing Then
                    Bill = CDec(BillRow("Amount"))
                    lblBill.Text = "ΣΤΟΙΧΕΙΑ ΠΑΡΑΣΤΑΤΙΚΟΥ" & vbNewLine
                    lblBill.Text &= "======================" & vbNewLine
                    lblBill.Text = lblBill.Text & BillRow("InvoiceType") & " " & BillRow("Receipt") & vbNewLine
                    lblBill.Text = lblBill.Text & "Ημερομηνία: " & CDate(BillRow("DateBill")).ToString(FormatDateSimple) & vbNewLine
                    lblBill.Text = lblBill.Text & "Φ.Π.Α.: " & CDec(BillRow("FPA")).ToString("C") & vbNewLine
                    lblBill.Text = lblBill.Text & "Συνολικό ποσό: " & Bill.ToString("C") & vbNewLine & vbNewLine
                    lblBill.Text = lblBill.Text & "ΙΣΤΟΡΙΚΟ ΠΛΗΡΩΜΩΝ" & vbNewLine
                    lblBill.Text = lblBill.Text & "======================" & vbNewLine
                    ' Payments are listed in the order of mBillHistory's rows.
                    For Each r In mBillHistory.Rows
                        lblBill.Text = lblBill.Text & "ΕΝΤΑΛΜΑ " & r("idOutcome") & ", " & CDate(r("DateOutcome")).ToString(FormatDateSimple) & vbTab & CDec(r("Amount")).ToString("C") & vbNewLine
                    Next
                    ' The totals need at least one row, because SUM over an empty table yields
                    ' DBNull, which CDec cannot convert. For example, a bill of 1000 with payments
                    ' of 300 and 200 shows 500 paid and 500 owed.
                    If mBillHistory.Rows.Count > 0 Then
                        TotalAmount = CDec(mBillHistory.Compute("SUM(Amount)", ""))
                        lblBill.Text &= "======================" & vbNewLine
                        lblBill.Text &= "ΠΛΗΡΩΘΗΚΑΝ: " & TotalAmount.ToString("C") & vbNewLine
                        lblBill.Text &= "ΟΦΕΙΛΟΜΕΝΑ: " & (Bill - TotalAmount).ToString("C") & vbNewLine
                    End If
                Else
                    lblBill.Text = ""
                End If
                ' Places the caret at the start so the text is shown from the top with nothing
                ' selected.
                lblBill.SelectionStart = 0
                lblBill.SelectionLength = 0
            Catch ex As Exception
                Exc = ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

    End Sub

End Class
