' Shows a searchable list of receipts for the current budget inside the main MDI window and runs
' actions on the selected receipt. Init fills the template and cancellation combos and opens the
' search panel. The search button calls SearchReceipts, which gets a two-branch UNION query from
' SQL (built with Criteria), adds the chosen template's own field columns, composes display names,
' binds the grid and calls BuildGrid to format it. SelReceipt is kept current by the grid's
' SelectionChanged handler and is the row that edit, print, cancel and delete act on. The shared
' connection, adapter, command objects and Exc string are opened, filled and reset by each method
' in turn.
Imports System.Text

Public Class frmReceiptIndex
#Region " Declarations "
    ''' <summary>
    ''' Reused buffer for the WHERE filters, emptied at the start of every Criteria call. It is
    ''' created in Init, so Criteria must not run before the form loads.
    ''' </summary>
    Private StrCriteria As StringBuilder
    Private Receipts As DataTable
    ''' <summary>
    ''' Row that the menu, print and delete actions work on. SelectionChanged sets it, and
    ''' DoDeleteReceipt clears it once its row is gone.
    ''' </summary>
    Private SelReceipt As DataGridViewRow
    Private Supplier As ListViewItem
    Private Member As cMember
    ''' <summary>
    ''' Declared without a type, these two hold the panel heights set in Init. The link handler
    ''' compares the current panel height with the closed value to decide which way to toggle.
    ''' </summary>
    Private SearchPanelClosed
    Private SearchPanelOpen
    Private SearchQuery As String
    Private ExportFile As String
    ''' <summary>
    ''' Decides which column the picked person filters on. Members selects idMember; any other
    ''' value, None included, selects idFriend.
    ''' </summary>
    Private mIndexPurpose As IndexPurposes
    ''' <summary>
    ''' Field name and label rows for the selected template's custom fields. It is Nothing when no
    ''' template is chosen, and it is passed on to the Excel exporter.
    ''' </summary>
    Private tblCustomFields As DataTable = Nothing
    ''' <summary>
    ''' True while a search binds and formats the grid, so that column moves made by code are not
    ''' saved as the user's layout.
    ''' </summary>
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column layout returned by LoadColumnOrder. When it is Nothing, BuildGrid lays the
    ''' columns out in collection order.
    ''' </summary>
    Private DVColumns As DataView

    Public Enum IndexPurposes As Integer
        Members = 0
        Friends = 1
        None = 2
    End Enum
#End Region

