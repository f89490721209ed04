' Lists expense receipts of the current budget in a grid, with a collapsible search panel whose
' controls become a SQL WHERE clause, and actions to edit, delete, pay, print and export the
' listed receipts. A search runs Criteria inside SQL, fills the shared dsGen with two result sets
' (receipts and their payment outcomes), merges the outcome fields into the receipt rows, and then
' BuildGrid formats the grid. SQL also loads the saved column order into DVColumns, so it must run
' before BuildGrid applies that order. SelPDA, kept current by the grid's SelectionChanged
' handler, is the row that the edit, outcome, print and delete actions work on. Other forms call
' back through SetSupplier and the two UpdateAPD overloads to push a chosen supplier or a changed
' receipt into this form without a new search.
Imports System.Text

Public Class frmPDAs
    Private tblSuppliers As DataTable
    ''' <summary>
    ''' Holds the receipts table last bound to the grid; ExportData passes it to the spreadsheet
    ''' export.
    ''' </summary>
    Private APDs As DataTable
    Private StrCriteria As StringBuilder
    Private PDAs As DataTable
    ''' <summary>
    ''' First selected grid row, or Nothing when nothing is selected; the edit, outcome, print and
    ''' delete actions all read their receipt from it.
    ''' </summary>
    Private SelPDA As DataGridViewRow
    ''' <summary>
    ''' Supplier picked through SetSupplier; its Tag holds the id that Criteria filters on, and
    ''' Nothing means no supplier filter.
    ''' </summary>
    Private Supplier As ListViewItem
    ''' <summary>
    ''' Both panel heights are kept as Object holding integers; lnkSearchForm_Click compares
    ''' pnlTop.Height against them to decide which way to toggle.
    ''' </summary>
    Private SearchPanelClosed As Object
    Private SearchPanelOpen As Object
    Private ExportFile As String
    ''' <summary>
    ''' True while a search rebinds and rebuilds the grid, so that the DisplayIndex changes made by
    ''' BuildGrid are not saved as a user column order.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column order read by LoadColumnOrder, with FieldName and INDX columns; Nothing makes
    ''' BuildGrid fall back to the natural column order.
    ''' </summary>
    Private DVColumns As DataView

#Region "General"
    Private Sub frmPDAs_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates refreshes the shared toolbar for
        ' it.
        ActivatedForm = Me
        ButtonStates()
    End Sub
    Private Sub frmPDAs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Reverses the registration made in Load and clears the global reference, so the menu item
        ' can open a new instance later.
        RemoveForm("fPDAs")
        Deactivating()
        fMain.mnuAPDs.Enabled = True
        fPDAs = Nothing
    End Sub
    Private Sub frmPDAs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ευρετήριο αποδείξεων δαπανών"
        Me.MdiParent = fMain
        ' The form registers under the key "fPDAs" and disables its own menu item, so only one
        ' instance is open at a time.
        LoadedForms.Add(Me, "fPDAs")
        fMain.mnuAPDs.Enabled = False
        Init()
    End Sub
    Private Sub Init()
        ' The open height is scaled by DPIFactor while the closed height is not; with a factor of
        ' 1.25 the open panel is CInt(231.25) = 231 pixels and the closed one stays 25.
        SearchPanelClosed = 25
        SearchPanelOpen = CInt(185 * DPIFactor)
        StrCriteria = New StringBuilder
        pnlTop.Height = SearchPanelOpen
        lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων δαπανών (κάντε κλικ για απόκρυψη)"
        grdAPDs.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdAPDs.AllowUserToOrderColumns = True
        ' Starts with every filter reset, so the first search with no user input returns all
        ' receipts of the budget.
        ClearFields()
    End Sub
    Private Sub ClearFields()
        txtAmountFrom.Text = ""
        txtAmountTo.Text = ""
        txtReceiptFrom.Text = ""
        txtReceiptTo.Text = ""
        ' The date pickers default to the budget year bounds but stay unchecked, and Criteria only
        ' adds a date condition for a checked picker.
        DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        DateFrom.Checked = False
        DateTo.Checked = False
        lblSupplier.Text = ""
        ' With both boxes of each pair checked, Criteria adds no type or payment filter, so the
        ' defaults mean everything.
        chkIsPaid.Checked = True
        chkNotPaid.Checked = True
        chkSales.Checked = True
        chkServices.Checked = True
        Supplier = Nothing
        lblSupplier.Text = "Όλοι οι συναλλασσόμενοι"
    End Sub
    Private Sub ExportData()
        ' Exports the receipts table as currently loaded, using the grid's columns, to the path
        ' chosen in mnuExportToExcel_Click.
        Dim XL As New clsExcelExport(APDs, grdAPDs.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListAPDs)

        Select Case XL.ExportToExcel()
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                ' For a failed export, shows whatever text is in the shared Exc variable.
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub
    ''' <summary>
    ''' Called by the supplier picker opened from btnSupplier_Click; the item must carry at least
    ''' three subitems (indexes 1 to 3) shown in the label, and its Tag is the supplier id used by
    ''' Criteria.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & ", Α.Φ.Μ.: " & Supplier.SubItems(2).Text & ", Δ.Ο.Υ.: " & Supplier.SubItems(3).Text
    End Sub
    ''' <summary>
    ''' Builds the WHERE clause from the search panel, joining each active filter with AND; for
    ''' example supplier tag 7, receipts from 10 and only the services box checked give "WHERE
    ''' SUP.idSupplier = 7 AND APD.idAPD &gt;= 10 AND APDType=1".
    ''' </summary>
    Private Function Criteria() As String
        Dim AmountFrom As String = ""
        Dim AmountTo As String = ""
        Dim NumSep As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        ' The builder is a field reused between calls, so it is emptied first; SQL calls this
        ' function twice per search and each call rebuilds the same text.
        StrCriteria.Remove(0, StrCriteria.Length)
        If Not Supplier Is Nothing Then
            StrCriteria.Append("SUP.idSupplier = " & Supplier.Tag)
        End If
        '
        If Trim(txtReceiptFrom.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APD.idAPD >= " & CInt(Trim(txtReceiptFrom.Text)))
            Else
                StrCriteria.Append(" AND APD.idAPD >= " & CInt(Trim(txtReceiptFrom.Text)))
            End If
        End If
        '
        If chkSales.Checked And Not chkServices.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APDType=2")
            Else
                StrCriteria.Append(" AND APDType=2")
            End If
        ElseIf Not chkSales.Checked And chkServices.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APDType=1")
            Else
                StrCriteria.Append(" AND APDType=1")
            End If
        End If
        If chkIsPaid.Checked And Not chkNotPaid.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("isPaid=1")
            Else
                StrCriteria.Append(" AND isPaid=1")
            End If
        ElseIf Not chkIsPaid.Checked And chkNotPaid.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("isPaid=0")
            Else
                StrCriteria.Append(" AND isPaid=0")
            End If
        End If
        '
        If Trim(txtReceiptTo.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APD.idAPD <= " & CInt(Trim(txtReceiptTo.Text)))
            Else
                StrCriteria.Append(" AND APD.idAPD <= " & CInt(Trim(txtReceiptTo.Text)))
            End If
        End If
        '
        If DateFrom.Checked Then
            If StrCriteria.Length = 0 Then
                ' DATEDIFF in days against the picker date keeps receipts dated on or after
                ' DateFrom, ignoring the time of day; the date text is formatted with
                ' FormatDateSimple.
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateAPD)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateAPD)>=0")
            End If
        End If
        If DateTo.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateAPD,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateAPD,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If
        '
        If Trim(txtAmountFrom.Text).Length > 0 Then
            ' Amounts are rewritten with a dot decimal and no other separators for the SQL text;
            ' with a comma culture "1.234,5" parses to 1234.5, prints as "1234,5" and becomes
            ' "1234.5".
            If NumSep = "," Then
                AmountFrom = CDec(txtAmountFrom.Text).ToString().Replace(".", "")
                AmountFrom = AmountFrom.Replace(",", ".")
            ElseIf NumSep = "." Then
                AmountFrom = CDec(txtAmountFrom.Text).ToString().Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APD.Amount >= " & AmountFrom)
            Else
                StrCriteria.Append(" AND APD.Amount >= " & AmountFrom)
            End If
        End If
        '
        If Trim(txtAmountTo.Text).Length > 0 Then
            If NumSep = "," Then
                AmountTo = CDec(txtAmountTo.Text).ToString().Replace(".", "")
                AmountTo = AmountTo.Replace(",", ".")
            ElseIf NumSep = "." Then
                AmountTo = CDec(txtAmountTo.Text).ToString().Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("APD.Amount <= " & AmountTo)
            Else
                StrCriteria.Append(" AND APD.Amount <= " & AmountTo)
            End If
        End If
        ' When no filter was added, "WHERE 1=1" still gives SQL a WHERE clause, so the " AND
        ' idBudget=" it appends next stays valid.
        If StrCriteria.Length > 1 Then
            Return "WHERE " & StrCriteria.ToString
        Else
            Return "WHERE 1=1"
        End If
    End Function
    ''' <summary>
    ''' Returns two statements in one batch: receipts of the current budget, then the payment
    ''' outcomes linked to receipts matching the same filter. A given Where replaces the panel's
    ''' criteria but the budget condition is still appended.
    ''' </summary>
    Private Function SQL(Optional ByVal Where As String = "") As String
        STRGen.Remove(0, STRGen.Length)
        ' Type, idDrawingBudget, BudgetCode, DateOutcome and idOutcome are empty placeholders in
        ' the first result set; SearchAPDs and UpdateAPD fill them from the second result set.
        STRGen.Append("SELECT APD.idAPD,isPaid,DateAPD,Reason,isCancelled,APDType,('') AS Type,")
        STRGen.Append("Amount,TaxAmount,StampAmount,PureAmount,SUP.Title AS Supplier,")
        STRGen.Append("('') AS idDrawingBudget,('') AS BudgetCode,(NULL) DateOutcome,(0) AS idOutcome")
        STRGen.Append(" FROM tblAPDs AS APD  ")
        STRGen.Append(" JOIN LookupSuppliers AS SUP ")
        STRGen.Append(" ON APD.idSupplier=SUP.idSupplier ")
        If Where.Length = 0 Then
            STRGen.Append(Criteria())
        Else
            STRGen.Append(Where)
        End If
        STRGen.Append(" AND idBudget=" & Organization.Budget.IdBudget & " ")
        STRGen.Append("ORDER BY idAPD DESC;")
        STRGen.Append("SELECT APD.idAPD,idOutcome,DateOutcome,O.idDrawingBudget,BudgetCode FROM tblOutcomes AS O")
        STRGen.Append(" JOIN tblAPDs AS APD ")
        STRGen.Append(" ON O.idAPD=APD.idAPD ")
        ' The two JOINs nest, so the supplier join's ON comes first and the budget drawing join's
        ' ON follows it; the supplier join is needed because Criteria may refer to SUP.idSupplier.
        STRGen.Append(" JOIN tblBudgetDrawing AS BD ")
        STRGen.Append(" JOIN LookupSuppliers AS SUP ")
        STRGen.Append(" ON APD.idSupplier=SUP.idSupplier ")
        STRGen.Append("ON O.idDrawingBudget=BD.idDrawingBudget ")
        If Where.Length = 0 Then
            STRGen.Append(Criteria())
        Else
            STRGen.Append(Where)
        End If
        STRGen.Append(" AND O.idBudget=" & Organization.Budget.IdBudget & ";")
        ' Loading the column order here, as a side effect of building the SQL, means DVColumns is
        ' ready before BuildGrid runs.
        LoadColumnOrder()
        Return STRGen.ToString
    End Function
    Private Sub LoadColumnOrder()
        Dim ColOrder As New clsGridColumnOrder(grdAPDs.Columns, clsGridColumnOrder.OrderPurposes.DPAs, -1)
        DVColumns = ColOrder.LoadColumnOrder()
    End Sub
    Private Sub SaveColumnOrder()
        Dim ColOrder As New clsGridColumnOrder(grdAPDs.Columns, clsGridColumnOrder.OrderPurposes.DPAs, -1)
        ColOrder.SaveColumnOrder()
    End Sub
    ''' <summary>
    ''' Runs a search with the panel's criteria, rebinds the grid to the result and rebuilds it; any
    ''' exception is logged and shown, and the grid is then not rebuilt.
    ''' </summary>
    Private Sub SearchAPDs()
        Dim APDRow As DataRow = Nothing
        Dim OutcomeRows() As DataRow = Nothing
        Exc = ""
        Try
            SelPDA = Nothing
            ' Suppresses column order saving until BuildGrid has finished rearranging the columns.
            isPopulating = True
            ClearDataset()
            cmdTXT.CommandText = SQL()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen)
            ' The result sets are named by position, so the order of the two SELECTs in SQL must
            ' not change.
            dsGen.Tables(0).TableName = "apds"
            dsGen.Tables(1).TableName = "outcomes"

            For Each APDRow In dsGen.Tables("apds").Rows
                ' Only types 1 and 2 get a label; any other value leaves the empty placeholder
                ' text.
                If APDRow("APDType") = 1 Then
                    APDRow("Type") = "Παροχή υπηρεσιών"
                ElseIf APDRow("APDType") = 2 Then
                    APDRow("Type") = "Πώληση αγαθών"
                End If
                If APDRow("isPaid") Then
                    OutcomeRows = dsGen.Tables("outcomes").Select("idAPD=" & APDRow("idAPD"))
                    ' Outcome data is copied only when exactly one outcome matches the receipt;
                    ' with none or several, the placeholders stay as selected.
                    If OutcomeRows.Length = 1 Then
                        APDRow("idDrawingBudget") = OutcomeRows(0)("idDrawingBudget")
                        APDRow("BudgetCode") = OutcomeRows(0)("BudgetCode")
                        APDRow("idOutcome") = OutcomeRows(0)("idOutcome")
                        APDRow("DateOutcome") = CDate(OutcomeRows(0)("DateOutcome")).ToString(FormatDateSimple)
                    End If
                End If
            Next
            grdAPDs.DataSource = dsGen.Tables("apds")
            APDs = dsGen.Tables("apds")
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        ' Reset after both success and failure so that later column moves by the user are saved
        ' again.
        isPopulating = False
    End Sub
    ''' <summary>
    ''' Refreshes one grid row in place after a receipt is changed elsewhere, without a full search.
    ''' The grid row is found by GridDataRow's idAPD while the query uses IdAPD; when several rows
    ''' match, the last one found is kept.
    ''' </summary>
    Public Sub UpdateAPD(ByVal IdAPD As Int64, ByVal GridDataRow As DataRow)
        Dim APDRow As DataRow = Nothing
        Dim GridRow As DataGridViewRow = Nothing
        Dim OutcomeRows() As DataRow = Nothing

        Exc = ""
        Try
            For Each Row As DataGridViewRow In grdAPDs.Rows
                If Row.Cells("idAPD").Value = GridDataRow("idAPD") Then GridRow = Row
            Next
            ClearDataset()
            ' The explicit WHERE bypasses the panel criteria, so the row is refreshed even if it
            ' no longer matches the current filter; only the budget condition still applies.
            cmdTXT.CommandText = SQL(" WHERE APD.idAPD = " & IdAPD)
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "apds"
            dsGen.Tables(1).TableName = "outcomes"
            For Each APDRow In dsGen.Tables("apds").Rows
                If APDRow("APDType") = 1 Then
                    APDRow("Type") = "Παροχή υπηρεσιών"
                ElseIf APDRow("APDType") = 2 Then
                    APDRow("Type") = "Πώληση αγαθών"
                End If
                If APDRow("isPaid") Then
                    OutcomeRows = dsGen.Tables("outcomes").Select("idAPD=" & APDRow("idAPD"))
                    If OutcomeRows.Length = 1 Then
                        APDRow("idDrawingBudget") = OutcomeRows(0)("idDrawingBudget")
                        APDRow("BudgetCode") = OutcomeRows(0)("BudgetCode")
                        APDRow("idOutcome") = OutcomeRows(0)("idOutcome")
                        APDRow("DateOutcome") = CDate(OutcomeRows(0)("DateOutcome")).ToString(FormatDateSimple)
                    End If
                End If
            Next
            ' Cells are written only when the query returned exactly one receipt and a matching
            ' grid row was found; otherwise the grid stays as it was.
            If dsGen.Tables("apds").Rows.Count = 1 Then
                APDRow = dsGen.Tables("apds").Rows(0)
                If Not GridRow Is Nothing Then
                    GridRow.Cells("isPaid").Value = APDRow("isPaid")
                    GridRow.Cells("Supplier").Value = APDRow("Supplier")
                    GridRow.Cells("Type").Value = APDRow("Type")
                    GridRow.Cells("Amount").Value = APDRow("Amount")
                    GridRow.Cells("TaxAmount").Value = APDRow("TaxAmount")
                    GridRow.Cells("StampAmount").Value = APDRow("StampAmount")
                    GridRow.Cells("PureAmount").Value = APDRow("PureAmount")
                    GridRow.Cells("idDrawingBudget").Value = APDRow("idDrawingBudget")
                    GridRow.Cells("BudgetCode").Value = APDRow("BudgetCode")
                    GridRow.Cells("idOutcome").Value = APDRow("idOutcome")
                    GridRow.Cells("DateAPD").Value = CDate(APDRow("DateAPD")).ToString(FormatDateSimple)
                    ' Unpaid receipts keep a NULL DateOutcome from the query, so the date is
                    ' formatted only when a value is present.
                    If APDRow("DateOutcome") IsNot DBNull.Value Then
                        GridRow.Cells("DateOutcome").Value = CDate(APDRow("DateOutcome")).ToString(FormatDateSimple)
                    Else
                        GridRow.Cells("DateOutcome").Value = DBNull.Value
                    End If
                End If
            End If
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Puts the first grid row with this receipt id back into the unpaid state: not paid, outcome
    ''' id 0 and no outcome date, without querying the database.
    ''' </summary>
    Public Sub UpdateAPD(ByVal IdAPD As Int64)
        Dim GridRow As DataGridViewRow = Nothing

        Exc = ""
        Try
            For Each Row As DataGridViewRow In grdAPDs.Rows
                If Row.Cells("idAPD").Value = IdAPD Then
                    Row.Cells("isPaid").Value = False
                    Row.Cells("idOutcome").Value = 0
                    Row.Cells("DateOutcome").Value = DBNull.Value
                    Exit For
                End If
            Next
        Catch E As Exception
            Exc = E.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected receipt only if it is unpaid and no receipt with a higher id exists in
    ''' tblAPDs; the count has no budget filter. For example, with 42 selected and a receipt 43
    ''' present, the count is 1 and deletion is refused.
    ''' </summary>
    Private Sub DeleteAPD()
        If SelPDA Is Nothing Then Exit Sub
        If SelPDA.Cells("isPaid").Value > 0 Then
            MsgBox("Η επιλεγμένη απόδειξη δαπανών δεν μπορεί να διαγραφεί επειδή έχει εκδοθεί ένταλμα πληρωμής!", MsgBoxStyle.Exclamation, MSGActCancel)
        Else
            Dim LastAPD As Integer = 0
            Exc = ""
            Try
                cmdTXT.CommandText = "SELECT COUNT(idAPD) FROM tblAPDs WHERE idAPD > " & SelPDA.Cells("idAPD").Value
                Conn.Open()
                LastAPD = cmdTXT.ExecuteScalar
            Catch E As Exception
                Exc = E.Message
            Finally
                Conn.Close()
                cmdSP.Parameters.Clear()
            End Try
            If Exc.Length > 0 Then
                LogError(New StackTrace(), Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            ElseIf LastAPD = 0 Then
                If MsgBox("Έχετε επιλέξει τη διαγραφή της επιλεγμένης απόδειξης δαπανών!" & vbNewLine & _
                            "Μετά τη διαγραφή, η απόδειξη δαπανών θα χαθεί οριστικά." & vbNewLine & _
                            "Προτείνεται η λήψη αντιγράφου ασφαλείας πριν από τη διαγραφή." & vbNewLine & _
                            "Να γίνει η διαγραφή;", MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then
                    Exit Sub
                Else
                    DoDeleteAPD()
                End If
            Else
                MsgBox("Η επιλεγμένη απόδειξη δαπανών δεν μπορεί να διαγραφεί επειδή δεν είναι η τελευταία εκδοθείσα!", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes the receipt and its tax rows, logs the action, removes the row from the bound table
    ''' and recomputes the organisation's unpaid tax total, all on one open connection.
    ''' </summary>
    Private Sub DoDeleteAPD()
        If SelPDA Is Nothing Then Exit Sub
        Dim AmountLeft As Decimal = 0
        Exc = ""
        Try
            Conn.Open()
            cmdTXT.CommandText = "DELETE FROM tblAPDs WHERE idAPD = " & SelPDA.Cells("idAPD").Value
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM tblTAX WHERE idAPD = " & SelPDA.Cells("idAPD").Value
            cmdTXT.ExecuteNonQuery()
            ' The log text is built from the grid cells before the bound row is deleted and SelPDA
            ' is cleared.
            LogUserAction(UserActions.DeleteAPD, "ΑΠ.Δ. " & SelPDA.Cells("idAPD").Value & ", " & CDate(SelPDA.Cells("DateAPD").Value).ToString(FormatDateSimple) & _
                ", " & SelPDA.Cells("Supplier").Value & ", " & CDec(SelPDA.Cells("Amount").Value).ToString("C"), False)
            ' Deleting through the DataRowView removes the row from the bound table, which drops
            ' it from the grid without a new search.
            CType(SelPDA.DataBoundItem, DataRowView).Delete()
            SelPDA = Nothing
            cmdTXT.CommandText = "SELECT SUM(TaxAmount) FROM tblTAX WHERE DatePaid IS NULL"
            Dim TaxSum As Object = cmdTXT.ExecuteScalar
            ' SUM returns NULL when no unpaid tax rows remain, so the total falls back to 0.
            If Not IsDBNull(TaxSum) Then AmountLeft = TaxSum
            Organization.Tax = AmountLeft
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Formats the freshly bound grid: hides the helper columns, sets headers, currency and date
    ''' formats, widths, sort order and read-only state. It also totals PureAmount, greys and
    ''' strikes out cancelled receipts, and applies the saved column order.
    ''' </summary>
    Private Sub BuildGrid()
        Dim Column As DataGridViewColumn = Nothing
        Dim Row As DataGridViewRow
        Dim SumAmounts As Decimal = 0
        Row = Nothing

        grdAPDs.Columns("idDrawingBudget").Visible = False
        grdAPDs.Columns("BudgetCode").Visible = False
        grdAPDs.Columns("idOutcome").Visible = False
        grdAPDs.Columns("APDType").Visible = False
        grdAPDs.Columns("isCancelled").Visible = False

        grdAPDs.Columns("idAPD").HeaderText = "Απόδειξη"
        grdAPDs.Columns("DateAPD").HeaderText = "Ημερομηνία"
        grdAPDs.Columns("Supplier").HeaderText = "Συμβαλλόμενος"
        grdAPDs.Columns("Type").HeaderText = "Είδος απόδειξης"
        grdAPDs.Columns("isPaid").HeaderText = "Εκδόθηκε ένταλμα"
        grdAPDs.Columns("Reason").HeaderText = "Αιτιολογία"
        grdAPDs.Columns("Amount").HeaderText = "Ποσό"
        grdAPDs.Columns("Amount").DefaultCellStyle.Format = "C"
        grdAPDs.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdAPDs.Columns("TaxAmount").HeaderText = "Φόρος"
        grdAPDs.Columns("TaxAmount").DefaultCellStyle.Format = "C"
        grdAPDs.Columns("TaxAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdAPDs.Columns("StampAmount").HeaderText = "Χαρτόσημο"
        grdAPDs.Columns("StampAmount").DefaultCellStyle.Format = "C"
        grdAPDs.Columns("StampAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdAPDs.Columns("PureAmount").HeaderText = "Πληρωτέο"
        grdAPDs.Columns("PureAmount").DefaultCellStyle.Format = "C"
        grdAPDs.Columns("PureAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdAPDs.Columns("DateOutcome").HeaderText = "Ημερ. Εντάλματος"

        grdAPDs.Columns("DateAPD").DefaultCellStyle.Format = FormatDateSimple
        grdAPDs.Columns("DateOutcome").DefaultCellStyle.Format = FormatDateSimple

        grdAPDs.Columns("idAPD").Width = 80
        grdAPDs.Columns("DateAPD").Width = 120
        grdAPDs.Columns("Type").Width = 130
        grdAPDs.Columns("isPaid").Width = 120
        grdAPDs.Columns("Amount").Width = 80
        grdAPDs.Columns("TaxAmount").Width = 80
        grdAPDs.Columns("StampAmount").Width = 80
        grdAPDs.Columns("PureAmount").Width = 80
        grdAPDs.Columns("Supplier").Width = 180
        grdAPDs.Columns("DateOutcome").Width = 150
        ' Sorts by receipt number, highest first, which matches the ORDER BY in SQL.
        grdAPDs.Sort(grdAPDs.Columns("idAPD"), System.ComponentModel.ListSortDirection.Descending)

        For Each Column In grdAPDs.Columns
            Column.ReadOnly = True
        Next

        For Each Row In grdAPDs.Rows
            ' The footer total adds PureAmount over every grid row, cancelled receipts included.
            SumAmounts += Row.Cells("PureAmount").Value
            If Row.Cells("isCancelled").Value Then
                Row.DefaultCellStyle.ForeColor = Color.Gray
                Row.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
            End If
        Next
        If Not DVColumns Is Nothing Then
            For Each DRV As DataRowView In DVColumns
                ' Saved entries whose FieldName no longer exists in the grid are skipped.
                If grdAPDs.Columns.Item(DRV("FieldName")) IsNot Nothing Then
                    grdAPDs.Columns(DRV("FieldName").ToString).DisplayIndex = DRV("INDX")
                End If
            Next
        Else
            Dim X As Integer = 0

            ' Without a saved order, each column's display position is set to its index in the
            ' collection.
            For Each Column In grdAPDs.Columns
                Column.DisplayIndex = X
                X += 1
            Next
        End If
        grdAPDs.ClearSelection()
        ' The row count and total describe the rows currently bound, which are the result of the
        ' last search.
        lblVouchers.Text = "Αποδείξεις δαπανών: " & grdAPDs.Rows.Count & "          Τρέχον σύνολο: " & SumAmounts.ToString("C")
    End Sub
#End Region

#Region "Search Panel"
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchAPDs()
    End Sub
    Private Sub chkServices_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServices.CheckedChanged
        ' The two type boxes cannot both be unchecked: unchecking the last one rechecks the other,
        ' so Criteria never has to handle an empty choice.
        If Not chkServices.Checked And Not chkSales.Checked Then
            chkSales.Checked = True
        End If
    End Sub
    Private Sub chkSales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSales.CheckedChanged
        If Not chkSales.Checked And Not chkServices.Checked Then
            chkServices.Checked = True
        End If
    End Sub
    Private Sub chkIsPaid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsPaid.CheckedChanged
        ' The same rule for the payment pair: at least one of paid and unpaid stays checked.
        If Not chkIsPaid.Checked And Not chkNotPaid.Checked Then
            chkNotPaid.Checked = True
        End If
    End Sub
    Private Sub chkNotPaid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotPaid.CheckedChanged
        If Not chkNotPaid.Checked And Not chkIsPaid.Checked Then
            chkIsPaid.Checked = True
        End If
    End Sub
#End Region

#Region "Grid"
    Private Sub grdAPDs_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdAPDs.ColumnDisplayIndexChanged
        ' Saves only moves the user makes; moves made while a search rebuilds the grid are
        ' ignored.
        If Not isPopulating Then SaveColumnOrder()
    End Sub
    Private Sub grdAPDs_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdAPDs.DataBindingComplete
        ' Leaves no row selected after binding, so SelPDA stays Nothing until the user clicks a
        ' row.
        grdAPDs.ClearSelection()
    End Sub
    Private Sub grdAPDs_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAPDs.SelectionChanged
        If grdAPDs.SelectedRows.Count > 0 Then
            SelPDA = grdAPDs.SelectedRows(0)
            ' The shared delete button is enabled only for an unpaid receipt of an active budget
            ' while neither the receipt edit form nor the payment form is open.
            fMain.btnDelete.Enabled = grdAPDs.Rows.Count > 0 And Organization.Budget.IsActive And _
                SelPDA.Cells("isPaid").Value = 0 And fAPD Is Nothing And fOutcomeAPD Is Nothing
        Else
            SelPDA = Nothing
            fMain.btnDelete.Enabled = False
        End If
    End Sub
#End Region

#Region "Context Menu"
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Edit, outcome and delete need a selected row and an active budget; delete also requires
        ' the user to be an admin or to have edit rights, and the same unpaid and no-open-form
        ' conditions as the toolbar button.
        mnuEdit.Enabled = grdAPDs.Rows.Count > 0 And Not SelPDA Is Nothing And Organization.Budget.IsActive
        mnuPrint.Enabled = grdAPDs.Rows.Count > 0 And Not SelPDA Is Nothing
        mnuDoPrint.Enabled = grdAPDs.Rows.Count > 0
        mnuExport.Enabled = grdAPDs.Rows.Count > 0
        mnuExportToExcel.Enabled = grdAPDs.Rows.Count > 0
        If Not SelPDA Is Nothing Then
            mnuOutcome.Enabled = SelPDA.Cells("isPaid").Value = 0 And Organization.Budget.IsActive
            mnuDelete.Enabled = SelPDA.Cells("isPaid").Value = 0 And Organization.Budget.IsActive And _
                fAPD Is Nothing And fOutcomeAPD Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        Else
            mnuOutcome.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Copies every cell of the selected row into a detached row with one column per grid column,
    ''' typed by the cell's value type, and passes it to the edit form; an already open edit form is
    ''' reloaded instead of opening a second one.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Dim APDRow As DataRow = Nothing
        Dim APDTable As New DataTable
        Dim DGVC As DataGridViewCell
        APDRow = Nothing

        For Each DGVC In SelPDA.Cells
            APDTable.Columns.Add(New DataColumn(DGVC.OwningColumn.Name, DGVC.ValueType))
        Next
        ' NewRow creates the row with the table's schema but does not add it to the table; it only
        ' carries the values.
        APDRow = APDTable.NewRow
        For Each DGVC In SelPDA.Cells
            APDRow(DGVC.OwningColumn.Name) = DGVC.Value
        Next
        If fAPD Is Nothing Then
            fAPD = New frmAPD(FormStates.Edit, SelPDA.Cells("idAPD").Value, APDRow)
            fAPD.StartPosition = FormStartPosition.CenterScreen
            fAPD.MdiParent = fMain
            fAPD.Show()
        Else
            fAPD.LoadAPD(FormStates.Edit, SelPDA.Cells("idAPD").Value, APDRow)
        End If
    End Sub
    ''' <summary>
    ''' Opens the receipt report for the selected receipt; when a report view is already open,
    ''' nothing happens.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fReportView Is Nothing Then
            fReportView = New frmReportView(SelPDA.Cells("idAPD").Value, frmReportView.ReportTypes.APD)
            fReportView.StartPosition = FormStartPosition.CenterScreen
            fReportView.MdiParent = fMain
            fReportView.Show()
        End If
    End Sub
    ''' <summary>
    ''' Refuses to issue a payment order when the receipt amount exceeds the organisation limit for
    ''' its type; for example, with a services limit of 1000, a type 1 receipt of 1200 is refused.
    ''' Types other than 1 and 2 are not checked.
    ''' </summary>
    Private Sub mnuOutcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutcome.Click
        If SelPDA.Cells("APDType").Value = 1 Then
            If SelPDA.Cells("Amount").Value > Organization.APDServicesLimit Then
                MsgBox("Δεν μπορεί να εκδοθεί ένταλμα πληρωμής επειδή το ποσό της απόδειξης δαπάνων υπερβαίνει το ανώτατο όριο (" & Organization.APDServicesLimit.ToString("c") & ") για παροχή υπηρεσιών.", MsgBoxStyle.Exclamation, MSGActCancel)
                Exit Sub
            End If
        ElseIf SelPDA.Cells("APDType").Value = 2 Then
            If SelPDA.Cells("Amount").Value > Organization.APDSalesLimit Then
                MsgBox("Δεν μπορεί να εκδοθεί ένταλμα πληρωμής επειδή το ποσό της απόδειξης δαπάνων υπερβαίνει το ανώτατο όριο (" & Organization.APDSalesLimit.ToString("c") & ") για πώληση αγαθών.", MsgBoxStyle.Exclamation, MSGActCancel)
                Exit Sub
            End If
        End If
        Dim APDRow As DataRow = Nothing
        Dim APDTable As New DataTable
        Dim DGVC As DataGridViewCell
        APDRow = Nothing

        For Each DGVC In SelPDA.Cells
            APDTable.Columns.Add(New DataColumn(DGVC.OwningColumn.Name, DGVC.ValueType))
        Next

        APDRow = APDTable.NewRow
        For Each DGVC In SelPDA.Cells
            APDRow(DGVC.OwningColumn.Name) = DGVC.Value
        Next
        ' The payment form is created for a new outcome with outcome id 0, or, if it is already
        ' open, is reused through NewAPDOutcome.
        If fOutcomeAPD Is Nothing Then
            fOutcomeAPD = New frmOutcomeAPD(FormStates.CreateNew, SelPDA.Cells("idAPD").Value, 0, APDRow)
            fOutcomeAPD.StartPosition = FormStartPosition.CenterScreen
            fOutcomeAPD.MdiParent = fMain
            fOutcomeAPD.Show()
        Else
            fOutcomeAPD.NewAPDOutcome(FormStates.CreateNew, SelPDA.Cells("idAPD").Value, 0, APDRow)
        End If
    End Sub
#End Region

    Private Sub txtReceiptFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceiptFrom.TextChanged
        If Trim(txtReceiptFrom.Text).Length > 0 Then
            ' Non-numeric text is cleared as it is typed, so Criteria's CInt conversion of these
            ' boxes gets numeric input.
            If Not IsNumeric(Trim(txtReceiptFrom.Text)) Then txtReceiptFrom.Text = ""
        End If
    End Sub
    Private Sub txtReceiptTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceiptTo.TextChanged
        If Trim(txtReceiptTo.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtReceiptTo.Text)) Then txtReceiptTo.Text = ""
        End If
    End Sub
    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' Keeps the start date within the budget year; the year's first day is built as day-first
        ' text and converted to a date for the comparison.
        If DateFrom.Value < "1/1/" & Organization.Budget.BudgetYear Then DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
    End Sub
    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        ' Keeps the end date within the budget year, clamping anything after the last day of the
        ' year to that day.
        If DateTo.Value > "31/12/" & Organization.Budget.BudgetYear Then DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
    End Sub
    ''' <summary>
    ''' Public entry to the same checks and confirmation as the context menu's delete.
    ''' </summary>
    Public Sub Delete()
        DeleteAPD()
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteAPD()
    End Sub
    Private Sub btnSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupplier.Click
        ' Opens the supplier picker with this form as its opener, or retargets and activates the
        ' one already open, so that its choice comes back through SetSupplier.
        If fSuppliers Is Nothing Then
            fSuppliers = New frmSuppliers(Me)
            fSuppliers.StartPosition = FormStartPosition.CenterScreen
            fSuppliers.MdiParent = fMain
            fSuppliers.Show()
        Else
            fSuppliers.Opener = Me
            fSuppliers.Activate()
        End If
    End Sub
    Private Sub lnkSearchForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkSearchForm.Click
        ' The toggle compares the current height with the open height; any other height counts as
        ' closed and opens the panel.
        If pnlTop.Height = SearchPanelOpen Then
            pnlTop.Height = SearchPanelClosed
            lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων δαπανών (κάντε κλικ για εμφάνιση)"
        Else
            pnlTop.Height = SearchPanelOpen
            lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων δαπανών (κάντε κλικ για απόκρυψη)"
        End If
    End Sub
    Private Sub ExportRecords()

    End Sub
    Private Sub PrintRecords()

    End Sub
    ''' <summary>
    ''' Collects the receipt ids of every grid row, in grid order, and opens the exporter for them
    ''' with True as its first argument; it does nothing while an exporter is already open.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        If fExporter Is Nothing Then
            Dim idAPDs As New List(Of Integer)
            Dim GridRow As DataGridViewRow

            Exc = ""
            Try
                For Each GridRow In grdAPDs.Rows
                    idAPDs.Add(CInt(GridRow.Cells("idAPD").Value))
                Next
                fExporter = New frmExporter(True, frmExporter.ReportTypes.APD, idAPDs)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch Ex As Exception
                Exc = Ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New StackTrace(), Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as mnuExport_Click but opens the exporter with False as its first argument.
    ''' </summary>
    Private Sub mnuDoPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoPrint.Click
        If fExporter Is Nothing Then
            Dim idAPDs As New List(Of Integer)
            Dim GridRow As DataGridViewRow

            Exc = ""
            Try
                For Each GridRow In grdAPDs.Rows
                    idAPDs.Add(CInt(GridRow.Cells("idAPD").Value))
                Next
                fExporter = New frmExporter(False, frmExporter.ReportTypes.APD, idAPDs)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch Ex As Exception
                Exc = Ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New StackTrace(), Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub
    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""
        ' The chosen path is stored in ExportFile before ExportData runs, because ExportData reads
        ' it from there.
        If SaveFL.ShowDialog() = DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub
End Class
