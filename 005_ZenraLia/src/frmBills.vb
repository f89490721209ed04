' Searches bills joined with their invoice type and supplier, shows them in a grid with a running
' total, and acts on the selected rows. Search text fields, dates, amounts, the unpaid check box,
' the invoice type combo and a supplier handed in through SetSupplier are turned into a WHERE
' clause by Criteria; SQL wraps it in the full query and loads the saved column order; SearchBills
' fills dsGen, binds the grid and calls BuildGrid. SelBill follows the grid selection and feeds
' the context menu actions (edit, delete, outcome, multi outcome, report, history, Excel export).
' isPopulating must be set around binding, so that SelectionChanged and the column order saver
' ignore the events the binding raises.
Imports System.Text
Imports System.Globalization

Public Class frmBills

#Region "Member variables..."
    ''' <summary>
    ''' Shared by Criteria and CriteriaForOutcomes; each one empties it first, so only the string a
    ''' call returns holds that call's clauses.
    ''' </summary>
    Private StrCriteria As StringBuilder
    ''' <summary>
    ''' Table from the last successful search, also bound to the grid; handed to the report and the
    ''' Excel export, and Nothing until SearchBills has run once.
    ''' </summary>
    Private Bills As DataTable
    ''' <summary>
    ''' Set by grdBills_SelectionChanged to the first entry of SelectedRows, or Nothing when nothing
    ''' is selected; edit, outcome and delete act on it.
    ''' </summary>
    Private SelBill As DataGridViewRow
    ''' <summary>
    ''' Supplier chosen through SetSupplier; its Tag is used as the supplier id in Criteria, and
    ''' Nothing means no supplier filter.
    ''' </summary>
    Private Supplier As ListViewItem
    Private Member As cMember
    ''' <summary>
    ''' Search panel heights are kept as Object holding Integers, so the Height comparison in
    ''' lnkSearchForm_LinkClicked is late bound.
    ''' </summary>
    Private SearchPanelClosed As Object
    Private SearchPanelOpen As Object
    ''' <summary>
    ''' Path picked in the save dialog, read by ExportData for the export and for the "file in use"
    ''' message.
    ''' </summary>
    Private ExportFile As String
    ''' <summary>
    ''' True while the grid is being filled or an outcome form is opening, so selection and column
    ''' reorder events are ignored.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column order from LoadColumnOrder; BuildGrid reads each row's FieldName and INDX to
    ''' set DisplayIndex.
    ''' </summary>
    Private DVColumns As DataView
#End Region

#Region "Form events..."
    Private Sub frmBills_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one in the shared ActivatedForm and refreshes button
        ' states each time it gets focus.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBills_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The bills report opened from this form is closed with it; the form then unregisters,
        ' re-enables its main menu item and clears fBills so a new instance can be opened.
        If fBillsReport IsNot Nothing Then fBillsReport.Close()
        RemoveForm("fBills")
        Deactivating()
        fMain.mnuBills.Enabled = True
        fBills = Nothing
    End Sub

    Private Sub frmBills_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Ευρετήριο πρόχειρου παραστατικών"
        ' Registering as an MDI child and disabling the menu item keeps a single instance, which
        ' FormClosing undoes.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fBills")
        fMain.mnuBills.Enabled = False
        Init()
    End Sub
#End Region

    Private Sub Init()

        'initialize variables
        SearchPanelClosed = 25
        ' Scaled for screen DPI; with DPIFactor 1.25 the value is 230 * 1.25 = 287.5, which CInt
        ' rounds to 288.
        SearchPanelOpen = CInt(230 * DPIFactor)
        ' The panel starts open, which matches the link text set next.
        pnlTop.Height = SearchPanelOpen
        lnkSearchForm.Text = "Κριτήρα αναζήτησης παραστατικών (κάντε κλικ για απόκρυψη)"

        'set string builder
        StrCriteria = New StringBuilder

        'set datagrid control properties
        grdBills.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' FullRowSelect lets SelectedRows hold the chosen rows, and MultiSelect lets bulk delete
        ' and multi outcome work on several bills.
        grdBills.AllowUserToOrderColumns = True
        grdBills.MultiSelect = True

        'populate reference data from db
        PopulateCombos()

        'clear search fields
        ClearFields()
    End Sub


    ''' <summary>
    ''' Fills the invoice type combo with types whose isForAPD is 0, after a leading "all types"
    ''' entry with ID 0; Criteria treats SelectedIndex 0 as no filter, so this entry must stay
    ''' first.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim dr As DataRow = Nothing
        Dim item As cComboItem = Nothing
        ' Exc is shared, so it is reset here so that the check after Finally only sees errors from
        ' this call.
        Exc = ""
        Try
            'get payments
            ClearDataset()
            cmdTXT.CommandText = "SELECT ID,Title FROM LookupInvoiceTypes WHERE isForAPD=0 ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen)
            ' Tables(0) is taken as the query result, so this depends on dsGen holding no older
            ' table at index 0.
            Dim dtTypes As DataTable = dsGen.Tables(0)

            'populate combo
            cboInvoiceType.Items.Add(New cComboItem("Όλα τα είδη παραστατικών", 0))
            For Each dr In dtTypes.Rows
                cboInvoiceType.Items.Add(New cComboItem(dr))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closing in Finally frees the connection whether or not the fill failed; the error is
            ' reported only after that.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Builds the same filters as Criteria but with bill columns qualified by the B alias and
    ''' without the supplier filter; only mnuHistory_Click uses it, passing it to the history report
    ''' together with Criteria().
    ''' </summary>
    Private Function CriteriaForOutcomes() As String
        Dim DecAmountFrom As String = ""
        Dim DecAmountTo As String = ""
        ' The current culture's decimal separator decides how typed amounts are turned into SQL
        ' literals with a dot.
        Dim sep As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        'initialize string builder
        StrCriteria.Remove(0, StrCriteria.Length)

        'invoice receipt fields
        If Trim(txtReceiptFrom.Text).Length > 0 Then
            ' Each clause checks whether the builder is still empty, so that only clauses after
            ' the first get the " AND " prefix.
            If StrCriteria.Length = 0 Then
                ' Single quotes are doubled before the value is wrapped in quotes and passed
                ' through GreekCharToASCII, so the comparison is text based: From 100 and To 200
                ' give B.Receipt >= '100' AND B.Receipt <= '200'.
                StrCriteria.Append("B.Receipt >= " & "'" & GreekCharToASCII(Trim(txtReceiptFrom.Text).Replace("'", "''") & "'"))
            Else
                StrCriteria.Append(" AND B.Receipt >= " & "'" & GreekCharToASCII(Trim(txtReceiptFrom.Text).Replace("'", "''") & "'"))
            End If
        End If
        If Trim(txtReceiptTo.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("B.Receipt <= " & "'" & GreekCharToASCII(Trim(txtReceiptTo.Text).Replace("'", "''") & "'"))
            Else
                StrCriteria.Append(" AND B.Receipt <= " & "'" & GreekCharToASCII(Trim(txtReceiptTo.Text).Replace("'", "''") & "'"))
            End If
        End If
        'dates
        If DateFrom.Checked = True Then
            If StrCriteria.Length = 0 Then
                ' DATEDIFF in days ignores the time part, so a bill dated on the From day itself
                ' still passes (difference 0).
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',B.DateBill)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',B.DateBill)>=0")
            End If
        End If
        If DateTo.Checked = True Then
            If StrCriteria.Length = 0 Then
                ' The arguments are reversed from the From clause, so DateBill must fall on or
                ' before the To day.
                StrCriteria.Append("DATEDIFF(DAY,B.DateBill,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,B.DateBill,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        'amounts fields
        If Trim(txtAmountFrom.Text).Length > 0 Then
            ' With a comma separator, text "1.234,5" becomes 1234.5 through CDec, ToString gives
            ' "1234,5", and the replacements give the SQL literal "1234.5".
            If sep = "," Then
                DecAmountFrom = CDec(txtAmountFrom.Text).ToString.Replace(".", "")
                DecAmountFrom = DecAmountFrom.Replace(",", ".")
            ElseIf sep = "." Then
                ' With a dot separator, ToString already gives "1234.5" and only commas are
                ' removed.
                DecAmountFrom = CDec(txtAmountFrom.Text).ToString.Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("B.Amount >= " & DecAmountFrom)
            Else
                StrCriteria.Append(" AND B.Amount >= " & DecAmountFrom)
            End If
        End If
        If Trim(txtAmountTo.Text).Length > 0 Then
            If sep = "," Then
                DecAmountTo = CDec(txtAmountTo.Text).ToString.Replace(".", "")
                DecAmountTo = DecAmountTo.Replace(",", ".")
            ElseIf sep = "." Then
                DecAmountTo = CDec(txtAmountTo.Text).ToString.Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("B.Amount <= " & DecAmountTo)
            Else
                StrCriteria.Append(" AND B.Amount <= " & DecAmountTo)
            End If
        End If

        'add check for status of payment
        If chkNotPaid.Checked = True Then
            If StrCriteria.Length = 0 Then
                ' isPaid is unqualified here; ClearFields checks the box by default, so a fresh
                ' search shows only unpaid bills.
                StrCriteria.Append("isPaid = 0 ")
            Else
                StrCriteria.Append(" AND isPaid = 0 ")
            End If
        End If

        'payment type
        If cboInvoiceType.SelectedIndex > 0 Then
            ' Index 0 is the "all types" entry, so only a real type adds a filter, using the ID of
            ' the selected cComboItem.
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("B.idInvoiceType =  " & CStr(CType(cboInvoiceType.SelectedItem, cComboItem).ID & " "))
            Else
                StrCriteria.Append(" AND B.idInvoiceType =  " & CStr(CType(cboInvoiceType.SelectedItem, cComboItem).ID & " "))
            End If
        End If

        'combine criteria
        If StrCriteria.Length > 1 Then
            ' Any appended clause is longer than one character, so this test only separates "no
            ' filter at all" from "some filter"; the "WHERE 1=1" branch keeps the query valid when
            ' nothing is set.
            Return "WHERE " & StrCriteria.ToString
        Else
            Return "WHERE 1=1"
        End If
    End Function
    ''' <summary>
    ''' Builds the WHERE clause used by SQL() and by the history report from the current search
    ''' fields; column names are left unqualified except SUP.idSupplier, so they must resolve
    ''' without ambiguity against the joins in SQL().
    ''' </summary>
    Private Function Criteria() As String
        Dim DecAmountFrom As String = ""
        Dim DecAmountTo As String = ""
        Dim sep As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        'initialize string builder
        StrCriteria.Remove(0, StrCriteria.Length)

        'supplier fields
        If Not Supplier Is Nothing Then
            ' As the first possible clause it needs no AND check; the Tag value is joined in as a
            ' numeric literal.
            StrCriteria.Append("SUP.idSupplier = " & Supplier.Tag)
        End If

        'invoice receipt fields
        If Trim(txtReceiptFrom.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("Receipt >= " & "'" & GreekCharToASCII(Trim(txtReceiptFrom.Text).Replace("'", "''") & "'"))
            Else
                StrCriteria.Append(" AND Receipt >= " & "'" & GreekCharToASCII(Trim(txtReceiptFrom.Text).Replace("'", "''") & "'"))
            End If
        End If
        If Trim(txtReceiptTo.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("Receipt <= " & "'" & GreekCharToASCII(Trim(txtReceiptTo.Text).Replace("'", "''") & "'"))
            Else
                StrCriteria.Append(" AND Receipt <= " & "'" & GreekCharToASCII(Trim(txtReceiptTo.Text).Replace("'", "''") & "'"))
            End If
        End If
        'dates
        If DateFrom.Checked = True Then
            If StrCriteria.Length = 0 Then
                ' Same day based lower bound as in CriteriaForOutcomes, on the unqualified
                ' DateBill column.
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateBill)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateBill)>=0")
            End If
        End If
        If DateTo.Checked = True Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateBill,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateBill,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        'amounts fields
        If Trim(txtAmountFrom.Text).Length > 0 Then
            If sep = "," Then
                ' Same conversion as in CriteriaForOutcomes: "1.234,5" with a comma separator ends
                ' up as "1234.5".
                DecAmountFrom = CDec(txtAmountFrom.Text).ToString.Replace(".", "")
                DecAmountFrom = DecAmountFrom.Replace(",", ".")
            ElseIf sep = "." Then
                DecAmountFrom = CDec(txtAmountFrom.Text).ToString.Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("Amount >= " & DecAmountFrom)
            Else
                StrCriteria.Append(" AND Amount >= " & DecAmountFrom)
            End If
        End If
        If Trim(txtAmountTo.Text).Length > 0 Then
            If sep = "," Then
                DecAmountTo = CDec(txtAmountTo.Text).ToString.Replace(".", "")
                DecAmountTo = DecAmountTo.Replace(",", ".")
            ElseIf sep = "." Then
                DecAmountTo = CDec(txtAmountTo.Text).ToString.Replace(",", "")
            End If
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("Amount <= " & DecAmountTo)
            Else
                StrCriteria.Append(" AND Amount <= " & DecAmountTo)
            End If
        End If

        'add check for status of payment
        If chkNotPaid.Checked = True Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("isPaid = 0 ")
            Else
                StrCriteria.Append(" AND isPaid = 0 ")
            End If
        End If

        'payment type
        If cboInvoiceType.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("idInvoiceType =  " & CStr(CType(cboInvoiceType.SelectedItem, cComboItem).ID & " "))
            Else
                StrCriteria.Append(" AND idInvoiceType =  " & CStr(CType(cboInvoiceType.SelectedItem, cComboItem).ID & " "))
            End If
        End If

        'combine criteria
        If StrCriteria.Length > 1 Then
            ' Returned text always starts with WHERE, so SQL() can append it straight after the
            ' joins.
            Return "WHERE " & StrCriteria.ToString
        Else
            Return "WHERE 1=1"
        End If
    End Function

    ''' <summary>
    ''' Exports the loaded Bills table, using the grid's columns, to ExportFile and reports the
    ''' outcome; on failure it shows whatever message the shared Exc holds.
    ''' </summary>
    Private Sub ExportData()
        ' Bills is the table from the last search; the export menu item is only enabled when the
        ' grid has rows.
        Dim tExportTo As clsExcelExport = New clsExcelExport(Bills, grdBills.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListBills)
        Select Case tExportTo.ExportToExcel()
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbCrLf & ExportFile & vbCrLf & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the full bill query in the shared STRGen; the selected column names are the ones
    ''' BuildGrid, UpdateBill, DeleteBills and the menu checks look up by name.
    ''' </summary>
    Function SQL() As String
        STRGen.Remove(0, STRGen.Length)
        STRGen.Append("SELECT idBill,DateBill,Receipt,INV.Title AS InvoiceType,Amount,idDrawingBudget,")
        STRGen.Append("SUP.Title AS Supplier,isPaid,isLocked ")
        STRGen.Append(" FROM tblBills AS BL ")
        STRGen.Append(" INNER JOIN LookupInvoiceTypes AS INV ")
        STRGen.Append(" ON BL.idInvoiceType=INV.ID ")
        STRGen.Append(" INNER JOIN LookupSuppliers AS SUP ")
        STRGen.Append(" ON BL.idSupplier=SUP.idSupplier ")
        ' Criteria() reads the search fields at the time the query is built.
        STRGen.Append(Criteria())
        ' The database order matches the descending DateBill sort that BuildGrid applies to the
        ' grid.
        STRGen.Append(" ORDER BY DateBill DESC")
        ' Loading the column order here, as a side effect of building the query, means DVColumns
        ' is current before BuildGrid uses it.
        LoadColumnOrder()
        Return STRGen.ToString
    End Function

    Private Sub LoadColumnOrder()
        ' Load and save use the same purpose and arguments, so the order saved by SaveColumnOrder
        ' is the one read back here.
        Dim tOrder As clsGridColumnOrder = New clsGridColumnOrder(grdBills.Columns, clsGridColumnOrder.OrderPurposes.Bills, -1)
        DVColumns = tOrder.LoadColumnOrder()
    End Sub

    ''' <summary>
    ''' Saves the grid's current column order; called on each display index change made outside
    ''' population.
    ''' </summary>
    Private Sub SaveColumnOrder()
        Dim tOrder As clsGridColumnOrder = New clsGridColumnOrder(grdBills.Columns, clsGridColumnOrder.OrderPurposes.Bills, -1)
        tOrder.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Runs the search: builds the SQL, fills the "bills" table, binds it to the grid and, only if
    ''' no error occurred, formats it through BuildGrid.
    ''' </summary>
    Private Sub SearchBills()

        Exc = ""

        Try
            ' Set before binding, so the selection and DisplayIndex events raised by binding and
            ' by BuildGrid do not change SelBill or save a column order.
            isPopulating = True
            'get bills from db
            ClearDataset()
            cmdTXT.CommandText = SQL()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "bills")
            ' Binding raises DataBindingComplete, which clears the selection and colors the rows.
            grdBills.DataSource = dsGen.Tables("bills")
            ' The same table object is kept for export and the report.
            Bills = dsGen.Tables("bills")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' BuildGrid indexes columns by name, which only exist after a successful bind, so it is
        ' skipped when an error was caught.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        ' Reset in every case, after BuildGrid has finished its DisplayIndex changes.
        isPopulating = False

    End Sub

    'called from frmBill after bill modification to update bill in grid
    Public Sub UpdateBill(ByVal IdBill As Long)
        ' Re-reads one bill with the same select and joins as SQL(), filtered by id, copies its
        ' values into the first grid row whose idBill matches, then recomputes the total and
        ' clears the selection.
        Dim dr As DataRow = Nothing
        Dim row As DataGridViewRow = Nothing
        Dim sum As Decimal = 0
        Exc = ""

        Try
            'get bill from db
            ClearDataset()
            STRGen.Remove(0, STRGen.Length)
            STRGen.Append("SELECT idBill,DateBill,Receipt,INV.Title AS InvoiceType,Amount,idDrawingBudget,")
            STRGen.Append("SUP.Title AS Supplier,isPaid,isLocked ")
            STRGen.Append(" FROM tblBills AS BL ")
            STRGen.Append(" INNER JOIN LookupInvoiceTypes AS INV ")
            STRGen.Append(" ON BL.idInvoiceType=INV.ID ")
            STRGen.Append(" INNER JOIN LookupSuppliers AS SUP ")
            STRGen.Append(" ON BL.idSupplier=SUP.idSupplier ")
            STRGen.Append(" WHERE idBill=" & IdBill)
            cmdTXT.CommandText = STRGen.ToString
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "bill")
            ' If the bill is no longer in the database, Rows(0) throws; the exception is caught
            ' and shown like any other error.
            dr = dsGen.Tables("bill").Rows(0)
            'find grid row 
            For Each row In grdBills.Rows
                ' Cell values are compared as Object through late binding; the loop stops at the
                ' first match.
                If row.Cells("idBill").Value = dr("idBill") Then
                    'update row
                    row.Cells("Receipt").Value = dr("Receipt")
                    row.Cells("Amount").Value = dr("Amount")
                    row.Cells("InvoiceType").Value = dr("InvoiceType")
                    row.Cells("Supplier").Value = dr("Supplier")
                    row.Cells("DateBill").Value = dr("DateBill")
                    row.Cells("isPaid").Value = dr("isPaid")
                    row.Cells("isLocked").Value = dr("isLocked")
                    row.Cells("idDrawingBudget").Value = dr("idDrawingBudget")
                    Exit For
                End If
            Next

            'calculate new sum
            For Each row In grdBills.Rows
                ' The total is recomputed over all grid rows rather than adjusted by the
                ' difference, so it reflects every value now in the grid.
                sum = sum + row.Cells("Amount").Value
            Next

            'update form caption
            lblVouchers.Text = "Εντάλματα: " & CStr(grdBills.Rows.Count) & "          Τρέχον σύνολο: " & sum.ToString("C")

            'clear selection
            SelBill = Nothing
            ' Clearing both the selection and SelBill stops the menu from acting on a row picked
            ' before the update.
            grdBills.ClearSelection()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Formats the freshly bound grid: hides internal columns, sets headers, widths and currency
    ''' format, sorts by date, makes every column read-only, applies the saved column order and
    ''' shows the row count and total.
    ''' </summary>
    Private Sub BuildGrid()

        Dim column As DataGridViewColumn = Nothing
        Dim sum As Decimal = 0

        'set column visibility
        grdBills.Columns("idBill").Visible = False
        ' Hidden columns stay readable in code: isLocked drives delete rules and idDrawingBudget
        ' the multi outcome check.
        grdBills.Columns("isLocked").Visible = False
        grdBills.Columns("idDrawingBudget").Visible = False

        'set header text
        grdBills.Columns("isPaid").HeaderText = "Εξοφλήθηκε"
        grdBills.Columns("DateBill").HeaderText = "Ημερομηνία"
        grdBills.Columns("Receipt").HeaderText = "Παραστατικό"
        grdBills.Columns("Amount").HeaderText = "Ποσό"
        grdBills.Columns("InvoiceType").HeaderText = "Είδος παραστ."
        grdBills.Columns("Supplier").HeaderText = "Προμηθευτής"
        
        'set column sizing
        grdBills.Columns("isPaid").Width = 90
        grdBills.Columns("DateBill").Width = 120
        grdBills.Columns("Receipt").Width = 100
        grdBills.Columns("Amount").Width = 120
        grdBills.Columns("InvoiceType").Width = 180
        grdBills.Columns("Supplier").Width = 220

        'set style
        grdBills.Columns("Amount").DefaultCellStyle.Format = "C"
        grdBills.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        'sort on date
        grdBills.Sort(grdBills.Columns("DateBill"), System.ComponentModel.ListSortDirection.Descending)
        
        'set columns read-only
        For Each column In grdBills.Columns
            ' All columns are read-only; changes go through the bill edit form and come back
            ' through UpdateBill.
            column.ReadOnly = True
        Next

        'increase total sum
        For Each row As DataGridViewRow In grdBills.Rows
            ' Adds up Amount for every row; rows of 10.00, 20.50 and 5.25 give 35.75, shown in
            ' currency format.
            sum = sum + row.Cells("Amount").Value
        Next

        'Set column order
        If DVColumns IsNot Nothing Then
            ' Saved entries whose FieldName is not a grid column are skipped, so a stale saved
            ' order does not throw here.
            For Each DRV As DataRowView In DVColumns
                If grdBills.Columns(DRV("FieldName")) IsNot Nothing Then grdBills.Columns(DRV("FieldName").ToString).DisplayIndex = DRV("INDX")
            Next
        Else
            ' With no saved order, display order follows the columns' order in the collection.
            Dim i As Integer = 0
            For Each column In grdBills.Columns
                column.DisplayIndex = i
                i += 1
            Next
        End If

        'clear selection
        grdBills.ClearSelection()

        'set form caption
        lblVouchers.Text = "Παραστατικά: " & CStr(grdBills.Rows.Count) & "          Τρέχον σύνολο: " & sum.ToString("C")

    End Sub

    ''' <summary>
    ''' Resets every search field to its default; the date pickers get the budget year's first and
    ''' last day but stay unchecked, so no date filter applies until the user checks one.
    ''' </summary>
    Private Sub ClearFields()
        'reset fields
        txtAmountFrom.Text = ""
        txtAmountTo.Text = ""
        txtReceiptFrom.Text = ""
        txtReceiptTo.Text = ""
        ' The value is built as a day-first string, so it only converts correctly under a
        ' day/month date order.
        DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        DateFrom.Checked = False
        DateTo.Checked = False
        chkNotPaid.Checked = True
        Supplier = Nothing
        Member = Nothing
        lblSupplier.Text = "Όλοι οι προμηθευτές"
        ' Depends on PopulateCombos, called earlier in Init, having added the "all types" entry at
        ' index 0.
        cboInvoiceType.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Public so a supplier list can hand back the chosen item; it must have at least three
    ''' sub-items, since SubItems(1) and SubItems(2) are shown in the label.
    ''' </summary>
    Public Sub SetSupplier(ByVal LST As ListViewItem)
        Supplier = LST
        lblSupplier.Text = Supplier.Text & ": " & Supplier.SubItems(1).Text & vbCrLf
        lblSupplier.Text = lblSupplier.Text & "Α.Φ.Μ.: " & Supplier.SubItems(2).Text
    End Sub


    ''' <summary>
    ''' Public entry for removing a bill that was already deleted from the database elsewhere: it
    ''' removes the matching row from the bound table, then recomputes the count and total.
    ''' </summary>
    Public Sub DeleteBill(ByVal IdBill As Long)
        Dim row As DataGridViewRow = Nothing
        Dim sum As Decimal = 0
        Exc = ""

        Try
            'remove selection
            SelBill = Nothing

            'find grid row (we don't need to delete from db because it is already done)
            For Each row In grdBills.Rows
                If row.Cells("idBill").Value = IdBill Then
                    'remove row
                    CType(row.DataBoundItem, DataRowView).Delete()
                    Exit For
                End If
            Next

            'calculate new sum
            For Each row In grdBills.Rows
                sum = sum + row.Cells("Amount").Value
            Next

            'update form caption
            lblVouchers.Text = "Παραστατικά: " & CStr(grdBills.Rows.Count) & "    Τρέχον σύνολο: " & sum.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes each selected, unlocked bill from the database with a log
    ''' entry, then removes the selected rows from the grid and refreshes the count and total.
    ''' </summary>
    Private Sub DeleteBills()

        'terminate processing if no row is selected
        If SelBill Is Nothing Then Exit Sub

        'get user confirmation if deleted data are more than one
        If grdBills.SelectedRows.Count = 1 Then
            ' The wording differs for one or several rows; the multi-row message warns that bills
            ' in partial payment are not deleted.
            If MsgBox("Έχετε επιλέξει τη διαγραφή του επιλεγμένου παραστατικού!" & vbCrLf & MSGSure, MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Έχετε επιλέξει τη διαγραφή των επιλεγμένων παραστατικών!" & vbCrLf & "Ωστόσο παραστατικά που συμμετέχουν σε διαδικασία τμηματικής εξόφλησης δεν θα διαγραφούν." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then Exit Sub
        End If

        'instantiate variables
        Dim bRow As DataGridViewRow = Nothing
        Dim SelRows As DataGridViewSelectedRowCollection = Nothing
        Dim sum As Decimal = 0

        'delete selected rows from the database
        Exc = ""
        Try
            'open db connection
            Conn.Open()

            ' All database work finishes before any grid row is removed, so cell values are still
            ' readable for the log entries.
            SelRows = grdBills.SelectedRows
            'remove rows from database
            For Each bRow In grdBills.SelectedRows
                ' isLocked is an Object cell value, negated through late binding; locked bills get
                ' no DELETE.
                If Not bRow.Cells("isLocked").Value Then
                    'delete bill
                    cmdTXT.CommandText = "DELETE FROM tblBills WHERE idBill = " & bRow.Cells("idBill").Value
                    ' Each unlocked bill runs its own DELETE on the already open connection and is
                    ' then logged with its date, type, receipt, supplier and amount.
                    cmdTXT.ExecuteNonQuery()
                    'log user action
                    LogUserAction(UserActions.BillDelete, CDate(bRow.Cells("DateBill").Value).ToString(FormatDateSimple) & ", " & bRow.Cells("InvoiceType").Value & " " & ", " & bRow.Cells("Receipt").Value & ", " & ", " & bRow.Cells("Supplier").Value & ", " & CDec(bRow.Cells("Amount").Value).ToString("C"))
                End If
            Next
            
            'reset selected row
            SelBill = Nothing

            'remove rows from grid
            For Each bRow In SelRows
                ' The grid rows are removed through their bound DataRowView, after the database
                ' loop.
                CType(bRow.DataBoundItem, DataRowView).Delete()
            Next

            'calculate new sum
            For Each bRow In grdBills.Rows
                ' Recomputed over the rows left in the grid.
                sum = sum + bRow.Cells("Amount").Value
            Next
            SelRows = Nothing

            'update form caption
            lblVouchers.Text = "Παραστατικά: " & CStr(grdBills.Rows.Count) & "          Τρέχον σύνολο: " & sum.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Opens the multi outcome form for the selected bills only if every one has budget data
    ''' (idDrawingBudget not 0), is not locked and is not paid; otherwise it lists the reasons found
    ''' and stops.
    ''' </summary>
    Private Sub CreateMultiOutcomes()
        Dim IsLocked As Boolean = False
        Dim NotBudgeted As Boolean = False
        Dim IsPaid As Boolean = False
        ' This local MSGError hides the shared MSGError used as a title elsewhere in this form.
        Dim MSGError As String = ""
        Dim flag As Boolean = True

        'check selected to see if all conditions for multiple outcome creation are met
        For Each BRow As DataGridViewRow In grdBills.SelectedRows
            'check if is not budgeted
            If BRow.Cells("idDrawingBudget").Value = 0 Then
                NotBudgeted = True
                flag = False
            End If

            'check if is already locked
            If CBool(BRow.Cells("isLocked").Value) Then
                IsLocked = True
                flag = False
            End If

            'check if is already paid
            If CBool(BRow.Cells("isPaid").Value) Then
                IsPaid = True
                flag = False
            End If
        Next

        'show error message if necessary
        If Not flag Then
            'create message
            If NotBudgeted Then
                MSGError += "Ένα ή περισσότερα από τα επιλεγμένα παραστατικά δεν έχουν στοιχεία προϋπολογισμού." & vbCrLf
            End If
            ' Paid and locked are exclusive in the message: if the selection has one paid and one
            ' locked bill, only the paid line is shown, plus the budget line if any bill lacks
            ' budget data.
            If IsPaid Then
                MSGError += "Ένα ή περισσότερα από τα επιλεγμένα παραστατικά έχουν ήδη εξοφληθεί." & vbCrLf
            ElseIf IsLocked Then
                MSGError += "Ένα ή περισσότερα από τα επιλεγμένα παραστατικά συμμετέχουν σε διαδικασία τμηματικής εξόφλησης." & vbCrLf
            End If
            'show message
            MsgBox("Η μαζική εξόφληση δεν είναι δυνατή επειδή:" & vbCrLf & MSGError, MsgBoxStyle.Exclamation, MSGActCancel)
        Else
            'open outcome-multi form
            fOutcomeMulti = New frmOutcomeMulti(grdBills.SelectedRows)
            fOutcomeMulti.StartPosition = FormStartPosition.CenterScreen
            ' Shown modally, so this form waits until the multi outcome form closes.
            fOutcomeMulti.ShowDialog()
        End If

    End Sub

#Region "Form buttons..."
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub
#End Region

#Region "Amount fields..."
    ''' <summary>
    ''' Removes the euro sign that ShowEuro adds on Leave, so the user edits a plain number.
    ''' </summary>
    Private Sub txtAmountFrom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountFrom.GotFocus
        If Trim(txtAmountFrom.Text).Length > 0 Then
            txtAmountFrom.Text = Trim(txtAmountFrom.Text.Replace("€", ""))
        End If
    End Sub
    Private Sub txtAmountTo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountTo.GotFocus
        If Trim(txtAmountTo.Text).Length > 0 Then
            txtAmountTo.Text = Trim(txtAmountTo.Text.Replace("€", ""))
        End If
    End Sub
    Private Sub txtAmountFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountFrom.Leave
        If Trim(txtAmountFrom.Text).Length > 0 Then
            ' Formatting is applied only to non-empty text, so an empty field stays empty and adds
            ' no amount filter.
            ShowEuro(txtAmountFrom)
        End If
    End Sub
    Private Sub txtAmountTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountTo.Leave
        If Trim(txtAmountTo.Text).Length > 0 Then
            ShowEuro(txtAmountTo)
        End If
    End Sub
    Private Sub txtAmountFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountFrom.TextChanged
        If Trim(txtAmountFrom.Text).Length > 0 Then
            ' Any non-numeric entry clears the whole field at once; typing "12a" leaves it empty.
            If Not IsNumeric(Trim(txtAmountFrom.Text)) Then txtAmountFrom.Text = ""
        End If
    End Sub
    Private Sub txtAmountTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountTo.TextChanged
        If Trim(txtAmountTo.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtAmountTo.Text)) Then txtAmountTo.Text = ""
        End If
    End Sub