#Region " Form Stuff "
    ''' <summary>
    ''' Marks this form as the active one for the main window and refreshes the toolbar through
    ''' ButtonStates.
    ''' </summary>
    Private Sub frmReceiptIndex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Refuses to close while the exporter window is still processing. Otherwise it closes the
    ''' exporter first, then unregisters the form, re-enables the menu entry and clears the shared
    ''' reference, so the next menu click builds a fresh instance.
    ''' </summary>
    Private Sub frmReceiptIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If fExporter IsNot Nothing Then
            If fExporter.IsProcessing Then
                e.Cancel = True
                Exit Sub
            Else
                fExporter.Close()
            End If
        End If
        RemoveForm("fReceiptIndex")
        Deactivating()
        fMain.mnuReceipts.Enabled = True
        fReceiptIndex = Nothing
    End Sub

    ''' <summary>
    ''' Registers under the key "fReceiptIndex", which FormClosing removes, and disables the menu
    ''' entry so a second copy cannot open while this one is open.
    ''' </summary>
    Private Sub frmReceiptIndex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ευρετήριο αποδείξεων είσπραξης"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fReceiptIndex")
        fMain.mnuReceipts.Enabled = False
        Init()
    End Sub


#End Region

#Region " Custom Functions "
    ''' <summary>
    ''' One-time setup: the cancellation filter items, the search panel layout, the grid behaviour,
    ''' the criteria buffer, the template list and the default field values.
    ''' </summary>
    Private Sub Init()
        ' The item IDs 0, 1 and 2 are what Criteria maps to no filter, not cancelled, and
        ' cancelled.
        cboCancelled.Items.Add(New cComboItem("Όλες οι αποδείξεις", 0))
        cboCancelled.Items.Add(New cComboItem("Μόνο οι μη ακυρωμένες", 1))
        cboCancelled.Items.Add(New cComboItem("Μόνο οι ακυρωμένες", 2))
        cboCancelled.SelectedIndex = 0
        '
        SearchPanelClosed = 25
        ' The open height scales with DPIFactor, while the closed height stays at 25. For example,
        ' a DPIFactor of 1.25 gives 287.5, which CInt rounds to the even value 288.
        SearchPanelOpen = CInt(230 * DPIFactor)
        ' Each row of controls sits 32 scaled units below the one above, starting from the period
        ' panel.
        pnlAmount.Top = pnlPeriod.Top + 32 * DPIFactor
        btnSearch.Top = pnlAmount.Top + 32 * DPIFactor
        btnClear.Top = btnSearch.Top
        ' The panel starts open, which matches the "click to hide" link text set next.
        pnlTop.Height = CInt(SearchPanelOpen)
        cboCancelled.Top = btnSearch.Top
        lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων είσπραξης (κάντε κλικ για απόκρυψη)"

        grdReceipts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdReceipts.AllowUserToOrderColumns = True
        '
        StrCriteria = New StringBuilder
        PopulateCombos()
        ClearFields()
    End Sub

    Private Sub PopulateCombos()
        Dim Row As DataRow = Nothing
        '
        Exc = ""
        Try
            cboTemplates.Items.Clear()
            lblMember.Text = ""
            '
            ClearDataset()
            ' Templates come from a stored procedure through the shared adapter. Any exception is
            ' kept in Exc and reported only after Finally has closed the connection.
            cmdSP.CommandText = "usp_GetReceiptTemplates"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "templates")
            ' The blank entry at index 0, with ID 0, means "any template". Criteria and
            ' SearchReceipts test SelectedIndex > 0 to skip the template filter, and the column
            ' order methods then use ID 0 as their key.
            cboTemplates.Items.Add(New cComboItem("", 0))
            For Each Row In dsGen.Tables("templates").Rows
                ' εμφανίζονται μόνο ενεργά
                If CBool(Row("isActive")) Then
                    cboTemplates.Items.Add(New cComboItem(CStr(Row("MainTitle") & " " & Row("SubTitle")), CInt(Row("idTemplate"))))
                End If
            Next
            cboTemplates.SelectedIndex = 0
        Catch E As Exception
            Exc = E.Message
        Finally
            ' Parameters are cleared so the next stored procedure call does not inherit them, and
            ' the connection is closed whether or not the fill succeeded.
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        '
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Returns every filter to its neutral state, so the next search returns all receipts of the
    ''' current budget.
    ''' </summary>
    Private Sub ClearFields()
        txtNumFrom.Text = ""
        txtNumTo.Text = ""
        cboTemplates.SelectedIndex = 0
        cboCancelled.SelectedIndex = 0
        ' The date text is built day first and parsed by CDate with the current culture, giving
        ' the first day of the current month in the budget year. Leaving both pickers unchecked
        ' keeps these values from filtering.
        DateFrom.Value = CDate("1/" & Date.Now.Month & "/" & Organization.Budget.BudgetYear)
        ' The last day of the budget year.
        DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        DateFrom.Checked = False
        DateTo.Checked = False
        Supplier = Nothing
        Member = Nothing
        lblMember.Text = ""
        lblFriend.Text = ""
        mIndexPurpose = IndexPurposes.None
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the filter controls. Each filter adds " AND " only when the
    ''' buffer already holds text, and the budget restriction is always appended at the end. For
    ''' example, template 3 with "only not cancelled" and budget 7 gives "WHERE RCP.idTemplate = 3
    ''' AND RCP.isCancelled = 0  AND RCP.idBudget=7 ".
    ''' </summary>
    Private Function Criteria() As String
        Dim ReceiptNumCriteria As String = ""
        Dim StrReceiptNumFrom As String = ""
        Dim StrReceiptNumTo As String = ""
        Dim DecimalSeparator As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        '
        StrCriteria.Remove(0, StrCriteria.Length)
        '
        If cboTemplates.SelectedIndex > 0 Then
            StrCriteria.Append("RCP.idTemplate = " & CType(cboTemplates.SelectedItem, cComboItem).ID)
        End If
        '
        If Member IsNot Nothing Then
            If mIndexPurpose = IndexPurposes.Members Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("RCP.idMember = " & Member.IdMember)
                Else
                    StrCriteria.Append(" AND RCP.idMember = " & Member.IdMember)
                End If
            Else
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append("RCP.idFriend = " & Member.IdMember)
                Else
                    StrCriteria.Append(" AND RCP.idFriend = " & Member.IdMember)
                End If
            End If
        End If
        '
        If cboCancelled.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                If CType(cboCancelled.SelectedItem, cComboItem).ID = 1 Then
                    StrCriteria.Append("RCP.isCancelled = 0 ")
                ElseIf CType(cboCancelled.SelectedItem, cComboItem).ID = 2 Then
                    StrCriteria.Append("RCP.isCancelled = 1 ")
                End If
            Else
                If CType(cboCancelled.SelectedItem, cComboItem).ID = 1 Then
                    StrCriteria.Append(" AND RCP.isCancelled = 0 ")
                ElseIf CType(cboCancelled.SelectedItem, cComboItem).ID = 2 Then
                    StrCriteria.Append(" AND RCP.isCancelled = 1 ")
                End If
            End If
        End If
        '
        If DateFrom.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateReceipt)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateReceipt)>=0")
            End If
        End If
        '
        If DateTo.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateReceipt,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateReceipt,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        '
        If Trim(txtNumFrom.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("ReceiptNum >= " & CInt(Trim(txtNumFrom.Text)))
            Else
                StrCriteria.Append(" AND ReceiptNum >= " & CInt(Trim(txtNumFrom.Text)))
            End If
        End If
        '
        If Trim(txtNumTo.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("ReceiptNum <= " & CInt(Trim(txtNumTo.Text)))
            Else
                StrCriteria.Append(" AND ReceiptNum <= " & CInt(Trim(txtNumTo.Text)))
            End If
        End If
        '
        If StrCriteria.Length > 1 Then
            Return "WHERE " & StrCriteria.ToString & " AND RCP.idBudget=" & Organization.Budget.IdBudget & " "
        Else
            Return "WHERE RCP.idBudget=" & Organization.Budget.IdBudget & " "
        End If
    End Function

    ''' <summary>
    ''' Builds a UNION of two equal SELECTs. The first joins the members table on RCP.idMember and
    ''' the second joins the friends table on RCP.idFriend, both under the same Criteria clause.
    ''' SUM(Amount) totals each receipt's income rows. Because the joins are inner joins, a receipt
    ''' is listed only if it has at least one income row and a matching person in that branch's
    ''' table.
    ''' </summary>
    Public Function SQL() As String
        STRGen.Remove(0, STRGen.Length)
        STRGen.Append("SELECT RCP.idReceipt,ReceiptNum,DateReceipt,MainTitle,SubTitle,")
        STRGen.Append("RCP.idMember,RCP.idFriend,FirstName,LastName,FatherName,")
        ' Member and Friend are empty placeholder columns that SearchReceipts fills per row.
        ' @CUTOM@ marks where SearchReceipts inserts the template's custom columns, or nothing.
        STRGen.Append("SUM(Amount) AS Sumary,('') AS Member,('') AS Friend,RCP.isCancelled@CUTOM@ ")
        STRGen.Append(" FROM tblReceipts AS RCP ")
        STRGen.Append(" JOIN ReceiptTemplates AS RCT ")
        STRGen.Append(" ON RCP.idTemplate=RCT.idTemplate ")
        STRGen.Append(" JOIN tblIncomes AS INC ")
        STRGen.Append(" ON RCP.idReceipt=INC.idReceipt ")
        STRGen.Append(" JOIN tblMembers AS MEM ")
        STRGen.Append(" ON RCP.idMember=MEM.idMember ")
        ' Criteria clears and rebuilds its buffer on each call, so both branches get the same
        ' clause.
        STRGen.Append(Criteria())
        ' The placeholder also appears in GROUP BY, because the custom columns are selected
        ' alongside the aggregate and must be grouped.
        STRGen.Append(" GROUP BY RCP.idReceipt,ReceiptNum,DateReceipt,MainTitle,SubTitle,RCP.idMember,RCP.idFriend,FirstName,LastName,FatherName,RCP.isCancelled@CUTOM@ ")
        STRGen.Append(" UNION ")
        STRGen.Append("SELECT RCP.idReceipt,ReceiptNum,DateReceipt,MainTitle,SubTitle,")
        STRGen.Append("RCP.idMember,RCP.idFriend,FirstName,LastName,FatherName,")
        STRGen.Append("SUM(Amount) AS Sumary,('') AS Member,('') AS Friend,RCP.isCancelled@CUTOM@ ")
        STRGen.Append(" FROM tblReceipts AS RCP ")
        STRGen.Append(" JOIN ReceiptTemplates AS RCT ")
        STRGen.Append(" ON RCP.idTemplate=RCT.idTemplate ")
        STRGen.Append(" JOIN tblIncomes AS INC ")
        STRGen.Append(" ON RCP.idReceipt=INC.idReceipt ")
        STRGen.Append(" JOIN tblFriends AS MEM ")
        STRGen.Append(" ON RCP.idFriend=MEM.idMember ")
        STRGen.Append(Criteria())
        STRGen.Append(" GROUP BY RCP.idReceipt,ReceiptNum,DateReceipt,MainTitle,SubTitle,RCP.idMember,RCP.idFriend,FirstName,LastName,FatherName,RCP.isCancelled@CUTOM@ ")
        '
        LoadColumnOrder()
        '
        Return STRGen.ToString
    End Function

    ''' <summary>
    ''' Column layouts are stored per purpose and template ID, so each template, and ID 0 for none,
    ''' keeps its own order. A template item must be selected, which PopulateCombos ensures by
    ''' selecting index 0.
    ''' </summary>
    Private Sub LoadColumnOrder()
        Dim format As New clsGridColumnOrder(grdReceipts.Columns, clsGridColumnOrder.OrderPurposes.Receipts, CType(cboTemplates.SelectedItem, cComboItem).ID)
        DVColumns = format.LoadColumnOrder()
    End Sub

    ''' <summary>
    ''' Saves the grid's current column order under the same purpose and template key that
    ''' LoadColumnOrder reads.
    ''' </summary>
    Private Sub SaveColumnOrder()
        Dim format As New clsGridColumnOrder(grdReceipts.Columns, clsGridColumnOrder.OrderPurposes.Receipts, CType(cboTemplates.SelectedItem, cComboItem).ID)
        format.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Runs the search: it builds the query, resolves the custom field placeholder, fills and
    ''' annotates the receipts table, binds it, and formats the grid only if nothing failed.
    ''' </summary>
    Private Sub SearchReceipts()
        Dim Fields As String = ""
        Dim Row As DataRow = Nothing
        '
        tblCustomFields = Nothing
        Exc = ""
        Try
            ' Stays true through BuildGrid, which runs before the flag is cleared at the end, even
            ' after an error.
            isPopulating = True
            SearchQuery = SQL()
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            If cboTemplates.SelectedIndex > 0 Then
                ' Field names starting with AMT are excluded, so only the template's other fields
                ' become extra columns.
                cmdTXT.CommandText = "SELECT FieldName,Label FROM ReceiptFields WHERE FieldName NOT LIKE 'AMT%' AND idTemplate=" & CType(cboTemplates.SelectedItem, cComboItem).ID
                adGen.Fill(dsGen, "fields")
                tblCustomFields = dsGen.Tables("fields")
                ' For fields F1 and F2 this builds "RCP.F1,RCP.F2,". The steps below cut it at the
                ' last comma and add a leading comma, giving ",RCP.F1,RCP.F2". Replace then puts
                ' that text in all four placeholder spots. With no fields the placeholder becomes
                ' empty.
                For Each Row In tblCustomFields.Rows
                    Fields = Fields & "RCP." & Row("FieldName") & ","
                Next
                Fields = Trim(Fields)
                If Fields.Length > 0 Then
                    Fields = Fields.Substring(0, Fields.LastIndexOf(","))
                    Fields = "," & Fields
                End If
                SearchQuery = SearchQuery.Replace("@CUTOM@", Fields)
                ClearDataset()
            Else
                SearchQuery = SearchQuery.Replace("@CUTOM@", "")
            End If
            cmdTXT.CommandText = SearchQuery
            adGen.Fill(dsGen, "receipts")
            Receipts = dsGen.Tables("receipts")
            For Each Row In Receipts.Rows
                ' Rows with a member ID show the person in the Member column as "ID. LastName
                ' FirstName (father's name: …)". All other rows show the same format in the Friend
                ' column.
                If Row("idMember") > 0 Then
                    Row("Member") = Row("idMember") & ". " & Row("LastName") & " " & Row("FirstName") & " (Όνομα πατέρα: " & Row("FatherName") & ")"
                    Row("Friend") = ""
                Else
                    Row("Member") = ""
                    Row("Friend") = Row("idFriend") & ". " & Row("LastName") & " " & Row("FirstName") & " (Όνομα πατέρα: " & Row("FatherName") & ")"
                End If
            Next
            ' Binding the filled table creates the grid columns by name, which BuildGrid depends
            ' on.
            grdReceipts.DataSource = Receipts
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        '
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        isPopulating = False
    End Sub

    ''' <summary>
    ''' Hides the key and name-part columns, sets headers and widths, sorts, makes every column
    ''' read-only, styles cancelled rows, applies the saved column order and shows the count and
    ''' total.
    ''' </summary>
    Private Sub BuildGrid()
        Dim Col As DataGridViewColumn = Nothing
        Dim Row As DataRow
        Dim DRow As DataGridViewRow
        Dim Tot As Decimal = 0
        Dim DView As DataView
        Dim RowView As DataRowView
        Dim Indx As Integer
        '
        DRow = Nothing
        Row = Nothing
        RowView = Nothing
        '
        grdReceipts.Columns("isCancelled").Visible = False
        grdReceipts.Columns("idReceipt").Visible = False
        grdReceipts.Columns("idMember").Visible = False
        grdReceipts.Columns("idFriend").Visible = False
        grdReceipts.Columns("FirstName").Visible = False
        grdReceipts.Columns("LastName").Visible = False
        grdReceipts.Columns("FatherName").Visible = False
        grdReceipts.Columns("ReceiptNum").HeaderText = "Απόδειξη"
        grdReceipts.Columns("DateReceipt").HeaderText = "Ημερομηνία"
        grdReceipts.Columns("MainTitle").HeaderText = "Τίτλος"
        grdReceipts.Columns("SubTitle").HeaderText = "Υποκατηγορία"
        grdReceipts.Columns("Sumary").HeaderText = "Σύνολο"
        grdReceipts.Columns("Member").HeaderText = "Μέλος"
        grdReceipts.Columns("Friend").HeaderText = "Φίλος"
        '
        If tblCustomFields IsNot Nothing Then
            For Each Row In tblCustomFields.Rows
                If grdReceipts.Columns(CStr(Row("FieldName"))) IsNot Nothing Then
                    grdReceipts.Columns(CStr(Row("FieldName"))).HeaderText = CStr(Row("Label"))
                    grdReceipts.Columns(CStr(Row("FieldName"))).Width = 150
                End If
            Next
        End If
        '
        grdReceipts.Columns("ReceiptNum").Width = 100
        grdReceipts.Columns("DateReceipt").Width = 140
        grdReceipts.Columns("MainTitle").Width = 150
        grdReceipts.Columns("SubTitle").Width = 150
        grdReceipts.Columns("Sumary").Width = 120
        grdReceipts.Columns("Member").Width = 200
        grdReceipts.Columns("Sumary").DefaultCellStyle.Format = "C"
        grdReceipts.Columns("Sumary").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        '
        grdReceipts.Sort(grdReceipts.Columns("ReceiptNum"), System.ComponentModel.ListSortDirection.Descending)
        For Each Col In grdReceipts.Columns
            Col.ReadOnly = True
        Next
        '
        For Each DRow In grdReceipts.Rows
            Tot = Tot + DRow.Cells("Sumary").Value
            If CBool(DRow.Cells("isCancelled").Value) Then
                DRow.DefaultCellStyle.ForeColor = Color.Gray
                DRow.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
            End If
        Next
        '
        If DVColumns IsNot Nothing Then
            For Each RowView In DVColumns
                If grdReceipts.Columns.Item(RowView("FieldName")) IsNot Nothing Then
                    grdReceipts.Columns(RowView("FieldName").ToString).DisplayIndex = CInt(RowView("INDX"))
                End If
            Next
        Else
            Indx = 0
            For Each Col In grdReceipts.Columns
                Col.DisplayIndex = Indx
                Indx = Indx + 1
            Next
        End If
        '
        grdReceipts.ClearSelection()
        ' Shows the row count and the total formatted as currency.
        lblVouchers.Text = "Αποδείξεις είσπραξης: " & grdReceipts.Rows.Count & "          " & "Τρέχον σύνολο: " & Tot.ToString("C")
    End Sub

    ''' <summary>
    ''' Stores the picked person and which kind of person it is, and blanks the other kind's label
    ''' so only one is shown. LST must not be Nothing, because its fields are read at once.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember, ByVal IndexPurpose As IndexPurposes)
        Member = LST
        mIndexPurpose = IndexPurpose
        If mIndexPurpose = IndexPurposes.Members Then
            lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
            lblFriend.Text = ""
        Else
            lblMember.Text = ""
            lblFriend.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
        End If
    End Sub

    ''' <summary>
    ''' Asks usp_CheckReceiptForDeletion how many later receipts, later receipt incomes and later
    ''' incomes exist. Deletion goes ahead only when all three counts are zero and the user
    ''' confirms. Otherwise the message shown is for the first nonzero count, in that order.
    ''' </summary>
    Private Sub DeleteReceipt()
        If SelReceipt Is Nothing Then
            Exit Sub
        End If
        Dim ReceiptsToDelete As Integer = 0
        Dim ReceiptIncomesToDelete As Integer = 0
        Dim IncomesToDelete As Integer = 0
        Dim Row As DataRow = Nothing
        ' The initial value is replaced with the selected receipt's ID before the call.
        Dim IdReceipt As VistaDB.Provider.VistaDBParameter = New VistaDB.Provider.VistaDBParameter("@idReceipt", VistaDB.VistaDBType.Int, 4, CType(1, String))
        '
        ' Διαγραφή της επιλεγμένης εγγραφής
        Exc = ""
        Try
            ClearDataset()
            IdReceipt.Value = SelReceipt.Cells("idReceipt").Value
            cmdSP.CommandText = "usp_CheckReceiptForDeletion"
            cmdSP.Parameters.Add(IdReceipt)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "result")
            ' Expects the procedure to return one row with the three count columns.
            Row = dsGen.Tables("result").Rows(0)
            ReceiptsToDelete = CInt(Row("LaterReceipts"))
            ReceiptIncomesToDelete = CInt(Row("LaterReceiptIncomes"))
            IncomesToDelete = CInt(Row("LaterIncomes"))
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        '
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If ReceiptsToDelete = 0 And ReceiptIncomesToDelete = 0 And IncomesToDelete = 0 Then
                If MsgBox("Έχετε επιλέξει τη διαγραφή της επιλεγμένης απόδειξης είσπραξης!" & vbNewLine & _
                "Μετά τη διαγραφή, η απόδειξη είσπραξης και τα σχετικά με αυτή εντάλματα είσπραξης, θα χαθούν οριστικά." & vbNewLine & _
                "Προτείνεται η λήψη αντιγράφου ασφαλείας πριν από τη διαγραφή." & vbNewLine & _
                "Να γίνει η διαγραφή;", MsgBoxStyle.YesNo, "Επιβεβαίωη ενέργειας") = MsgBoxResult.No Then
                    Exit Sub
                End If
                '
                ' Διαγραφή της επιλεγμένης εγγραφής
                DoDeleteReceipt()
            ElseIf ReceiptsToDelete > 0 Then
                MsgBox("Η επιλεγμένη απόδειξη είσπραξης δεν μπορεί να διαγραφεί επειδή δεν είναι η τελευταία εκδοθείσα!", MsgBoxStyle.Exclamation, MSGActCancel)
            ElseIf ReceiptIncomesToDelete > 0 Then
                MsgBox("Η επιλεγμένη απόδειξη είσπραξης δεν μπορεί να διαγραφεί επειδή τα σχετικά με αυτή εντάλματα είσπραξης δεν είναι τα τελευταία εκδοθέντα!", MsgBoxStyle.Exclamation, MSGActCancel)
            Else
                MsgBox("Η επιλεγμένη απόδειξη είσπραξης δεν μπορεί να διαγραφεί επειδή υπάρχουν μεταγενέστερα εντάλματα είσπραξης!", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the receipt's income IDs, then deletes the income cancellations, the receipt
    ''' cancellation, the receipt and its incomes. It logs the action, drops the row from the bound
    ''' table, refreshes the count and total, and tells the vouchers window to remove those incomes.
    ''' </summary>
    Private Sub DoDeleteReceipt()
        If SelReceipt Is Nothing Then
            Exit Sub
        End If
        Dim Row As DataRow = Nothing
        Dim IdList As List(Of Integer) = Nothing
        Dim ObjRow As Object
        Dim Tot As Decimal = 0
        '
        ' Διαγραφή της επιλεγμένης εγγραφής
        Exc = ""
        Try
            ClearDataset()
            IdList = New List(Of Integer)
            adGen.SelectCommand = cmdTXT
            ' The IDs are read before anything is deleted, because afterwards no rows are left to
            ' find them.
            cmdTXT.CommandText = "SELECT idIncome FROM tblIncomes WHERE idReceipt = " & CInt(SelReceipt.Cells("idReceipt").Value)
            Conn.Open()
            adGen.Fill(dsGen, "incomes")
            For Each Row In dsGen.Tables("incomes").Rows
                IdList.Add(CInt(Row("idIncome")))
            Next
            ' isOutcome=0 limits this to income-side cancellations. It must run before the incomes
            ' delete, because its subquery looks up the receipt's rows in tblIncomes.
            cmdTXT.CommandText = "DELETE FROM tblInvoiceCancellations WHERE isOutcome=0 " & _
            " AND idInvoice IN (SELECT idIncome FROM tblIncomes WHERE idReceipt=" & CInt(SelReceipt.Cells("idReceipt").Value) & ")"
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM tblReceiptCancellations WHERE idReceipt = " & CInt(SelReceipt.Cells("idReceipt").Value)
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM tblReceipts WHERE idReceipt = " & CInt(SelReceipt.Cells("idReceipt").Value)
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM tblIncomes WHERE idReceipt = " & CInt(SelReceipt.Cells("idReceipt").Value)
            cmdTXT.ExecuteNonQuery()
            ' The log text is taken from the selected row while it still exists.
            LogUserAction(UserActions.DeleteReceipt, SelReceipt.Cells("MainTitle").Value & " " & SelReceipt.Cells("idReceipt").Value & ", " & CDate(SelReceipt.Cells("DateReceipt").Value).ToString(FormatDateSimple) & ", " & CDec(SelReceipt.Cells("Sumary").Value).ToString("C"), False)
            ' Deleting through the DataRowView removes the row from the bound table and so from
            ' the grid. SelReceipt is cleared because its row is gone.
            CType(SelReceipt.DataBoundItem, DataRowView).Delete()
            SelReceipt = Nothing
            ' Count and total are recomputed from the rows that remain.
            For Each ObjRow In grdReceipts.Rows
                Tot = Tot + ObjRow.Cells("Sumary").Value
            Next
            lblVouchers.Text = "Αποδείξεις είσπραξης: " & grdReceipts.Rows.Count & "          " & "Τρέχον σύνολο: " & Tot.ToString("C")
            ' Only an open vouchers window is told about the removed income IDs.
            If fVouchers IsNot Nothing Then
                fVouchers.RemoveVouchers(IdList)
            End If
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
        End Try
        '
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Hands the bound table, the grid columns and the custom field definitions to the Excel
    ''' exporter, then reports success or a file in use.
    ''' </summary>
    Private Sub ExportData()
        Dim Exporter As clsExcelExport

        Exporter = New clsExcelExport(Receipts, grdReceipts.Columns, tblCustomFields, ExportFile, clsExcelExport.ExportTypes.ListReceipts)
        Select Case Exporter.ExportToExcel
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select

    End Sub
#End Region

#Region " Public "
    ''' <summary>
    ''' Public entry point that takes the same checked path as the context menu's delete.
    ''' </summary>
    Public Sub Delete()
        DeleteReceipt()
    End Sub
#End Region

#Region " Controls "
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchReceipts()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    ''' <summary>
    ''' Blanks text that is not numeric or is negative. Setting Text raises the event again with
    ''' empty text, which passes untouched.
    ''' </summary>
    Private Sub txtNumFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumFrom.TextChanged
        If Trim(txtNumFrom.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtNumFrom.Text)) Then
                txtNumFrom.Text = ""
            ElseIf CInt(Trim(txtNumFrom.Text)) < 0 Then
                txtNumFrom.Text = ""
            End If
        End If
    End Sub

    Private Sub txtNumTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumTo.TextChanged
        If Trim(txtNumTo.Text).Length > 0 Then
            If Not IsNumeric(Trim(txtNumTo.Text)) Then
                txtNumTo.Text = ""
            ElseIf CInt(Trim(txtNumTo.Text)) < 0 Then
                txtNumTo.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The panel height decides the direction: at the closed height the panel opens, and at any
    ''' other height it closes.
    ''' </summary>
    Private Sub lnkSearchForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        If pnlTop.Height = SearchPanelClosed Then
            pnlTop.Height = CInt(SearchPanelOpen)
            lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων είσπραξης (κάντε κλικ για απόκρυψη)"
        Else
            pnlTop.Height = CInt(SearchPanelClosed)
            lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων είσπραξης (κάντε κλικ για εμφάνηση)"
        End If
    End Sub

    ''' <summary>
    ''' Cancel needs a receipt that is not cancelled, an active budget and admin or edit rights.
    ''' Delete also needs no open receipt editor. The three cancellation report items need a
    ''' cancelled receipt. The list-wide items below need only rows, and single-receipt print also
    ''' needs a selection.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        If SelReceipt IsNot Nothing Then
            mnuCancel.Enabled = grdReceipts.Rows.Count > 0 And Not SelReceipt.Cells("isCancelled").Value And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuEdit.Enabled = grdReceipts.Rows.Count > 0 And Organization.Budget.IsActive
            mnuPrintIncomes.Enabled = grdReceipts.Rows.Count > 0
            mnuExportIncomes.Enabled = grdReceipts.Rows.Count > 0
            mnuDelete.Enabled = grdReceipts.Rows.Count > 0 And Organization.Budget.IsActive And fReceipt Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuCancelReportPrint.Enabled = CBool(SelReceipt.Cells("isCancelled").Value)
            mnuCancelReportExport.Enabled = CBool(SelReceipt.Cells("isCancelled").Value)
            mnuCancelReport.Enabled = CBool(SelReceipt.Cells("isCancelled").Value)
        Else
            mnuEdit.Enabled = False
            mnuDelete.Enabled = False
            mnuPrintIncomes.Enabled = False
            mnuExportIncomes.Enabled = False
            mnuCancel.Enabled = False
            mnuCancelReportPrint.Enabled = False
            mnuCancelReportExport.Enabled = False
            mnuCancelReport.Enabled = False
        End If
        mnuExportToExcel.Enabled = grdReceipts.Rows.Count > 0
        mnuPrintRecipList.Enabled = grdReceipts.Rows.Count > 0
        mnuDoPrint.Enabled = grdReceipts.Rows.Count > 0
        mnuExport.Enabled = grdReceipts.Rows.Count > 0
        mnuPrint.Enabled = grdReceipts.Rows.Count > 0 And SelReceipt IsNot Nothing
    End Sub

    ''' <summary>
    ''' Saves only moves made by the user, not those made while a search populates the grid.
    ''' </summary>
    Private Sub grdReceipts_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdReceipts.ColumnDisplayIndexChanged
        If Not isPopulating Then
            SaveColumnOrder()
        End If
    End Sub

    ''' <summary>
    ''' Applies the cancelled-row styling again each time binding completes, so rows rebuilt by a
    ''' rebind are styled too, and leaves no row selected.
    ''' </summary>
    Private Sub grdReceipts_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdReceipts.DataBindingComplete
        Dim Row As DataGridViewRow
        '
        grdReceipts.ClearSelection()
        For Each Row In grdReceipts.Rows
            If CBool(Row.Cells("isCancelled").Value) Then
                Row.DefaultCellStyle.ForeColor = Color.Gray
                Row.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first selected row becomes SelReceipt. The main toolbar's delete button also needs rows,
    ''' an active budget, and none of the four listed editing forms open.
    ''' </summary>
    Private Sub grdReceipts_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdReceipts.SelectionChanged
        If grdReceipts.SelectedRows.Count > 0 Then
            SelReceipt = grdReceipts.SelectedRows(0)
            fMain.btnDelete.Enabled = grdReceipts.Rows.Count > 0 And Organization.Budget.IsActive And fOutcome Is Nothing And fIncome Is Nothing And fAPD Is Nothing And fOutcomeAPD Is Nothing
        Else
            SelReceipt = Nothing
            fMain.btnDelete.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the receipt editor in edit mode, placed 20 scaled units from the top. If the editor is
    ''' already open, it loads the selected receipt into it instead.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If fReceipt Is Nothing Then
            fReceipt = New ZenraLia.frmReceipt(FormStates.Edit, CInt(SelReceipt.Cells("idReceipt").Value))
            fReceipt.Top = 20 * DPIFactor
            fReceipt.MdiParent = fMain
            fReceipt.Show()
        Else
            fReceipt.LoadReceipt(CInt(SelReceipt.Cells("idReceipt").Value))
        End If
    End Sub

    ''' <summary>
    ''' Opens the receipt report, or reloads the open report viewer with the selected receipt.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fReportView Is Nothing Then
            fReportView = New ZenraLia.frmReportView(CLng(SelReceipt.Cells("idReceipt").Value), frmReportView.ReportTypes.Receipt)
            fReportView.StartPosition = FormStartPosition.CenterScreen
            fReportView.MdiParent = fMain
            fReportView.Show()
        Else
            fReportView.LoadInvoice(CInt(SelReceipt.Cells("idReceipt").Value), frmReportView.ReportTypes.Receipt)
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteReceipt()
    End Sub

    ''' <summary>
    ''' Passes the IDs of every grid row, in their current order, to a new exporter with True as the
    ''' first argument. Nothing happens while an exporter is already open.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        Dim RowList As List(Of Integer)
        Dim Row As DataGridViewRow
        '
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                For Each Row In grdReceipts.Rows
                    RowList.Add(CInt(Row.Cells("idReceipt").Value))
                Next
                fExporter = New ZenraLia.frmExporter(True, frmExporter.ReportTypes.Receipt, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as the export item, but with False as the first argument.
    ''' </summary>
    Private Sub mnuDoPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoPrint.Click
        Dim RowList As List(Of Integer)
        Dim Row As DataGridViewRow
        '
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                For Each Row In grdReceipts.Rows
                    RowList.Add(CInt(Row.Cells("idReceipt").Value))
                Next
                fExporter = New ZenraLia.frmExporter(False, frmExporter.ReportTypes.Receipt, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends only the selected receipt's ID, with the ReceiptIncomes report type and False as the
    ''' first argument.
    ''' </summary>
    Private Sub mnuPrintIncomes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintIncomes.Click
        Dim RowList As List(Of Integer)
        '
        If SelReceipt Is Nothing Then
            Exit Sub
        End If
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                RowList.Add(CInt(SelReceipt.Cells("idReceipt").Value))
                fExporter = New ZenraLia.frmExporter(False, frmExporter.ReportTypes.ReceiptIncomes, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the print incomes item, but with True as the first argument.
    ''' </summary>
    Private Sub mnuExportIncomes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportIncomes.Click
        Dim RowList As List(Of Integer)
        '
        If SelReceipt Is Nothing Then
            Exit Sub
        End If
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                RowList.Add(CInt(SelReceipt.Cells("idReceipt").Value))
                fExporter = New ZenraLia.frmExporter(True, frmExporter.ReportTypes.ReceiptIncomes, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the members index in Members mode with this form as the opener. An open index is
    ''' pointed back at this form and brought to the front.
    ''' </summary>
    Private Sub btnMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMember.Click
        If fMembersIndex Is Nothing Then
            fMembersIndex = New ZenraLia.frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
            fMembersIndex.StartPosition = FormStartPosition.CenterScreen
            fMembersIndex.MdiParent = fMain
            fMembersIndex.Show()
        Else
            fMembersIndex.Opener = Me
            fMembersIndex.Activate()
        End If
    End Sub

    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' Keeps the from date from going before the first day of the budget year. It does not
        ' limit the upper end.
        If DateFrom.Value < CDate("1/1/" & Organization.Budget.BudgetYear) Then
            DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        ' Keeps the to date from going past the last day of the budget year.
        If DateTo.Value > CDate("31/12/" & Organization.Budget.BudgetYear) Then
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    ''' <summary>
    ''' The report receives the last search query, already resolved. The menu item is enabled only
    ''' when the grid has rows, and only a search fills the grid.
    ''' </summary>
    Private Sub mnuPrintRecipList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintRecipList.Click
        If fReceiptsReport Is Nothing Then
            fReceiptsReport = New ZenraLia.frmReceiptsReport(SearchQuery)
            fReceiptsReport.StartPosition = FormStartPosition.CenterScreen
            fReceiptsReport.MdiParent = fMain
            fReceiptsReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same as the member button, but with the friends index in Friends mode.
    ''' </summary>
    Private Sub btnFriend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFriend.Click
        If fFriendsIndex Is Nothing Then
            fFriendsIndex = New ZenraLia.frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
            fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
            fFriendsIndex.MdiParent = fMain
            fFriendsIndex.Show()
        Else
            fFriendsIndex.Opener = Me
            fFriendsIndex.Activate()
        End If
    End Sub

    ''' <summary>
    ''' The cancellation dialog is modal, and its shared reference is cleared as soon as it closes.
    ''' </summary>
    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        fCancellation = New ZenraLia.frmCancellation(False, SelReceipt, False)
        fCancellation.StartPosition = FormStartPosition.CenterScreen
        fCancellation.ShowDialog()
        fCancellation = Nothing
    End Sub

    ''' <summary>
    ''' Prints the cancellation report for the selected receipt through the exporter, with False as
    ''' the first argument. Nothing happens while an exporter is open.
    ''' </summary>
    Private Sub mnuCancelReportPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelReportPrint.Click
        Dim RowList As List(Of Integer)
        '
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                RowList.Add(CInt(SelReceipt.Cells("idReceipt").Value))
                fExporter = New ZenraLia.frmExporter(False, frmExporter.ReportTypes.ReceiptCancellation, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the print item, but with True as the first argument.
    ''' </summary>
    Private Sub mnuCancelReportExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelReportExport.Click
        Dim RowList As List(Of Integer)
        '
        If fExporter Is Nothing Then
            RowList = New List(Of Integer)
            Exc = ""
            Try
                RowList.Add(CInt(SelReceipt.Cells("idReceipt").Value))
                fExporter = New ZenraLia.frmExporter(True, frmExporter.ReportTypes.ReceiptCancellation, RowList)
                fExporter.StartPosition = FormStartPosition.CenterScreen
                fExporter.MdiParent = fMain
                fExporter.Show()
            Catch ex As Exception
                Exc = ex.Message
            End Try
            '
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the receipt's cancellation ID and opens it in a new report viewer. Nothing opens if
    ''' a viewer is already showing.
    ''' </summary>
    Private Sub mnuCancelReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelReport.Click
        Dim IdCancel As Integer = 0
        '
        Exc = ""
        Try
            cmdTXT.CommandText = "SELECT idCancel FROM tblReceiptCancellations WHERE idReceipt=" & CInt(SelReceipt.Cells("idReceipt").Value)
            Conn.Open()
            IdCancel = CInt(cmdTXT.ExecuteScalar)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        '
        If Exc.Length = 0 Then
            If fReportView Is Nothing Then
                fReportView = New ZenraLia.frmReportView(IdCancel, frmReportView.ReportTypes.ReceiptCancellation)
                fReportView.StartPosition = FormStartPosition.CenterScreen
                fReportView.MdiParent = fMain
                fReportView.Show()
            End If
        Else
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Asks for an .xls file name, and exports only when the user confirms the dialog.
    ''' </summary>
    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""
        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub


#End Region

End Class
