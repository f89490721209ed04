' Lists the withdrawals of the current budget in a grid, filtered by account, member, reason text
' and an optional date range, and lets the user edit, delete, report on or export them to Excel.
' Load fills the account and reason lookups from a stored procedure and resets the filters. A
' search builds both a SQL SELECT and a readable filter caption, fills the shared dataset table
' "Withdraws", composes the Member display column and then formats the grid. The SQL text and
' caption are kept in fields so the report view reuses the last search. Each method opens and
' closes the shared connection itself, and the shared string Exc acts as the error flag checked
' after every Try block.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmWithdrawals
    ''' <summary>
    ''' Result table of the last search, bound to the grid and handed to the export; Nothing until a
    ''' search has run.
    ''' </summary>
    Private Withdraws As DataTable
    ''' <summary>
    ''' Reused buffer for the optional WHERE fragments; it is created in PopulateCombos, so SQL
    ''' depends on Load having run first.
    ''' </summary>
    Private StrCriteria As System.Text.StringBuilder
    ''' <summary>
    ''' Readable caption of the last search's filters, passed to the report together with SQLClause.
    ''' </summary>
    Private strCRIT As String
    Private SQLClause As String
    ''' <summary>
    ''' Member chosen through the members index; Nothing means no member filter.
    ''' </summary>
    Private Member As cMember
    Private ExportFile As String
    ''' <summary>
    ''' True while a search rebinds the grid, so display-index changes caused by binding are not
    ''' saved as the user's column order.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column layout rows (FieldName, INDX), loaded inside SQL and applied in BuildGrid;
    ''' Nothing means use the natural column order.
    ''' </summary>
    Private DVColumns As DataView

    Private Sub frmWithdrawals_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmWithdrawals_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the main menu entry that Load disabled, and clearing the global reference
        ' lets the next menu click create a new instance.
        fMain.mnuWithdraws.Enabled = True
        RemoveForm("fWithdrawals")
        Deactivating()
        fWithdrawals = Nothing
    End Sub

    Private Sub frmWithdrawals_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ευρετήριο αναλήψειων"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fWithdrawals")
        fMain.mnuWithdraws.Enabled = False
        strCRIT = ""
        SQLClause = ""

        PopulateCombos()
        ClearFields()
    End Sub

    Private Sub ClearFields()
        ' Defaults span the budget year, but both pickers start unchecked, so no date filter
        ' applies until the user ticks one.
        DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        DateFrom.Checked = False
        DateTo.Checked = False
        ' Index 0 is the "all accounts" entry added first in PopulateCombos; its ID of 0 makes SQL
        ' and FilterString skip the account filter.
        cboAccount.SelectedIndex = 0
        cboReason.SelectedIndex = 0
        ' The reason filter is read from Text rather than the selected item, so clearing Text is
        ' what removes it.
        cboReason.Text = ""

        Member = Nothing
        lblMember.Text = "Όλα τα μέλη"
    End Sub

    Private Sub PopulateCombos()
        Dim prmIdBudget As New VistaDBParameter("@idBudget", VistaDBType.BigInt, 4, 1)
        Dim dr As DataRow = Nothing

        Exc = ""

        Try
            StrCriteria = New System.Text.StringBuilder
            grdWithdraws.MultiSelect = True
            grdWithdraws.AllowUserToDeleteRows = False
            grdWithdraws.AllowUserToAddRows = False
            grdWithdraws.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            grdWithdraws.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grdWithdraws.AllowUserToOrderColumns = True

            cboAccount.Items.Clear()
            cboAccount.Items.Add(New cComboItem("Όλοι οι λογαριασμοί", 0))
            ' A blank first reason entry gives ClearFields an empty item to select at index 0.
            cboReason.Items.Add(New cComboItem("", 0))

            ClearDataset()
            prmIdBudget.Value = Organization.Budget.IdBudget
            ' The parameter goes on the shared cmdSP and is removed again in Finally, so later
            ' users of that command start without it.
            cmdSP.Parameters.Add(prmIdBudget)

            cmdSP.CommandText = "usp_GetWithdrawsLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure returns two result sets, accounts first and reasons second; naming
            ' them lets the loops below address them by name.
            dsGen.Tables(0).TableName = "Accounts"
            dsGen.Tables(1).TableName = "Reasons"
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' A non-empty Exc means the lookup failed; the combos then keep only their default
        ' entries.
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        Try
            For Each dr In dsGen.Tables("Accounts").Rows
                cboAccount.Items.Add(New cComboItem(dr("BankAccount"), dr("idAccount")))
            Next

            For Each dr In dsGen.Tables("Reasons").Rows
                ' Every reason gets the same ID of 1; only the text matters, because the search
                ' matches on cboReason.Text.
                cboReason.Items.Add(New cComboItem(dr("Reason"), 1))
            Next
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Keeps a single withdrawal entry form: opens it in create mode, or resets the one already
    ''' open.
    ''' </summary>
    Public Sub CreateNew()
        If fWithdrawal Is Nothing Then
            fWithdrawal = New frmWithdrawal(FormStates.CreateNew, 0)
            fWithdrawal.StartPosition = FormStartPosition.CenterScreen
            fWithdrawal.MdiParent = fMain
            fWithdrawal.Show()
        Else
            fWithdrawal.ClearFields()
        End If
    End Sub

    Private Sub ExportData()
        ' Exports the last search's table along with the grid's columns; the context menu enables
        ' export only when the grid has rows.
        Dim prog As New clsExcelExport(Withdraws, grdWithdraws.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListWithdraws)
        Select Case prog.ExportToExcel()
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbCrLf & ExportFile & vbCrLf & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                ' The failure message is whatever text Exc holds at this point.
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub

    ''' <summary>
    ''' Each active filter appends " AND ..." after the fixed "WHERE 1=1 AND idBudget=...", so any
    ''' combination can be added. For example, account 3 plus reason rent gives "...
    ''' idBudget=&lt;id&gt; AND WD.idAccount=3 AND Reason LIKE '%rent%'".
    ''' </summary>
    Private Function SQL() As String
        Dim Criteria As String = ""
        Dim Reason As String = Trim(cboReason.Text)
        ' Empties the fragments left over from the previous search.
        StrCriteria.Remove(0, StrCriteria.Length)

        If CType(cboAccount.SelectedItem, cComboItem).ID > 0 Then
            StrCriteria.Append(" AND WD.idAccount=" & CType(cboAccount.SelectedItem, cComboItem).ID & " ")
        End If

        If Not Member Is Nothing Then
            StrCriteria.Append(" AND WD.idMember=" & Member.IdMember & " ")
        End If

        If Reason.Length > 0 Then
            ' Single quotes are doubled so text like O'Brien stays inside the literal; the
            ' wildcards match the text anywhere in the reason.
            StrCriteria.Append(" AND Reason LIKE '%" & Reason.Replace("'", "''") & "%' ")
        End If

        If DateFrom.Checked Then
            ' DATEDIFF by DAY from the start date to DateWithdraw being zero or more keeps
            ' withdrawals on or after the start day, whatever their time of day.
            StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateWithdraw )>=0 ")
        End If

        If DateTo.Checked Then
            ' The mirror test keeps withdrawals on or before the end day, so both ends of the
            ' range are inclusive.
            StrCriteria.Append(" AND DATEDIFF(DAY,DateWithdraw ,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
        End If

        ' Member comes back as an empty placeholder that SearchWithdrawals fills on the client;
        ' the inner joins drop any withdrawal without a matching account or member row.
        Criteria = "SELECT idWithdraw,WD.idMember,WD.idAccount,BankAccount,DateWithdraw,LastName,FirstName,FatherName,('') AS Member,Amount,Reason FROM WithDrawals AS WD "
        Criteria &= " JOIN BankAccounts as B "
        Criteria &= " ON WD.idAccount=B.idAccount "
        Criteria &= " JOIN tblMembers AS M "
        Criteria &= " ON WD.idMember=M.idMember "
        Criteria &= " WHERE 1=1 AND idBudget=" & Organization.Budget.IdBudget & " " & StrCriteria.ToString
        Criteria &= " ORDER BY DateWithdraw DESC, LastName ASC"

        ' Column order is loaded here, before the grid is rebound, so BuildGrid can apply it
        ' afterwards.
        LoadColumnOrder()

        Return Criteria
    End Function

    Private Sub LoadColumnOrder()
        Dim cco As New clsGridColumnOrder(grdWithdraws.Columns, clsGridColumnOrder.OrderPurposes.Withdraws, -1)
        DVColumns = cco.LoadColumnOrder
    End Sub

    Private Sub SaveColumnOrder()
        Dim cco As New clsGridColumnOrder(grdWithdraws.Columns, clsGridColumnOrder.OrderPurposes.Withdraws, -1)
        cco.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Builds the caption shown with the report. Account, member and reason are comma-separated on
    ''' the first line; dates start a new line with &lt;br&gt;, and when both dates are checked they
    ''' read as one phrase, e.g. "ΛΟΓ.: X&lt;br&gt;ΠΕΡΙΟΔΟΣ ΑΠΟ d1 ΕΩΣ d2".
    ''' </summary>
    Private Function FilterString() As String
        Dim FString As String = ""
        Dim Reason As String = Trim(cboReason.Text)

        If CType(cboAccount.SelectedItem, cComboItem).ID > 0 Then
            FString &= "ΛΟΓ.: " & cboAccount.Text
        End If

        If Not Member Is Nothing Then
            If FString.Length = 0 Then
                FString = FString & "ΜΕΛΟΣ: " & Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & _
                "   Όνομα πατέρα: " & Member.FatherName
            Else
                FString = FString & ", ΜΕΛΟΣ: " & Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & _
                "   Όνομα πατέρα: " & Member.FatherName
            End If
        End If

        If Reason.Length > 0 Then
            If FString.Length = 0 Then
                FString &= "ΑΙΤ/ΓΙΑ: " & Reason
            Else
                FString &= ", ΑΙΤ/ΓΙΑ: " & Reason
            End If
        End If

        If DateFrom.Checked Then
            If FString.Length = 0 Then
                FString &= "ΠΕΡΙΟΔΟΣ ΑΠΟ " & DateFrom.Value.ToString("dd/MM/yyyy")
            Else
                FString &= "<br>ΠΕΡΙΟΔΟΣ ΑΠΟ " & DateFrom.Value.ToString("dd/MM/yyyy")
            End If
        End If

        If DateTo.Checked Then
            If FString.Length = 0 Then
                FString &= "ΠΕΡΙΟΔΟΣ ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
            Else
                If DateFrom.Checked Then
                    FString &= " ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
                Else
                    FString &= "<br>ΠΕΡΙΟΔΟΣ ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
                End If
            End If
        End If

        ' With no filters the caption is a fixed "all withdrawals" text rather than an empty
        ' string.
        If FString.Length = 0 Then
            FString = "ΟΛΕΣ ΟΙ ΑΝΑΛΗΨΕΙΣ"
        End If

        Return FString

    End Function

    Private Sub SearchWithdrawals()
        Dim dr As DataRow = Nothing

        Exc = ""

        Try
            Call ClearDataset()
            ' Set before the grid is rebound so column moves during binding are not saved; it is
            ' cleared at the end whether or not the search failed.
            isPopulating = True
            ' Caption and SQL are computed together and kept in fields, so the report later
            ' reproduces exactly this search.
            strCRIT = FilterString()
            SQLClause = SQL()
            cmdTXT.CommandText = SQLClause
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Withdraws")
            Withdraws = dsGen.Tables("Withdraws")
            grdWithdraws.DataSource = Withdraws

            ' Builds the Member column from the name parts, with the father's name in brackets
            ' only when present, e.g. A, B, C gives "A B [C]" and A, B, empty gives "A B".
            For Each dr In Withdraws.Rows
                If dr("FatherName").ToString.Length = 0 Then
                    dr("Member") = dr("LastName") & " " & dr("FirstName")
                Else
                    dr("Member") = dr("LastName") & " " & dr("FirstName") & " [" & dr("FatherName") & "]"
                End If
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The grid is formatted only after a successful fill, because BuildGrid addresses
            ' columns by name.
            BuildGrid()
        End If

        isPopulating = False
    End Sub

    ''' <summary>
    ''' Hides the id and name-part columns, sets headers and formats, totals Amount, makes every
    ''' column read-only and applies the saved column order, then shows the row count and total in
    ''' the label.
    ''' </summary>
    Private Sub BuildGrid()
        Dim col As DataGridViewColumn = Nothing
        Dim cel As DataGridViewRow = Nothing
        Dim Total As Decimal = 0
        Dim drFilter As DataRowView

        grdWithdraws.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdWithdraws.Columns("idWithdraw").Visible = False
        grdWithdraws.Columns("idMember").Visible = False
        grdWithdraws.Columns("idAccount").Visible = False
        grdWithdraws.Columns("LastName").Visible = False
        grdWithdraws.Columns("FirstName").Visible = False
        grdWithdraws.Columns("FatherName").Visible = False

        Exc = ""

        Try
            grdWithdraws.Columns("BankAccount").HeaderText = "Λογαριασμός"
            grdWithdraws.Columns("DateWithdraw").HeaderText = "Ημερ. Ανάληψης"
            grdWithdraws.Columns("Member").HeaderText = "Μέλος"
            grdWithdraws.Columns("Amount").HeaderText = "Ποσό Ανάληψης"
            grdWithdraws.Columns("Reason").HeaderText = "Αιτιολογία"

            grdWithdraws.Columns("Amount").DefaultCellStyle.Format = "C"
            grdWithdraws.Columns("DateWithdraw").DefaultCellStyle.Format = "dd/MM/yyyy"

            For Each cel In grdWithdraws.Rows
                ' The running total sums Amount over every grid row; it is shown in currency
                ' format below.
                Total += cel.Cells("Amount").Value
            Next

            For Each col In grdWithdraws.Columns
                col.ReadOnly = True
            Next

            ' Saved entries set each column's position by FieldName, and names with no matching
            ' column are skipped; without saved entries, positions follow the column collection
            ' order.
            If Not DVColumns Is Nothing Then
                For Each drFilter In DVColumns
                    If Not grdWithdraws.Columns.Item(drFilter("FieldName")) Is Nothing Then
                        grdWithdraws.Columns(drFilter("FieldName").ToString).DisplayIndex = drFilter("INDX")
                    End If
                Next
            Else
                Dim x As Integer = 0
                For Each col In grdWithdraws.Columns
                    col.DisplayIndex = x
                    x += 1
                Next
            End If

            grdWithdraws.ClearSelection()

            lblWithdraws.Text = "Αναλήψεις: " & grdWithdraws.Rows.Count & "          Τρέχον σύνολο: " & Total.ToString("C")
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Called with the id of a saved withdrawal: re-reads that one row and copies its values into
    ''' the matching grid row in place, so no full search is needed.
    ''' </summary>
    Public Sub UpdateWithdrawal(ByVal IdWithdraw As Integer)
        Dim cel As DataGridViewRow = Nothing
        Dim dr As DataRow = Nothing
        Dim SQLString As String = ""

        Exc = ""

        Try
            SQLString = "SELECT idWithdraw,WD.idMember,WD.idAccount,BankAccount,DateWithdraw,LastName,FirstName,FatherName,('') AS Member,Amount,Reason FROM WithDrawals AS WD "
            SQLString &= " JOIN BankAccounts as B "
            SQLString &= " ON WD.idAccount=B.idAccount "
            SQLString &= " JOIN tblMembers AS M "
            SQLString &= " ON WD.idMember=M.idMember "
            SQLString &= " WHERE idWithdraw=" & IdWithdraw

            cmdTXT.CommandText = SQLString
            adGen.SelectCommand = cmdTXT
            Call ClearDataset()

            Conn.Open()
            adGen.Fill(dsGen, "deposit")

            ' If the id is not found, or the grid has no row with it, nothing changes.
            If dsGen.Tables("deposit").Rows.Count = 1 Then
                dr = dsGen.Tables("deposit").Rows(0)

                For Each cel In grdWithdraws.Rows
                    If cel.Cells("idWithdraw").Value = dr("idWithdraw") Then
                        cel.Cells("idAccount").Value = dr("idAccount")
                        cel.Cells("BankAccount").Value = dr("BankAccount")
                        cel.Cells("DateWithdraw").Value = dr("DateWithdraw")

                        ' Uses the same Member composition as SearchWithdrawals so edited rows
                        ' look like searched ones.
                        If dr("FatherName").ToString.Length = 0 Then
                            dr("Member") = dr("LastName") & " " & dr("FirstName")
                        Else
                            dr("Member") = dr("LastName") & " " & dr("FirstName") & " [" & dr("FatherName") & "]"
                        End If

                        cel.Cells("Member").Value = dr("Member")
                        cel.Cells("Amount").Value = dr("Amount")
                        cel.Cells("Reason").Value = dr("Reason")
                        ' Ids are unique, so the search stops at the first match.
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
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Deletes each selected row in the database, then from the bound table, over one open
    ''' connection. If one delete fails, the earlier deletions remain, the loop stops and the label
    ''' is not refreshed.
    ''' </summary>
    Private Sub DeleteWithdrawals()
        Dim cel As DataGridViewRow = Nothing
        Dim Total As Decimal = 0

        Exc = ""

        Try
            Conn.Open()
            For Each cel In grdWithdraws.SelectedRows
                cmdTXT.CommandText = "DELETE FROM WithDrawals WHERE idWithdraw=" & cel.Cells("idWithdraw").Value
                cmdTXT.ExecuteNonQuery()
                CType(cel.DataBoundItem, DataRowView).Delete()
            Next

            ' Recomputes the total from the rows that remain after removal.
            For Each cel In grdWithdraws.Rows
                Total += cel.Cells("Amount").Value
            Next

            lblWithdraws.Text = "Αναλήψεις: " & grdWithdraws.Rows.Count & "          Τρέχον σύνολο: " & Total.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace(), Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' On success, any open withdrawal entry form is reset through ClearFields.
            If Not fWithdrawal Is Nothing Then fWithdrawal.ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Receives the member chosen in the members index, opened by btnMember with this form as its
    ''' opener. LST is dereferenced at once, so it must not be Nothing.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember)
        Member = LST
        lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & _
            "   Όνομα πατέρα: " & Member.FatherName
    End Sub

