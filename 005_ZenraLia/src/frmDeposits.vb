' Lists the deposits of the current budget and lets the user filter them by account, depositor,
' reason text and date range, showing the matches in a grid with a count and a running total. On
' load, a stored procedure fills the shared dataset dsGen with the lookup lists for the combos.
' Each search builds a SELECT from the filter controls and a readable summary of the filters,
' fills dsGen's "Deposits" table, binds it to the grid, and then BuildGrid formats the columns and
' restores the saved column order. The SQL and the summary from the last search are kept for the
' report form, and the bound table is kept for Excel export. Create and edit go through one shared
' frmDeposit instance, and UpdateDeposit refreshes a single grid row in place; every database step
' opens and closes the shared connection, collects any error in Exc and reports it after closing.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmDeposits

    ''' <summary>
    ''' Table bound to the grid by the last search; ExportData hands it to the exporter, so it stays
    ''' Nothing until a search has filled it.
    ''' </summary>
    Private Deposits As DataTable
    ''' <summary>
    ''' Reused for every search: SQL() empties it and then appends one " AND ..." clause per active
    ''' filter; it is created in PopulateCombos.
    ''' </summary>
    Private StrCriteria As Text.StringBuilder
    ''' <summary>
    ''' Readable filter summary from the last search, passed to the report form together with
    ''' SQLClause.
    ''' </summary>
    Private strCRIT As String
    ''' <summary>
    ''' SELECT text of the last search, so the report shows what was last searched, not what the
    ''' controls hold now.
    ''' </summary>
    Private SQLClause As String
    Private ExportFile As String
    ''' <summary>
    ''' True while a search binds and formats the grid, so display index changes made by the code
    ''' are not saved as the user's column order.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column order read by LoadColumnOrder and applied by BuildGrid; each row gives a
    ''' FieldName and its INDX display position.
    ''' </summary>
    Private DVColumns As DataView

    ''' <summary>
    ''' Registers this form as the active one and refreshes the button states so shared toolbar
    ''' actions apply to it.
    ''' </summary>
    Private Sub frmDeposits_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load registered: re-enables the menu entry, drops the form from LoadedForms and
    ''' clears the global reference, so the next menu click builds a new instance.
    ''' </summary>
    Private Sub frmDeposits_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuDeposits.Enabled = True
        RemoveForm("fDeposits")
        Deactivating()
        fDeposits = Nothing
    End Sub

    ''' <summary>
    ''' PopulateCombos must run before ClearFields. Its "all" entries with ID 0 are added before the
    ''' database call, so SelectedIndex 0 is valid even when the lookup fetch fails.
    ''' </summary>
    Private Sub frmDeposits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Ευρετήριο καταθέσεων"
        MdiParent = fMain
        LoadedForms.Add(Me, "fDeposits")
        fMain.mnuDeposits.Enabled = False
        strCRIT = ""
        SQLClause = ""
        PopulateCombos()
        ClearFields()
    End Sub

    Private Sub ClearFields()
        ' Dates default to the bounds of the budget year, written as day/month/year strings that
        ' are converted with the current culture. Both pickers are left unchecked, so they filter
        ' nothing until the user ticks them.
        DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        DateFrom.Checked = False
        DateTo.Checked = False
        cboAccount.SelectedIndex = 0
        cboDepositor.SelectedIndex = 0
        cboReason.SelectedIndex = 0
        ' cboReason's text is what SQL() filters on, so clearing it switches the reason filter
        ' off.
        cboReason.Text = ""
    End Sub

    ''' <summary>
    ''' Keeps at most one editor open: an open frmDeposit is reset to a blank entry instead of a
    ''' second one being created.
    ''' </summary>
    Public Sub CreateNew()
        If fDeposit Is Nothing Then
            fDeposit = New frmDeposit(FormStates.CreateNew, 0)
            fDeposit.StartPosition = FormStartPosition.CenterScreen
            fDeposit.MdiParent = fMain
            fDeposit.Show()
        Else
            fDeposit.ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Issues one DELETE per selected row, then removes the bound DataRowView so the grid loses the
    ''' row without a requery. The total is then summed again over the rows that remain. All of this
    ''' sits in one Try, so a failure partway stops the loop and leaves the deletes already made in
    ''' place.
    ''' </summary>
    Private Sub DeleteDeposits()
        Dim row As DataGridViewRow = Nothing
        Dim total As Decimal = 0.0
        Exc = ""
        Try

            Conn.Open()

            For Each row In grdDeposits.SelectedRows
                cmdTXT.CommandText = "DELETE FROM Deposits WHERE idDeposit=" & row.Cells("idDeposit").Value
                cmdTXT.ExecuteNonQuery()
                CType(row.DataBoundItem, DataRowView).Delete()
            Next

            For Each row In grdDeposits.Rows
                ' Cell values are added to the Decimal through late binding, so Amount must hold a
                ' numeric value.
                total = total + row.Cells("Amount").Value
            Next

            lblDeposits.Text = "Καταθέσεις: " & grdDeposits.Rows.Count & "          Τρέχον σύνολο: " & total.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Only after a successful delete is the open editor reset, so it is not left showing a
            ' record that may have just been deleted.
            If fDeposit IsNot Nothing Then
                fDeposit.CreateNew()
            End If
        End If
    End Sub

    Private Sub PopulateCombos()
        ' Carries the current budget id to the lookup procedure; it is added to cmdSP and cleared
        ' again in Finally.
        Dim pIdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing
        Exc = ""
        Try
            StrCriteria = New Text.StringBuilder
            ' Grid options are set once here: full-row multi-select for delete, and user column
            ' reordering, which is persisted through ColumnDisplayIndexChanged.
            grdDeposits.MultiSelect = True
            grdDeposits.AllowUserToDeleteRows = False
            grdDeposits.AllowUserToAddRows = False
            grdDeposits.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            grdDeposits.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grdDeposits.AllowUserToOrderColumns = True

            cboAccount.Items.Clear()
            cboDepositor.Items.Clear()
            ' Entries with ID 0 stand for "no filter"; SQL() and FilterString() test ID > 0 to
            ' decide whether a combo filters.
            cboAccount.Items.Add(New cComboItem("Όλοι οι λογαριασμοί", 0))
            cboDepositor.Items.Add(New cComboItem("Όλοι οι καταθέτες", 0))
            cboReason.Items.Add(New cComboItem("", 0))

            ' The dataset is cleared first so that Tables(0) to Tables(2) are exactly the three
            ' result sets of the procedure.
            ClearDataset()
            pIdBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(pIdBudget)
            cmdSP.CommandText = "usp_GetDepositsLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' Tables are named by position, so the procedure must return accounts, depositors and
            ' reasons in that order.
            dsGen.Tables(0).TableName = "Accounts"
            dsGen.Tables(1).TableName = "Depositors"
            dsGen.Tables(2).TableName = "Reasons"
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Try
                For Each row In dsGen.Tables("Accounts").Rows
                    ' Account items keep the real idAccount, which SQL() places into the account
                    ' filter.
                    cboAccount.Items.Add(New cComboItem(CType(row("BankAccount"), String), CType(row("idAccount"), Integer)))
                Next
                For Each row In dsGen.Tables("Depositors").Rows
                    ' Every depositor and reason item gets ID 1. The ID only marks that a specific
                    ' entry was picked; the filters match on the text.
                    cboDepositor.Items.Add(New cComboItem(CType(row("Depositor"), String), 1))
                Next
                For Each row In dsGen.Tables("Reasons").Rows
                    cboReason.Items.Add(New cComboItem(CType(row("Reason"), String), 1))
                Next
            Catch ex As Exception
                Exc = ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    Private Sub ExportData()
        ' Exports the last search's table with the grid's columns, so the exported rows follow the
        ' last search and not any later edits to the filters.
        Dim ExportEngine As New clsExcelExport(Deposits, grdDeposits.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListDeposits)
        Dim result As clsExcelExport.ExportResults
        result = ExportEngine.ExportToExcel()
        Select Case result
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub

    ''' <summary>
    ''' Starts from "WHERE 1=1 AND idBudget=..." so each optional filter can be appended as " AND
    ''' ..." in any combination. For example, account 5 with From ticked gives "... idBudget=N  AND
    ''' D.idAccount=5  AND DATEDIFF(...)&gt;=0  ORDER BY DateDeposit DESC, Depositor ASC".
    ''' </summary>
    Private Function SQL() As String
        Dim strSQL As String = ""
        Dim strReason As String
        strReason = Trim(cboReason.Text)

        StrCriteria.Remove(0, StrCriteria.Length)

        If CType(cboAccount.SelectedItem, cComboItem).ID > 0 Then
            StrCriteria.Append(" AND D.idAccount=" & CType(cboAccount.SelectedItem, cComboItem).ID & " ")
        End If

        If CType(cboDepositor.SelectedItem, cComboItem).ID > 0 Then
            ' LIKE without wildcards matches the whole depositor name; single quotes are doubled
            ' to stay inside the SQL literal.
            StrCriteria.Append(" AND Depositor LIKE '" & cboDepositor.Text.Replace("'", "''") & "' ")
        End If

        If strReason.Length > 0 Then
            ' Wrapping the reason in % makes this a substring match anywhere in Reason.
            StrCriteria.Append(" AND Reason LIKE '%" & strReason.Replace("'", "''") & "%' ")
        End If

        If DateFrom.Checked = True Then
            ' DATEDIFF in DAY units ignores the time of day. A deposit one day before From gives
            ' -1 and is excluded, while one on the From day gives 0 and is kept.
            StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateDeposit)>=0 ")
        End If

        If DateTo.Checked = True Then
            ' Mirror of the From check, so To is inclusive: a deposit on the To day gives 0.
            StrCriteria.Append(" AND DATEDIFF(DAY,DateDeposit,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
        End If

        strSQL = "SELECT idDeposit,D.idAccount,BankAccount,DateDeposit,Depositor,Amount,Reason FROM Deposits AS D "
        strSQL = strSQL & " JOIN BankAccounts as B "
        strSQL = strSQL & " ON D.idAccount=B.idAccount "
        strSQL = strSQL & " WHERE 1=1 AND idBudget=" & Organization.Budget.IdBudget & " " & StrCriteria.ToString
        strSQL = strSQL & " ORDER BY DateDeposit DESC, Depositor ASC"

        ' Called here so that DVColumns is fresh before SearchDeposits calls BuildGrid.
        LoadColumnOrder()
        Return strSQL
    End Function

    Private Sub LoadColumnOrder()
        Dim OC As New clsGridColumnOrder(grdDeposits.Columns, clsGridColumnOrder.OrderPurposes.Deposits, -1)
        DVColumns = OC.LoadColumnOrder
    End Sub

    Private Sub SaveColumnOrder()
        Dim OC As New clsGridColumnOrder(grdDeposits.Columns, clsGridColumnOrder.OrderPurposes.Deposits, -1)
        OC.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Builds the readable summary. Account, depositor and reason are joined with ", ", and the
    ''' period starts on a new line through "&lt;br&gt;". With both dates set, it reads "ΠΕΡΙΟΔΟΣ
    ''' ΑΠΟ a ΕΩΣ b"; with no filter at all, it returns the all-deposits text.
    ''' </summary>
    Private Function FilterString() As String
        Dim strFilter As String = ""
        Dim strReason As String
        strReason = Trim(cboReason.Text)

        If CType(cboAccount.SelectedItem, cComboItem).ID > 0 Then
            strFilter = strFilter & "ΛΟΓ.: " & cboAccount.Text
        End If
        If CType(cboDepositor.SelectedItem, cComboItem).ID > 0 Then
            If strFilter.Length = 0 Then
                strFilter = strFilter & "ΚΑΤΑΘΕΤΗΣ: " & cboDepositor.Text
            Else
                strFilter = strFilter & ", ΚΑΤΑΘΕΤΗΣ: " & cboDepositor.Text
            End If
        End If
        If strReason.Length > 0 Then
            If strFilter.Length = 0 Then
                strFilter = strFilter & "ΑΙΤ/ΓΙΑ: " & strReason
            Else
                strFilter = strFilter & ", ΑΙΤ/ΓΙΑ: " & strReason
            End If
        End If
        If DateFrom.Checked = True Then
            If strFilter.Length = 0 Then
                strFilter = strFilter & "ΠΕΡΙΟΔΟΣ ΑΠΟ " & DateFrom.Value.ToString("dd/MM/yyyy")
            Else
                strFilter = strFilter & "<br>ΠΕΡΙΟΔΟΣ ΑΠΟ " & DateFrom.Value.ToString("dd/MM/yyyy")
            End If
        End If
        If DateTo.Checked = True Then
            If strFilter.Length = 0 Then
                strFilter = strFilter & "ΠΕΡΙΟΔΟΣ ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
            Else
                If DateFrom.Checked = True Then
                    strFilter = strFilter & " ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
                Else
                    strFilter = strFilter & "<br>ΠΕΡΙΟΔΟΣ ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
                End If
            End If
        End If

        If strFilter.Length = 0 Then
            strFilter = "ΟΛΕΣ ΟΙ ΚΑΤΑΘΕΣΕΙΣ"
        End If

        Return strFilter
    End Function

    ''' <summary>
    ''' The summary and the SQL are computed before the fill, so the kept SQLClause and strCRIT
    ''' always describe the same search. isPopulating is reset at the end even when the fill failed.
    ''' </summary>
    Private Sub SearchDeposits()

        Exc = ""

        Try

            ClearDataset()

            isPopulating = True

            strCRIT = FilterString()
            SQLClause = SQL()

            cmdTXT.CommandText = SQLClause
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "Deposits")
            ' Binding auto-generates grid columns named after the SELECT list; BuildGrid and
            ' UpdateDeposit look those columns up by the same names.
            grdDeposits.DataSource = dsGen.Tables("Deposits")
            Deposits = dsGen.Tables("Deposits")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        isPopulating = False

    End Sub

    ''' <summary>
    ''' Hides the id columns, sets headers and formats, makes all columns read-only, sums Amount for
    ''' the label and applies either the saved order or the natural order.
    ''' </summary>
    Private Sub BuildGrid()
        Dim column As DataGridViewColumn = Nothing
        Dim row As DataGridViewRow = Nothing
        Dim total As Decimal = 0.0
        grdDeposits.Columns.Item("idDeposit").Visible = False
        grdDeposits.Columns.Item("idAccount").Visible = False
        Exc = ""
        Try
            grdDeposits.Columns.Item("BankAccount").HeaderText = "Λογαριασμός"
            grdDeposits.Columns.Item("DateDeposit").HeaderText = "Ημερ. Κατάθεσης"
            grdDeposits.Columns.Item("Depositor").HeaderText = "Καταθέτης"
            grdDeposits.Columns.Item("Amount").HeaderText = "Ποσό Κατάθεσης"
            grdDeposits.Columns.Item("Reason").HeaderText = "Αιτιολογία"
            grdDeposits.Columns.Item("Amount").DefaultCellStyle.Format = "C"
            grdDeposits.Columns.Item("DateDeposit").DefaultCellStyle.Format = "dd/MM/yyyy"
            For Each row In grdDeposits.Rows
                total = total + row.Cells("Amount").Value
            Next
            For Each column In grdDeposits.Columns
                column.ReadOnly = True
            Next
            If DVColumns IsNot Nothing Then
                For Each drv As DataRowView In DVColumns
                    ' Saved names that no longer match a grid column are skipped, so a stale saved
                    ' order is ignored instead of failing.
                    If grdDeposits.Columns.Item(drv("FieldName")) IsNot Nothing Then
                        grdDeposits.Columns.Item(drv("FieldName").ToString).DisplayIndex = CType(drv("INDX"), Integer)
                    End If
                Next
            Else
                Dim i As Integer = 0
                For Each column In grdDeposits.Columns
                    column.DisplayIndex = i
                    i = i + 1
                Next
            End If
            ' Selection is cleared so the edit and delete menus stay disabled until the user picks
            ' a row.
            grdDeposits.ClearSelection()

            lblDeposits.Text = "Καταθέσεις: " & grdDeposits.Rows.Count & "          Τρέχον σύνολο: " & total.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Reloads one deposit by id and copies its fields into the matching grid row. If the id is not
    ''' in the grid, as for a deposit outside the current results, nothing changes. The count and
    ''' total label are not recalculated here.
    ''' </summary>
    Public Sub UpdateDeposit(ByVal IdDeposit As Integer)
        Dim rowUpd As DataRow = Nothing
        Dim row As DataGridViewRow = Nothing
        Dim strSQL As String = ""
        Exc = ""
        Try
            strSQL = "SELECT idDeposit,D.idAccount,BankAccount,DateDeposit,Depositor,Amount,Reason FROM Deposits AS D "
            strSQL = strSQL & " JOIN BankAccounts as B "
            strSQL = strSQL & " ON D.idAccount=B.idAccount "
            strSQL = strSQL & " WHERE idDeposit=" & IdDeposit
            cmdTXT.CommandText = strSQL
            adGen.SelectCommand = cmdTXT
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "deposit")
            If dsGen.Tables("deposit").Rows.Count = 1 Then
                rowUpd = dsGen.Tables("deposit").Rows(0)
                For Each row In grdDeposits.Rows
                    ' Only the first row with a matching id is updated, because ids are unique per
                    ' deposit.
                    If row.Cells("idDeposit").Value = rowUpd("idDeposit") Then
                        row.Cells("idAccount").Value = rowUpd("idAccount")
                        row.Cells("BankAccount").Value = rowUpd("BankAccount")
                        row.Cells("DateDeposit").Value = rowUpd("DateDeposit")
                        row.Cells("Depositor").Value = rowUpd("Depositor")
                        row.Cells("Amount").Value = rowUpd("Amount")
                        row.Cells("Reason").Value = rowUpd("Reason")
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchDeposits()
    End Sub

    Private Sub grdDeposits_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdDeposits.ColumnDisplayIndexChanged
        ' Saves the order only when the user moves a column, not while a search binds and
        ' reorders.
        If Not isPopulating Then
            SaveColumnOrder()
        End If
    End Sub

    Private Sub grdDeposits_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdDeposits.DataBindingComplete
        ' Runs after every bind, so no row comes up preselected.
        grdDeposits.ClearSelection()
    End Sub

    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete needs edit or admin rights and at least one selected row; edit needs exactly one,
        ' because mnuEdit_Click reads SelectedRows(0).
        mnuDelete.Enabled = (LoggedUser.IsAdmin Or LoggedUser.EditData) And grdDeposits.SelectedRows.Count > 0
        mnuEdit.Enabled = (LoggedUser.IsAdmin Or LoggedUser.EditData) And grdDeposits.SelectedRows.Count = 1
        mnuView.Enabled = grdDeposits.Rows.Count > 0
        mnuExportToExcel.Enabled = grdDeposits.Rows.Count > 0
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If fDeposit Is Nothing Then
            fDeposit = New frmDeposit(FormStates.Edit, grdDeposits.SelectedRows.Item(0).Cells("idDeposit").Value)
            fDeposit.StartPosition = FormStartPosition.CenterScreen
            fDeposit.MdiParent = fMain
            fDeposit.Show()
        Else
            ' When the editor is already open, the chosen deposit is loaded into it instead of a
            ' new window being opened.
            fDeposit.LoadDeposit(grdDeposits.SelectedRows.Item(0).Cells("idDeposit").Value)
        End If
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγράψετε οριστικά τις επιλεγμένες εγγραφές καταθέσεων." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteDeposits()
        End If
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        ' The report is fed the SQL and summary of the last search, both for a newly created
        ' report form and for an existing one.
        If fDepositsReport Is Nothing Then
            fDepositsReport = New frmDepositsReport
            fDepositsReport.StartPosition = FormStartPosition.CenterScreen
            fDepositsReport.MdiParent = fMain
            fDepositsReport.Show()
            fDepositsReport.LoadData(SQLClause, strCRIT)
        Else
            fDepositsReport.LoadData(SQLClause, strCRIT)
        End If
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        Dim result As DialogResult
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""
        result = SaveFL.ShowDialog
        ' The export runs only when the user confirms a file; the chosen path is kept in
        ' ExportFile for ExportData and its messages.
        If result = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub
End Class
