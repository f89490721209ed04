' Shows one member's or friend's charges and credits for the current budget year within a date
' range, grouped by price item with subtotal and total rows and an outstanding balance. Load
' registers the form, Init fills the price-item combo and ClearFields sets the default dates.
' Calculate stores the member id, fills the shared dsGen from the usp_GetChargesCredits procedure
' and a member-details query, then BuildGrids turns the raw rows into grouped tables bound to the
' two grids. Synthetic rows carry an id of zero or below; the styling, menu and toolbar handlers
' use that to tell them from real charges. Calculate must run before CreateNew, Print or Delete,
' which all reuse the stored member id.
Imports System.ComponentModel
Imports VistaDB.Provider
Imports System.Data.Common

Public Class frmMemberRecord

    ''' <summary>
    ''' IndexPurpose decides whether the form works on members or friends; it is stored before
    ''' InitializeComponent so that Load and every later handler can branch on it.
    ''' </summary>
    Public Sub New(ByVal IndexPurpose As IndexPurposes)
        MyBase.New()
        mIndexPurpose = IndexPurpose
        InitializeComponent()
    End Sub

    Public Enum IndexPurposes
        Members = 0
        Friends = 1
    End Enum

    Private mIndexPurpose As IndexPurposes
    ''' <summary>
    ''' Set only by Calculate, so it stays 0 until the first calculation; Delete, Print, CreateNew
    ''' and btnCalculate all reuse it.
    ''' </summary>
    Private mIdMember As Integer

    ''' <summary>
    ''' Rebuilt from scratch by each BuildGrids call and bound as the charges grid's DataSource.
    ''' </summary>
    Private tblCharges As DataTable
    Private tblCredits As DataTable

    'Loading------------------------------------------------------------------------
    Private Sub frmMemberRecord_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates runs.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMemberRecord_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each branch clears its own global reference so that a later request can create a fresh
        ' instance; only the Members instance also closes fMembersReport.
        If mIndexPurpose = IndexPurposes.Members Then
            If fMembersReport IsNot Nothing Then fMembersReport.Close()
            RemoveForm("fMemberRecord")
            Deactivating()
            fMemberRecord = Nothing
        Else
            RemoveForm("fFriendRecord")
            Deactivating()
            fFriendRecord = Nothing
        End If
    End Sub

    Private Sub frmMemberRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Becomes an MDI child of fMain; the key added to LoadedForms here matches the key that
        ' FormClosing removes.
        MdiParent = fMain
        If mIndexPurpose = IndexPurposes.Members Then
            Text = "Καρτέλα χρεώσεων - πιστώσεων μέλους οικ. έτους " & Organization.Budget.BudgetYear
            lblHint.Text = "Στοιχεία μέλους"
            LoadedForms.Add(Me, "fMemberRecord")
        Else
            Text = "Καρτέλα χρεώσεων - πιστώσεων φίλου"
            lblHint.Text = "Στοιχεία φίλου"
            LoadedForms.Add(Me, "fFriendRecord")
        End If
        ' Init must come before ClearFields, because ClearFields selects index 0, which is the
        ' "all items" entry that Init adds.
        Init()
        ClearFields()
    End Sub

    'Initialization-----------------------------------------------------------------
    Private Sub Init()
        Dim aRow As DataRow = Nothing
        ' Exc is a shared error string; clearing it here means only failures from this call are
        ' reported after the Finally block.
        Exc = ""
        Try
            grdCharges.RowHeadersVisible = False
            grdCharges.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            grdCredits.RowHeadersVisible = False
            grdCredits.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ClearDataset()
            cboPriceItems.Items.Clear()
            ' The entry with ID 0 means every price item; this ID is later passed as @idPrice to
            ' the stored procedure and to the report.
            cboPriceItems.Items.Add(New cComboItem("Όλες οι εισφορές", 0))
            If mIndexPurpose = IndexPurposes.Members Then
                ' Members see price items flagged ReqMemberID and friends see those flagged
                ' ReqFriendID; both lists keep only isUnpredict items of the current budget,
                ' sorted by title.
                cmdTXT.CommandText = "SELECT idPrice,PL.Title FROM PriceList AS PL JOIN LookupIncomeTypes AS INC ON PL.idIncomeType=INC.ID WHERE ReqMemberID=1 AND isUnpredict=1 AND idBudget=" & Organization.Budget.IdBudget & " ORDER BY Title"
            Else
                cmdTXT.CommandText = "SELECT idPrice,PL.Title FROM PriceList AS PL JOIN LookupIncomeTypes AS INC ON PL.idIncomeType=INC.ID WHERE ReqFriendID=1 AND isUnpredict=1 AND idBudget=" & Organization.Budget.IdBudget & " ORDER BY Title"
            End If
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "pricelist")
            For Each aRow In dsGen.Tables("pricelist").Rows
                cboPriceItems.Items.Add(New cComboItem(aRow("Title"), aRow("idPrice")))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed whether or not the fill succeeded; the error is logged and
            ' shown only after that.
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub ClearFields()
        ' Index 0 is the "all items" entry added by Init.
        cboPriceItems.SelectedIndex = 0
        ' For a budget year later than the current one, DateTo is moved to year end first.
        ' Otherwise the DateFrom handler would pull the new start date back to the old, earlier
        ' DateTo.
        If Organization.Budget.BudgetYear > Date.Now.Year Then DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        ' The range always starts on the first day of the budget year; the date strings are
        ' day-first and are parsed by CDate.
        DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        ' In the current year the range ends today, because DateTo_ValueChanged would clamp any
        ' later date to today anyway. Other years end on the last day of the year.
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            DateTo.Value = Date.Now.ToString(FormatDateSimple)
        Else
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    'Creation-----------------------------------------------------------------------
    Public Sub CreateNew()
        ' The global fCharge guard stops a second charge dialog from opening; id 0 with the
        ' CreateNew state asks for a new charge for the stored member.
        If fCharge Is Nothing Then
            fCharge = New frmCharge(mIndexPurpose, mIdMember, 0, frmCharge.FormStates.CreateNew)
            fCharge.StartPosition = FormStartPosition.CenterScreen
            fCharge.ShowDialog()
        End If
    End Sub

    Public Sub Print()
        ' Only one report window at a time. It receives the member id, the selected price-item ID
        ' (0 for all), a member-or-friend flag and the current date range.
        If fMemberRecordReport Is Nothing Then
            fMemberRecordReport = New frmMemberRecordReport(mIdMember, _
                                                            CType(cboPriceItems.SelectedItem, cComboItem).ID, _
                                                            mIndexPurpose = IndexPurposes.Members, _
                                                            DateFrom.Value, DateTo.Value)
            fMemberRecordReport.StartPosition = FormStartPosition.CenterScreen
            fMemberRecordReport.MdiParent = fMain
            fMemberRecordReport.Show()
        End If
    End Sub

    Public Sub Delete()
        ' Answering No leaves the charge untouched.
        If MsgBox("Πρόκειται να διαγράψετε οριστικά την επιλεγμένη χρέωση." & vbNewLine _
                  & MSGSure, _
                  MsgBoxStyle.YesNo, MSGActConfirm) = vbNo Then Exit Sub
        Exc = ""
        Try
            ' Uses the first selected row. The menu and toolbar enable deletion only when that
            ' row's idCharge is positive, so subtotal and total rows are never sent here.
            cmdTXT.CommandText = "DELETE FROM Charges WHERE idCharge=" & grdCharges.SelectedRows(0).Cells("idCharge").Value
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' A successful delete reruns Calculate so that the grids, totals and balance match the
            ' database again.
            Calculate(mIdMember)
        End If
    End Sub

    Public Sub Calculate(ByVal IdMember As Integer)
        ' The parameters are created with placeholder values; every value is overwritten below
        ' before the command runs.
        Dim prmIdBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, "1")
        Dim prmIdMember As New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, "1")
        Dim prmIdPrice As New VistaDB.Provider.VistaDBParameter("@idPrice", VistaDB.VistaDBType.Int, 4, "1")
        Dim prmIsMember As New VistaDB.Provider.VistaDBParameter("@isMember", VistaDB.VistaDBType.Bit, 1, "1")
        Dim prmDateFrom As New VistaDB.Provider.VistaDBParameter("@DateFrom", VistaDB.VistaDBType.DateTime)
        Dim prmDateTo As New VistaDB.Provider.VistaDBParameter("@DateTo", VistaDB.VistaDBType.DateTime)
        ' Stored first so that later actions work on the member just loaded, even if the query
        ' below fails.
        mIdMember = IdMember
        Exc = ""
        Try
            ClearDataset()
            prmIdBudget.Value = Organization.Budget.IdBudget
            prmIdMember.Value = mIdMember
            ' 0 when "all items" is selected, otherwise the chosen price item's idPrice.
            prmIdPrice.Value = CType(cboPriceItems.SelectedItem, cComboItem).ID
            If mIndexPurpose = IndexPurposes.Members Then
                prmIsMember.Value = 1
                ' Name and contact details come from tblMembers or tblFriends, keyed on idMember
                ' in both cases.
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblMembers WHERE idMember=" & mIdMember
            Else
                prmIsMember.Value = 0
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblFriends WHERE idMember=" & mIdMember
            End If
            ' The range covers whole days, from midnight of DateFrom to 23:59 of DateTo, so
            ' charges made during the last day are still included.
            prmDateFrom.Value = DateFrom.Value.ToString("dd/MM/yyyy 00:00")
            prmDateTo.Value = DateTo.Value.ToString("dd/MM/yyyy 23:59")
            cmdSP.CommandText = "usp_GetChargesCredits"
            ' cmdSP is shared, so these parameters must be removed again after each run; the
            ' Finally block does this.
            cmdSP.Parameters.Add(prmIdBudget)
            cmdSP.Parameters.Add(prmIdMember)
            cmdSP.Parameters.Add(prmIdPrice)
            cmdSP.Parameters.Add(prmIsMember)
            cmdSP.Parameters.Add(prmDateFrom)
            cmdSP.Parameters.Add(prmDateTo)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure returns two result sets, and Fill without a table name adds them in
            ' order. Tables(0) and Tables(1) are therefore the charges and the credits only as
            ' long as dsGen holds no other tables at this point.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "Charges"
            dsGen.Tables(1).TableName = "Credits"

            ' The member query reuses the connection that is still open and lands in its own
            ' "member" table.
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "member")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Without this Clear, the next Calculate would add the same parameter names to cmdSP a
            ' second time.
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Grids are rebuilt only after a fully successful load; on error the previous grid
            ' contents stay in place.
            BuildGrids()
        End If
    End Sub


    ''' <summary>
    ''' Copies each result set into a local table grouped by idPrice. Groups appear in the order of
    ''' each item's first row, and each group is followed by a subtotal row; a grand total row comes
    ''' last. Any failure is logged and shown instead of thrown.
    ''' </summary>
    Private Sub BuildGrids()
        Dim aCol As DataColumn
        Dim aRow As DataRow = Nothing
        Dim aColumn As DataGridViewColumn

        Dim idPrice As Integer
        Dim idPrices As List(Of Integer)
        idPrices = Nothing
        idPrice = 0
        aCol = Nothing
        aColumn = Nothing
        Dim groupId As Integer = 0
        Dim groupTitle As String = ""
        Dim totalCharge As Decimal = 0
        Dim totalCredit As Decimal = 0
        Dim aRowTotal As DataRow
        aRowTotal = Nothing


        Exc = ""
        Try

            idPrices = New List(Of Integer)
            tblCharges = New DataTable
            tblCredits = New DataTable
            ' Expects exactly one details row. If the query found none, Rows(0) throws, and the
            ' Catch block reports it.
            aRow = dsGen.Tables("member").Rows(0)
            lblMember.Text = aRow.Item("FirstName") & " " & aRow.Item("LastName")
            ' Father and mother names are appended only when they are non-empty.
            If CType(aRow.Item("FatherName"), String).Length > 0 Then lblMember.Text &= ", Όνομα πατέρα: " & aRow.Item("FatherName")
            If CType(aRow.Item("MotherName"), String).Length > 0 Then lblMember.Text &= ", Όνομα μητέρας: " & aRow.Item("MotherName")

            ' The copy loop below writes every source column by name into these tables, so the
            ' procedure's charge and credit result sets must use exactly these column names.
            tblCharges.Columns.Add("idCharge", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("Title", Type.GetType("System.String"))
            tblCharges.Columns.Add("DateCharge", Type.GetType("System.DateTime"))
            tblCharges.Columns.Add("Amount", Type.GetType("System.Decimal"))

            tblCredits.Columns.Add("idIncome", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("Title", Type.GetType("System.String"))
            tblCredits.Columns.Add("DateIncome", Type.GetType("System.DateTime"))
            tblCredits.Columns.Add("Amount", Type.GetType("System.Decimal"))

            '---db Charges
            For Each aRow In dsGen.Tables("Charges").Rows
                ' Builds the distinct idPrice values in order of first appearance; for items 5, 3,
                ' 5 the list is 5, 3.
                If idPrices.IndexOf(CInt(aRow.Item("idPrice"))) = -1 Then idPrices.Add(CInt(aRow.Item("idPrice")))
            Next
            For Each idPrice In idPrices
                groupTitle = dsGen.Tables("Charges").Select("idPrice=" & idPrice)(0).Item("Title")
                For Each aRow In dsGen.Tables("Charges").Select("idPrice=" & idPrice)
                    aRowTotal = tblCharges.NewRow
                    For Each aCol In aRow.Table.Columns
                        aRowTotal.Item(aCol.ColumnName) = aRow.Item(aCol.ColumnName)
                    Next
                    tblCharges.Rows.Add(aRowTotal)
                Next
                ' Subtotal rows get idCharge -1, -2, -3 and so on, one per group; the grand total
                ' row gets 0. Real charges keep their positive ids, which the styling, menu and
                ' toolbar code relies on.
                groupId -= 1
                aRowTotal = tblCharges.NewRow
                aRowTotal("idCharge") = groupId
                ' Synthetic rows take idPrice 0 so that later sums leave them out. For example, if
                ' item 5 has charges of 10 and 15, its subtotal is 25; the grand total sums only
                ' idPrice>0 rows, so that 25 is not counted twice.
                aRowTotal("idPrice") = 0
                aRowTotal("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                aRowTotal("DateCharge") = DBNull.Value
                ' Sums only the rows already copied for this item; at this point they are exactly
                ' the group just added.
                aRowTotal("Amount") = tblCharges.Compute("SUM(Amount)", "idPrice=" & idPrice)
                tblCharges.Rows.Add(aRowTotal)
            Next
            aRowTotal = tblCharges.NewRow
            aRowTotal("idCharge") = 0
            aRowTotal("idPrice") = 0
            aRowTotal("Title") = "ΣΥΝΟΛΟ"
            aRowTotal("DateCharge") = DBNull.Value
            ' Compute gives DBNull when no row matches, as with a member who has no charges;
            ' NullDecimal turns the result into the Decimal used for the balance.
            totalCharge = NullDecimal(tblCharges.Compute("SUM(Amount)", "idPrice>0"))
            aRowTotal("Amount") = totalCharge
            tblCharges.Rows.Add(aRowTotal)

            '---db Credits
            idPrices = New List(Of Integer)
            ' Credits go through the same grouping and totalling, keyed on idIncome; the list and
            ' counter are reset so credit groups number again from -1.
            groupId = 0
            groupTitle = ""
            For Each aRow In dsGen.Tables("Credits").Rows
                If idPrices.IndexOf(CInt(aRow.Item("idPrice"))) = -1 Then idPrices.Add(CInt(aRow.Item("idPrice")))
            Next
            For Each idPrice In idPrices
                groupTitle = dsGen.Tables("Credits").Select("idPrice=" & idPrice)(0).Item("Title")
                For Each aRow In dsGen.Tables("Credits").Select("idPrice=" & idPrice)
                    aRowTotal = tblCredits.NewRow
                    For Each aCol In aRow.Table.Columns
                        aRowTotal.Item(aCol.ColumnName) = aRow.Item(aCol.ColumnName)
                    Next
                    tblCredits.Rows.Add(aRowTotal)
                Next
                groupId -= 1
                aRowTotal = tblCredits.NewRow
                aRowTotal("idIncome") = groupId
                aRowTotal("idPrice") = 0
                aRowTotal("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                aRowTotal("DateIncome") = DBNull.Value
                aRowTotal("Amount") = tblCredits.Compute("SUM(Amount)", "idPrice=" & idPrice)
                tblCredits.Rows.Add(aRowTotal)
            Next
            aRowTotal = tblCredits.NewRow
            aRowTotal("idIncome") = 0
            aRowTotal("idPrice") = 0
            aRowTotal("Title") = "ΣΥΝΟΛΟ"
            aRowTotal("DateIncome") = DBNull.Value
            totalCredit = NullDecimal(tblCredits.Compute("SUM(Amount)", "idPrice>0"))
            aRowTotal("Amount") = totalCredit
            tblCredits.Rows.Add(aRowTotal)

            ' The balance is total charges minus total credits, formatted as currency in the
            ' current culture; charges of 120 and credits of 80 give 40.
            lblDue.Text = "Οφειλή: " & (totalCharge - totalCredit).ToString("C")

            ' Binding raises DataBindingComplete on each grid, and those handlers color the
            ' subtotal and total rows.
            grdCharges.DataSource = tblCharges
            grdCredits.DataSource = tblCredits

            grdCharges.Columns("idCharge").Visible = False
            grdCharges.Columns("idPrice").Visible = False
            grdCharges.Columns("Title").HeaderText = "Ονομασία εισφοράς"
            grdCharges.Columns("DateCharge").HeaderText = "Ημ/νία χρέωσης"
            grdCharges.Columns("Amount").HeaderText = "Ποσό"

            grdCharges.Columns("DateCharge").DefaultCellStyle.Format = FormatDateSimple
            grdCharges.Columns("Amount").DefaultCellStyle.Format = "C"

            grdCharges.Columns("Title").Width = 220
            grdCharges.Columns("DateCharge").Width = 120
            grdCharges.Columns("Amount").Width = 100

            grdCredits.Columns("idIncome").Visible = False
            grdCredits.Columns("idPrice").Visible = False
            grdCredits.Columns("Title").HeaderText = "Ονομασία εισφοράς"
            grdCredits.Columns("DateIncome").HeaderText = "Ημ/νία καταβολής"
            grdCredits.Columns("Amount").HeaderText = "Ποσό"

            grdCredits.Columns("DateIncome").DefaultCellStyle.Format = FormatDateSimple
            grdCredits.Columns("Amount").DefaultCellStyle.Format = "C"

            grdCredits.Columns("Title").Width = 200
            grdCredits.Columns("DateIncome").Width = 130
            grdCredits.Columns("Amount").Width = 100

            ' Every column is read-only; changes to charges go through the frmCharge dialog
            ' instead.
            For Each aColumn In grdCharges.Columns
                aColumn.ReadOnly = True
            Next
            For Each aColumn In grdCredits.Columns
                aColumn.ReadOnly = True
            Next

            ' Printing is allowed when either grid has rows.
            fMain.btnPrint.Enabled = (grdCharges.Rows.Count > 0) Or (grdCredits.Rows.Count > 0)

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    'Charges grid-------------------------------------------------------------------
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Edit and delete start disabled and are re-enabled only for a single selected real
        ' charge. Adding needs an active budget and a user who is an admin or cash-desk user.
        mnuDelete.Enabled = False
        mnuEdit.Enabled = False
        mnuNew.Enabled = (Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.CashDesk))

        If grdCharges.SelectedRows.Count = 1 Then
            ' A value of 0 or below marks a subtotal or total row, so none of those can be edited
            ' or deleted.
            If grdCharges.SelectedRows(0).Cells("idCharge").Value > 0 Then
                mnuDelete.Enabled = (Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.CashDesk))
                ' Editing needs only an active budget, while deleting also needs admin or
                ' cash-desk rights.
                mnuEdit.Enabled = (Organization.Budget.IsActive)
            End If
        End If
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If fCharge Is Nothing Then
            ' Opens the modal charge dialog in Edit state for the selected charge; the same
            ' fCharge guard as in CreateNew prevents a second dialog.
            fCharge = New frmCharge(mIndexPurpose, mIdMember, grdCharges.SelectedRows(0).Cells("idCharge").Value, frmCharge.FormStates.Edit)
            fCharge.StartPosition = FormStartPosition.CenterScreen
            fCharge.ShowDialog()
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        ' Reruns the query for the stored member with the current date range and price-item
        ' filter.
        Calculate(mIdMember)
    End Sub

    Private Sub grdCharges_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCharges.DataBindingComplete
        ' Clearing the selection after each rebind means no row starts selected, so the
        ' SelectionChanged handler leaves the toolbar Delete disabled until the user picks a row.
        grdCharges.ClearSelection()
        Dim row As DataGridViewRow
        For Each row In grdCharges.Rows
            ' Negative ids mark subtotals, which get a light background, and 0 marks the grand
            ' total, which is shown bold on a darker background.
            If row.Cells("idCharge").Value < 0 Then
                row.DefaultCellStyle.BackColor = Color.WhiteSmoke
                row.DefaultCellStyle.ForeColor = Color.DarkBlue
            ElseIf row.Cells("idCharge").Value = 0 Then
                row.DefaultCellStyle.BackColor = Color.Gainsboro
                row.DefaultCellStyle.ForeColor = Color.Black
                row.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            End If
        Next
    End Sub

    Private Sub grdCredits_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCredits.DataBindingComplete
        grdCredits.ClearSelection()
        Dim row As DataGridViewRow
        For Each row In grdCredits.Rows
            ' The credits grid is styled the same way, keyed on idIncome.
            If row.Cells("idIncome").Value < 0 Then
                row.DefaultCellStyle.BackColor = Color.WhiteSmoke
                row.DefaultCellStyle.ForeColor = Color.DarkBlue
            ElseIf row.Cells("idIncome").Value = 0 Then
                row.DefaultCellStyle.BackColor = Color.Gainsboro
                row.DefaultCellStyle.ForeColor = Color.Black
                row.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            End If
        Next
    End Sub

    Private Sub grdCharges_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCharges.SelectionChanged
        If grdCharges.SelectedRows.Count = 1 Then
            ' Toolbar Delete follows the same rule as the context menu: only one selected row with
            ' a positive idCharge.
            fMain.btnDelete.Enabled = grdCharges.SelectedRows(0).Cells("idCharge").Value > 0
        Else
            fMain.btnDelete.Enabled = False
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub

    ''' <summary>
    ''' Keeps DateFrom inside the budget year, no later than today when the budget year is the
    ''' current one, and never after DateTo. Each correcting assignment raises this handler again,
    ''' and the checks then pass. Values are rebuilt through FormatDateSimple, so time of day is
    ''' ignored; picking a future day in the current year snaps the value back to today.
    ''' </summary>
    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            ' The three checks run in order, so the last one (no later than DateTo) wins whenever
            ' the earlier corrections conflict with it.
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the DateFrom rules for DateTo, but the last check raises DateTo to DateFrom when it
    ''' falls before the start, so the range is never reversed.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
        End If
    End Sub
End Class