#Region "Handles"

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchWithdrawals()
    End Sub

    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete and edit need admin or edit rights; delete accepts any non-empty selection, while
        ' edit needs exactly one row because it opens a single record.
        mnuDelete.Enabled = (LoggedUser.IsAdmin Or LoggedUser.EditData) And grdWithdraws.SelectedRows.Count > 0
        mnuEdit.Enabled = (LoggedUser.IsAdmin Or LoggedUser.EditData) And grdWithdraws.SelectedRows.Count = 1
        mnuView.Enabled = grdWithdraws.Rows.Count > 0
        mnuExportToExcel.Enabled = grdWithdraws.Rows.Count > 0
    End Sub

    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMember.Click
        ' Reuses an open members index, pointing its Opener back to this form so the chosen member
        ' returns here.
        If fMembersIndex Is Nothing Then
            fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
            fMembersIndex.StartPosition = FormStartPosition.CenterScreen
            fMembersIndex.MdiParent = fMain
            fMembersIndex.Show()
        Else
            fMembersIndex.Opener = Me
            fMembersIndex.Activate()
        End If
    End Sub

    Private Sub grdWithdraws_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdWithdraws.ColumnDisplayIndexChanged
        ' Saves only reorders made by the user, not those caused by rebinding.
        If Not isPopulating Then SaveColumnOrder()
    End Sub

    Private Sub grdWithdraws_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdWithdraws.DataBindingComplete
        ' Clears the default selection after binding, so rows are acted on only once the user
        ' picks them.
        grdWithdraws.ClearSelection()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγράψετε οριστικά τις επιλεγμένες εγγραφές αναλήψεων." & vbCrLf & MSGSure, _
            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then DeleteWithdrawals()
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        If fWithdrawalsReport Is Nothing Then
            fWithdrawalsReport = New frmWithdrawalsReport()
            fWithdrawalsReport.StartPosition = FormStartPosition.CenterScreen
            fWithdrawalsReport.MdiParent = fMain
            fWithdrawalsReport.Show()
            ' The report receives the fields from the last search, not filter edits made since
            ' then; a new instance is shown before being loaded.
            fWithdrawalsReport.LoadData(SQLClause, strCRIT)
        Else
            fWithdrawalsReport.LoadData(SQLClause, strCRIT)
        End If
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If fWithdrawal Is Nothing Then
            ' Opens the entry form in Edit mode for the single selected row, or loads that row
            ' into the form already open.
            fWithdrawal = New frmWithdrawal(FormStates.Edit, CInt(grdWithdraws.SelectedRows(0).Cells("idWithdraw").Value))
            fWithdrawal.StartPosition = FormStartPosition.CenterScreen
            fWithdrawal.MdiParent = fMain
            fWithdrawal.Show()
        Else
            fWithdrawal.LoadWithdraw(CInt(grdWithdraws.SelectedRows(0).Cells("idWithdraw").Value))
        End If
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        ' The file name is blanked so every export asks for a fresh name.
        SaveFL.FileName = ""
        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub

#End Region

End Class