#End Region

#Region "Context menu events..."

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchBills()
    End Sub

    ''' <summary>
    ''' Every option is first disabled, then enabled from the current selection and the user's
    ''' rights.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        'disable actions
        mnuDelete.Enabled = False
        mnuEdit.Enabled = False
        mnuOutcome.Enabled = False

        'Check row selection to set enabled status of other options
        If grdBills.SelectedRows.Count = 1 And SelBill IsNot Nothing Then
            'only if a single row is selected, edit/outcome options are allowed
            mnuEdit.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData
            ' Outcome needs exactly one selected row that is not paid; isPaid is an Object negated
            ' through late binding.
            mnuOutcome.Enabled = Not SelBill.Cells("isPaid").Value And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        End If

        ' Delete also needs no bill open for edit (fBill is Nothing), so a bill being edited
        ' cannot be removed under it.
        If grdBills.SelectedRows.Count > 0 Then
            'when any rows are selected the delete option is allowed only if
            'user has the rights and no bill is open for modification
            If grdBills.SelectedRows.Count = 1 Then
                'only 1 bill is selected --> check if it is locked
                mnuDelete.Enabled = fBill Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData) And Not grdBills.SelectedRows(0).Cells("isLocked").Value
            Else
                'more than one bill is selected --> in that case checks for islocked cell value is not possible
                '(multiple different values) --> instead locked bills are skipped on deletion
                mnuDelete.Enabled = fBill Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            End If
        End If
        'printing and report option depend on presense of at least 1 row
        mnuView.Enabled = grdBills.Rows.Count > 0
        ' Report, export and history need rows in the grid, not a selection.
        mnuExportToExcel.Enabled = grdBills.Rows.Count > 0
        'show history option
        mnuHistory.Enabled = grdBills.Rows.Count > 0
        'mult-outcome only if more than one is selected
        mnuMultiOutcome.Enabled = grdBills.SelectedRows.Count > 1 And (LoggedUser.IsAdmin Or LoggedUser.EditData)
    End Sub
#End Region


    Private Sub grdBills_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdBills.ColumnDisplayIndexChanged
        ' Saves the order after each column move by the user; display index changes made during
        ' population are skipped.
        If Not isPopulating Then SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Runs after every bind: clears the selection and colors rows by isPaid, dark blue for paid
    ''' and dark green for unpaid.
    ''' </summary>
    Private Sub grdBills_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdBills.DataBindingComplete
        'clear any selection
        grdBills.ClearSelection()

        'set font color based on status
        Dim row As DataGridViewRow
        For Each row In grdBills.Rows
            If CBool(row.Cells("isPaid").Value) Then
                row.DefaultCellStyle.ForeColor = Color.DarkBlue
            Else
                row.DefaultCellStyle.ForeColor = Color.DarkGreen
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps SelBill in step with the grid and enables the main toolbar delete button only when the
    ''' budget is active and no outcome, income or APD form is open.
    ''' </summary>
    Private Sub grdBills_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBills.SelectionChanged

        'reset bill selected
        If isPopulating Then Exit Sub
        If grdBills.SelectedRows.Count > 0 Then
            ' With several rows selected, SelBill holds only SelectedRows(0); edit and outcome are
            ' enabled only for a single selection.
            SelBill = grdBills.SelectedRows(0)
            fMain.btnDelete.Enabled = grdBills.Rows.Count > 0 And Organization.Budget.IsActive And fOutcome Is Nothing And fIncome Is Nothing And fAPD Is Nothing And fOutcomeAPD Is Nothing
        Else
            SelBill = Nothing
            fMain.btnDelete.Enabled = False
        End If

    End Sub

#Region "Grid buttons..."

    ''' <summary>
    ''' Copies the selected row, hidden columns included, into a detached DataRow whose columns are
    ''' named and typed like the grid's, then opens the bill form for editing or reloads the open
    ''' one.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow = Nothing
        Dim cell As DataGridViewCell = Nothing

        'build data table for the bill
        For Each cell In SelBill.Cells
            ' Each column takes the cell's ValueType, so the row matches the grid's data types.
            dt.Columns.Add(New DataColumn(cell.OwningColumn.Name, cell.ValueType))
        Next
        dr = dt.NewRow()
        For Each cell In SelBill.Cells
            dr(cell.OwningColumn.Name) = cell.Value
        Next

        'open and load bill for edit
        If fBill Is Nothing Then
            fBill = New frmBill(FormStates.Edit, SelBill.Cells("idBill").Value, dr)
            fBill.StartPosition = FormStartPosition.CenterScreen
            fBill.MdiParent = fMain
            fBill.Show()
        Else
            ' An already open bill form is reused and reloaded with this bill rather than a second
            ' one being created.
            fBill.LoadBill(FormStates.Edit, SelBill.Cells("idBill").Value, dr)
        End If

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteBills()
    End Sub


    ''' <summary>
    ''' Opens the supplier list with this form as opener, or reuses the open one and points its
    ''' Opener here, so its choice reaches this form.
    ''' </summary>
    Private Sub btnSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupplier.Click
        'open supplier form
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

    Private Sub lnkSearchForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        ' Whichever height the panel is not at now is applied, with the matching show/hide link
        ' text.
        If pnlTop.Height = SearchPanelClosed Then
            pnlTop.Height = SearchPanelOpen
            lnkSearchForm.Text = "Κριτήρα αναζήτησης παραστατικών (κάντε κλικ για απόκρυψη)"
        Else
            pnlTop.Height = SearchPanelClosed
            lnkSearchForm.Text = "Κριτήρα αναζήτησης παραστατικών (κάντε κλικ για εμφάνηση)"
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Opens a new outcome form, or resets the open one with CreateNew, then adds the selected bill
    ''' to it by id; isPopulating is held true meanwhile.
    ''' </summary>
    Private Sub mnuOutcome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOutcome.Click

        'set flag to avoid click events on form
        isPopulating = True

        'open Outcome form
        If fOutcome Is Nothing Then
            fOutcome = New frmOutcome(FormStates.CreateNew, 0, Nothing)
            fOutcome.StartPosition = FormStartPosition.CenterScreen
            fOutcome.MdiParent = fMain
            fOutcome.Show()
        Else
            fOutcome.CreateNew()
        End If

        'insert bill
        fOutcome.InsertBill(SelBill.Cells("idBill").Value)

        'reset flag
        isPopulating = False
    End Sub

    Private Sub mnuView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Click
        If fBillsReport Is Nothing Then
            ' The report gets the loaded table with the grid's current sort column and order; an
            ' open report is reloaded through LoadData.
            fBillsReport = New frmBillsReport(Bills, grdBills.SortedColumn, grdBills.SortOrder)
            fBillsReport.StartPosition = FormStartPosition.CenterScreen
            fBillsReport.MdiParent = fMain
            fBillsReport.Show()
        Else
            fBillsReport.LoadData(Bills, grdBills.SortedColumn, grdBills.SortOrder)
        End If
    End Sub

    ''' <summary>
    ''' The history report gets both criteria strings as they are now; if it is already open nothing
    ''' happens, so its criteria stay as they were when it opened.
    ''' </summary>
    Private Sub mnuHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        'open bill history form if not already open
        If fBillHistReport Is Nothing Then
            fBillHistReport = New frmBillHistReport(Criteria(), CriteriaForOutcomes())
            fBillHistReport.StartPosition = FormStartPosition.CenterScreen
            fBillHistReport.MdiParent = fMain
            fBillHistReport.Show()
        End If
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click

        'call save file dialog
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        ' FileName is cleared so each export starts without a preset name; only an OK result
        ' stores the path and exports.
        SaveFL.FileName = ""
        If SaveFL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'export data
            ExportFile = SaveFL.FileName
            ExportData()
        End If

    End Sub

    ''' <summary>
    ''' Validation and opening of the form are done in CreateMultiOutcomes.
    ''' </summary>
    Private Sub mnuMultiOutcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultiOutcome.Click
        CreateMultiOutcomes()
    End Sub

End Class
