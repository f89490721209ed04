' Searches outcome, income or receipt cancellations by cancellation date range and number range,
' and shows them in a read-only grid with a context menu for editing a row or viewing its report.
' A search runs SearchCancellations, which takes its query from SQL. SQL builds the SELECT for the
' type chosen in cboCancelType, appends the WHERE text from Criteria, and calls LoadColumnOrder to
' load the stored column order into DVColumns. The filled table is bound to the grid, and
' BuildGrid then sets captions, widths, hidden columns and display order, recording the type in
' ShownCancelType. isPopulating blocks column-order saves while the grid is being filled and laid
' out, and SelCancellation tracks the selected row for the menu handlers.
Imports System.ComponentModel
Public Class frmCancellationIndex

    'Variables for storing criteria
    Dim StrCriteria As Text.StringBuilder
    ''' <summary>
    ''' Grid row now selected, or Nothing. SelectionChanged keeps it current and the menu handlers
    ''' read it.
    ''' </summary>
    Dim SelCancellation As DataGridViewRow
    ''' <summary>
    ''' Table filled by the last search. For receipts, its Receipt column is computed after the
    ''' fill.
    ''' </summary>
    Dim Cancellations As DataTable

    'Helper variable so we won't save the columns when grid is populating
    Dim isPopulating As Boolean
    'Column Order
    Dim DVColumns As DataView
    'Cancellation type of the columns now shown in the grid
    Dim ShownCancelType As CancelTypes


    ''' <summary>
    ''' The values 0, 1 and 2 match the constant CancelType column that SQL selects for each type,
    ''' so the menu handlers can tell what kind each grid row is.
    ''' </summary>
    Public Enum CancelTypes As Integer
        Outcomes
        Incomes
        Receipts
    End Enum

    Private Sub frmCancellationIndex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Pairs with Load: the menu entry disabled there is enabled again here, and the shared form
    ''' reference is cleared.
    ''' </summary>
    Private Sub frmCancellationIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fCancellationIndex")
        Deactivating()
        fMain.mnuCancellations.Enabled = True
        fCancellationIndex = Nothing
    End Sub

    Private Sub frmCancellationIndex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ευρετήριο ακυρώσεων"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fCancellationIndex")
        fMain.mnuCancellations.Enabled = False
        Init()
    End Sub

    ''' <summary>
    ''' Every combo item is a cComboItem holding a CancelTypes value as ID, and the other methods
    ''' cast SelectedItem back on that basis. ClearFields then selects the first item, Outcomes.
    ''' </summary>
    Private Sub Init()
        StrCriteria = New Text.StringBuilder
        cboCancelType.Items.Add(New cComboItem("ενταλμάτων πληρωμής", CancelTypes.Outcomes))
        cboCancelType.Items.Add(New cComboItem("ενταλμάτων είσπραξης", CancelTypes.Incomes))
        cboCancelType.Items.Add(New cComboItem("αποδείξεων είσπραξης", CancelTypes.Receipts))
        grdCancellations.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdCancellations.AllowUserToOrderColumns = True
        ClearFields()
    End Sub

    Private Sub ClearFields()
        ' The pickers default to the budget year's first and last day, with the day written first
        ' in the string. Checked is False, so there is no date filter unless the user ticks a
        ' picker.
        DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        DateFrom.Checked = False
        DateTo.Checked = False
        cboCancelType.SelectedIndex = 0
        txtIDFrom.Text = ""
        txtIDTo.Text = ""
        lblItemLabel.Text = "Α/Α εντάλματος"
    End Sub

    ''' <summary>
    ''' Each filter is joined with " AND " only when the builder already holds text. A type
    ''' condition always comes last, so the WHERE clause is never empty: isOutcome=1 for outcomes, 0
    ''' for incomes, and 1=1 for receipts, which need no type filter.
    ''' </summary>
    Private Function Criteria() As String
        Dim CancelType As CancelTypes
        CancelType = DirectCast(DirectCast(cboCancelType.SelectedItem, cComboItem).ID, CancelTypes)

        StrCriteria.Remove(0, StrCriteria.Length)
        If DateFrom.Checked = True Then
            ' DATEDIFF by DAY compares whole days, so a cancellation at any hour of the from day
            ' gives 0 and is kept.
            StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateCancel)>=0")
        End If
        If DateTo.Checked = True Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateCancel,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateCancel,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        ' Number bounds filter idInvoice for outcomes and incomes, and ReceiptNum for receipts.
        ' Text that is not a whole number is cleared and ignored rather than raising an error. For
        ' example, 12 and 20 with Outcomes give "idInvoice >= 12 AND idInvoice <= 20".
        If Trim(txtIDFrom.Text).Length > 0 Then
            If Long.TryParse(Trim(txtIDFrom.Text), Nothing) Then
                If CancelType = CancelTypes.Outcomes Or CancelType = CancelTypes.Incomes Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("idInvoice >= " & Trim(txtIDFrom.Text))
                    Else
                        StrCriteria.Append(" AND idInvoice >= " & Trim(txtIDFrom.Text))
                    End If
                ElseIf CancelType = CancelTypes.Receipts Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("ReceiptNum >= " & Trim(txtIDFrom.Text))
                    Else
                        StrCriteria.Append(" AND ReceiptNum >= " & Trim(txtIDFrom.Text))
                    End If
                End If
            Else
                txtIDFrom.Text = ""
            End If
        End If

        If Trim(txtIDTo.Text).Length > 0 Then
            If Long.TryParse(Trim(txtIDTo.Text), Nothing) Then
                If CancelType = CancelTypes.Outcomes Or CancelType = CancelTypes.Incomes Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("idInvoice <= " & Trim(txtIDTo.Text))
                    Else
                        StrCriteria.Append(" AND idInvoice <= " & Trim(txtIDTo.Text))
                    End If
                ElseIf CancelType = CancelTypes.Receipts Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append("ReceiptNum <= " & Trim(txtIDTo.Text))
                    Else
                        StrCriteria.Append(" AND ReceiptNum <= " & Trim(txtIDTo.Text))
                    End If
                End If
            Else
                txtIDTo.Text = ""
            End If
        End If

        If CancelType = CancelTypes.Outcomes Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" IC.isOutcome=1 ")
            Else
                StrCriteria.Append(" AND IC.isOutcome=1 ")
            End If
        ElseIf CancelType = CancelTypes.Incomes Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" IC.isOutcome=0 ")
            Else
                StrCriteria.Append(" AND IC.isOutcome=0 ")
            End If
        ElseIf CancelType = CancelTypes.Receipts Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" 1=1 ")
            Else
                StrCriteria.Append(" AND 1=1 ")
            End If
        End If


        ' The spaces on both sides let the result be appended straight after the FROM/JOIN text.
        Return " WHERE " & StrCriteria.ToString() & " "
    End Function

    ''' <summary>
    ''' The column aliases chosen here are the names BuildGrid and the menu handlers use, so they
    ''' must change together. The receipt query adds an empty Receipt column for SearchCancellations
    ''' to fill, and a Sumary subquery that totals the tblIncomes amounts of each receipt. Rows come
    ''' highest idCancel first.
    ''' </summary>
    Public Function SQL() As String
        Dim CancelType As CancelTypes
        CancelType = DirectCast(DirectCast(cboCancelType.SelectedItem, cComboItem).ID, CancelTypes)

        STRGen.Remove(0, STRGen.Length)
        If CancelType = CancelTypes.Outcomes Then
            STRGen.Append("SELECT idCancel,DateCancel,idInvoice,(DateOutcome) AS DateInvoice,Amount,Reason,(0) AS CancelType,BudgetCode,(OT.Title) AS OutcomeType FROM tblInvoiceCancellations AS IC ")
            STRGen.Append(" JOIN tblOutcomes AS O ")
            STRGen.Append(" ON IC.idInvoice=O.idOutcome ")
            STRGen.Append(" JOIN tblBudgetDrawing AS BD ")
            STRGen.Append(" ON O.idDrawingBudget=BD.idDrawingBudget ")
            STRGen.Append(" JOIN LookupOutcomeTypes AS OT ")
            STRGen.Append(" ON O.idOutcomeType=OT.ID ")
        ElseIf CancelType = CancelTypes.Incomes Then
            STRGen.Append("SELECT idCancel,DateCancel,idInvoice,(DateIncome) AS DateInvoice,Amount,Reason,(1) AS CancelType,BudgetCode,(IT.Title) AS IncomeType FROM tblInvoiceCancellations AS IC ")
            STRGen.Append(" JOIN tblIncomes AS I ")
            STRGen.Append(" ON IC.idInvoice=I.idIncome ")
            STRGen.Append(" JOIN tblBudgetDrawing AS BD ")
            STRGen.Append(" ON I.idDrawingBudget=BD.idDrawingBudget ")
            STRGen.Append(" JOIN LookupIncomeTypes AS IT ")
            STRGen.Append(" ON I.idIncomeType=IT.ID ")
        ElseIf CancelType = CancelTypes.Receipts Then
            STRGen.Append("SELECT idCancel,R.idReceipt,DateCancel,ReceiptNum,DateReceipt,('') AS Receipt,MainTitle,SubTitle,Reason,(2) AS CancelType,")
            STRGen.Append("(SELECT SUM(Amount) FROM tblIncomes WHERE idReceipt=R.idReceipt) AS Sumary ")
            STRGen.Append(" FROM tblReceiptCancellations AS IC ")
            STRGen.Append(" JOIN tblReceipts AS R ")
            STRGen.Append(" ON IC.idReceipt=R.idReceipt ")
            STRGen.Append(" JOIN ReceiptTemplates AS RT ")
            STRGen.Append(" ON R.idTemplate=RT.idTemplate ")
        End If
        STRGen.Append(Criteria())
        STRGen.Append(" ORDER BY idCancel DESC ")
        ' Loads the column order for the type about to be shown, so DVColumns is ready when
        ' BuildGrid runs after the fill.
        LoadColumnOrder()
        Return STRGen.ToString()
    End Function


    ''' <summary>
    ''' The key comes from the combo, the type the coming search will show. BuildGrid reads the
    ''' FieldName and INDX rows of DVColumns, and falls back to source order when DVColumns is
    ''' Nothing.
    ''' </summary>
    Private Sub LoadColumnOrder()
        Dim CancelType As CancelTypes
        Dim GridColumnOrder As clsGridColumnOrder = Nothing
        CancelType = DirectCast(DirectCast(cboCancelType.SelectedItem, cComboItem).ID, CancelTypes)
        If CancelType = CancelTypes.Outcomes Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledOutcomes, -1)
        ElseIf CancelType = CancelTypes.Incomes Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledIncomes, -1)
        ElseIf CancelType = CancelTypes.Receipts Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledReceipts, -1)
        End If
        DVColumns = GridColumnOrder.LoadColumnOrder()
    End Sub

    ''' <summary>
    ''' Uses the same key as LoadColumnOrder, taken from the type of the grid now shown.
    ''' </summary>
    Private Sub SaveColumnOrder()
        Dim CancelType As CancelTypes
        Dim GridColumnOrder As clsGridColumnOrder = Nothing
        ' The combo may have changed since the last search without a new one, so the key comes
        ' from the grid's layout and not from the combo. Otherwise the order of one type's columns
        ' would be saved under another type.
        CancelType = ShownCancelType
        If CancelType = CancelTypes.Outcomes Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledOutcomes, -1)
        ElseIf CancelType = CancelTypes.Incomes Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledIncomes, -1)
        ElseIf CancelType = CancelTypes.Receipts Then
            GridColumnOrder = New clsGridColumnOrder(grdCancellations.Columns, clsGridColumnOrder.OrderPurposes.CancelledReceipts, -1)
        End If
        GridColumnOrder.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Errors are caught and their message kept in Exc, so the connection is closed before the
    ''' error is logged and shown. BuildGrid runs only on success. isPopulating is set before
    ''' binding because binding and BuildGrid both change display indexes.
    ''' </summary>
    Private Sub SearchCancellations()
        Dim CancelType As CancelTypes
        Dim RCancel As DataRow = Nothing
        CancelType = DirectCast(DirectCast(cboCancelType.SelectedItem, cComboItem).ID, CancelTypes)
        Exc = ""
        Try
            ClearDataset()
            isPopulating = True
            cmdTXT.CommandText = SQL()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "cancellations")
            grdCancellations.DataSource = dsGen.Tables("cancellations")
            Cancellations = dsGen.Tables("cancellations")
            ' Builds the visible receipt text. For example, MainTitle "A", SubTitle "B" and
            ' ReceiptNum 7 give "A B No: 7". The source columns are hidden later by BuildGrid.
            If CancelType = CancelTypes.Receipts Then
                For Each RCancel In Cancellations.Rows
                    RCancel("Receipt") = RCancel("MainTitle") & " " & RCancel("SubTitle") & " No: " & RCancel("ReceiptNum")
                Next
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
            BuildGrid()
        End If
        isPopulating = False
    End Sub

    ''' <summary>
    ''' Columns are looked up by the aliases from SQL for the chosen type, so a column missing from
    ''' the query fails here. Helper columns are hidden, and every column is made read-only. Display
    ''' order then comes from DVColumns, or from source order when none is stored.
    ''' </summary>
    Private Sub BuildGrid()
        Dim CancelType As CancelTypes
        Dim dgvColumn As DataGridViewColumn = Nothing
        Dim r As DataGridViewRow = Nothing
        Dim dvRow As DataRowView
        Dim I As Integer
        CancelType = DirectCast(DirectCast(cboCancelType.SelectedItem, cComboItem).ID, CancelTypes)
        ' SaveColumnOrder reads this so that later user moves are saved under the type now on
        ' screen.
        ShownCancelType = CancelType

        grdCancellations.Columns("CancelType").Visible = False
        If CancelType = CancelTypes.Incomes Or CancelType = CancelTypes.Outcomes Then
            grdCancellations.Columns("BudgetCode").Visible = False
            If CancelType = CancelTypes.Incomes Then
                grdCancellations.Columns("IncomeType").Visible = False
            Else
                grdCancellations.Columns("OutcomeType").Visible = False
            End If
            grdCancellations.Columns("idCancel").HeaderText = "Αρ. ακύρωσης"
            grdCancellations.Columns("DateCancel").HeaderText = "Ημερ. ακύρωσης"
            grdCancellations.Columns("idInvoice").HeaderText = "Ένταλμα"
            grdCancellations.Columns("DateInvoice").HeaderText = "Ημερ. εντάλματος"
            grdCancellations.Columns("Amount").HeaderText = "Ποσό"
            grdCancellations.Columns("Reason").HeaderText = "Αιτιλογία ακύρωσης"
            grdCancellations.Columns("idCancel").Width = 120
            grdCancellations.Columns("DateCancel").Width = 120
            grdCancellations.Columns("idInvoice").Width = 120
            grdCancellations.Columns("DateInvoice").Width = 120
            grdCancellations.Columns("Amount").Width = 100
            grdCancellations.Columns("Reason").Width = 250
            grdCancellations.Columns("Amount").DefaultCellStyle.Format = "C"
        Else
            grdCancellations.Columns("idCancel").HeaderText = "Αρ. ακύρωσης"
            grdCancellations.Columns("MainTitle").Visible = False
            grdCancellations.Columns("SubTitle").Visible = False
            grdCancellations.Columns("ReceiptNum").Visible = False
            grdCancellations.Columns("idReceipt").Visible = False
            grdCancellations.Columns("Sumary").Visible = False
            grdCancellations.Columns("DateReceipt").HeaderText = "Ημερ. απόδειξης"
            grdCancellations.Columns("DateCancel").HeaderText = "Ημερ. ακύρωσης"
            grdCancellations.Columns("Receipt").HeaderText = "Απόδειξη"
            grdCancellations.Columns("Reason").HeaderText = "Αιτιλογία ακύρωσης"
            grdCancellations.Columns("idCancel").Width = 120
            grdCancellations.Columns("DateReceipt").Width = 130
            grdCancellations.Columns("DateCancel").Width = 120
            grdCancellations.Columns("Receipt").Width = 250
            grdCancellations.Columns("Reason").Width = 250
        End If

        For Each dgvColumn In grdCancellations.Columns
            dgvColumn.ReadOnly = True
        Next

        If DVColumns IsNot Nothing Then
            For Each dvRow In DVColumns
                ' Stored names with no matching grid column are skipped, so an entry left over
                ' from an older query does no harm.
                If grdCancellations.Columns.Item(dvRow("FieldName")) IsNot Nothing Then
                    grdCancellations.Columns(dvRow("FieldName").ToString()).DisplayIndex = dvRow("INDX")
                End If
            Next
        Else
            ' Resets the order to 0, 1, 2… so a layout left by the previous search does not carry
            ' over.
            I = 0
            For Each dgvColumn In grdCancellations.Columns
                dgvColumn.DisplayIndex = I
                I += 1
            Next
        End If

        ' Leaves no row preselected, so SelCancellation goes back to Nothing through
        ' SelectionChanged.
        grdCancellations.ClearSelection()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchCancellations()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Edit and view are offered only while a row is selected, because both handlers read
        ' SelCancellation's cells.
        mnuEdit.Enabled = Not SelCancellation Is Nothing
        mnuView.Enabled = Not SelCancellation Is Nothing
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        ' The first argument is True for outcome and income rows and False for receipts, taken
        ' from the row's constant CancelType column.
        fCancellation = New frmCancellation(SelCancellation.Cells("CancelType").Value = CancelTypes.Outcomes Or SelCancellation.Cells("CancelType").Value = CancelTypes.Incomes, SelCancellation, True)
        fCancellation.StartPosition = FormStartPosition.CenterScreen
        fCancellation.ShowDialog()
        fCancellation = Nothing
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        Dim CancelID As Integer
        CancelID = SelCancellation.Cells("idCancel").Value

        ' A report opens only when no report view exists, and otherwise the click does nothing.
        If fReportView Is Nothing Then
            If SelCancellation.Cells("CancelType").Value = CancelTypes.Outcomes Or SelCancellation.Cells("CancelType").Value = CancelTypes.Incomes Then
                fReportView = New frmReportView(CancelID, frmReportView.ReportTypes.InvoiceCancellation)
                fReportView.StartPosition = FormStartPosition.CenterScreen
                fReportView.MdiParent = fMain
                fReportView.Show()
            Else
                fReportView = New frmReportView(CancelID, frmReportView.ReportTypes.ReceiptCancellation)
                fReportView.StartPosition = FormStartPosition.CenterScreen
                fReportView.MdiParent = fMain
                fReportView.Show()
            End If
        End If
    End Sub


    Private Sub cboCancelType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCancelType.SelectedIndexChanged
        ' Only the label follows the combo. The grid keeps its old type until the next search.
        If DirectCast(cboCancelType.SelectedItem, cComboItem).ID = CancelTypes.Receipts Then
            lblItemLabel.Text = "Α/Α απόδειξης "
        Else
            lblItemLabel.Text = "Α/Α εντάλματος"
        End If
    End Sub

    Private Sub grdCancellations_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdCancellations.ColumnDisplayIndexChanged
        ' Saves only user drags, not the index changes made while populating.
        If isPopulating = False Then
            SaveColumnOrder()
        End If
    End Sub

    Private Sub grdCancellations_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCancellations.DataBindingComplete
        ' Clears the automatic selection made by binding, so no row looks chosen after a search.
        grdCancellations.ClearSelection()
    End Sub

    Private Sub grdCancellations_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCancellations.SelectionChanged
        ' With full-row selection, the first selected row is the one the menu acts on.
        If grdCancellations.SelectedRows.Count > 0 Then
            SelCancellation = grdCancellations.SelectedRows(0)
        Else
            SelCancellation = Nothing
        End If
    End Sub

End Class
