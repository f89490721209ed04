' Shows the contribution price list for the current budget year in a grid, and lets the user add,
' edit, delete, print, copy, and assign prices to all active members or friends. The constructor
' calls Init, which loads the budget income codes once and the prices, then sets both filter check
' boxes. Each check box change calls LoadPriceList, which re-reads PriceList, fills in the display
' columns from tblBudgetCodes, filters by the check boxes, and rebinds the grid through BuildGrid.
' Deletes and assignments run SQL on the shared Conn/cmdTXT and then reload, so the grid always
' shows database state rather than edits made in place.
Imports VistaDB.Provider
Imports Stimulsoft.Report
Public Class frmPriceList
    ''' <summary>
    ''' Full price list as last read from the database, with PriceType, BudgetDrawingCode,
    ''' ReqMemberID and ReqFriendID filled in memory; it is passed to frmPriceItem and the report
    ''' even when the grid shows a filtered copy.
    ''' </summary>
    Private tblPriceList As DataTable
    ''' <summary>
    ''' Budget income codes read once by Init; LoadPriceList depends on it being set and does not
    ''' re-read it.
    ''' </summary>
    Private tblBudgetCodes As DataTable
    Private PrevValue As Object = Nothing
    Private PriceRow As DataRow
    ''' <summary>
    ''' Scratch result of the code lookup for the current price row; only element 0 is used.
    ''' </summary>
    Private codeRows() As DataRow

    Sub New()
        ' Αυτή η κλήση είναι απαραίτητη σύμφωνα με το σχεδιαστή.
        InitializeComponent()

        ' Προσθέστε κώδικα στοιχείου μετά την κλήση της InitializeComponent
        Init()
    End Sub

    ''' <summary>
    ''' Marks this form as the active MDI child, then refreshes the toolbar buttons through
    ''' ButtonStates.
    ''' </summary>
    Private Sub frmPriceList_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    ''' <summary>
    ''' Undoes what Load and the rest of the form set up: re-enables the menu item, unregisters the
    ''' form, turns off multi-select on the index grids, drops the copied rows, and clears the
    ''' shared fPriceList reference.
    ''' </summary>
    Private Sub frmPriceList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuPriceList.Enabled = True
        RemoveForm("fPriceList")
        Deactivating()

        If fMembersIndex IsNot Nothing Then
            fMembersIndex.grdMembers.MultiSelect = False
        End If
        If fFriendsIndex IsNot Nothing Then
            fFriendsIndex.grdMembers.MultiSelect = False
        End If
        CopiedPrices = Nothing
        fPriceList = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+N opens a new price only while the main New button is enabled, so the shortcut follows
    ''' the same rule as the toolbar.
    ''' </summary>
    Private Sub frmPriceList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso (e.KeyCode = Keys.N) AndAlso (fMain.btnNew.Enabled) Then
            CreateNew()
        End If
    End Sub
    Private Sub frmPriceList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Παράμετροι παραθύρου
        Me.MdiParent = fMain
        ' Disabling the menu item while the form is open keeps a second copy from being opened;
        ' FormClosing re-enables it.
        fMain.mnuPriceList.Enabled = False
        LoadedForms.Add(Me, "fPriceList")
        Me.Text = "Τιμοκατάλογος εισφορών για τη χρήση " & Organization.Budget.BudgetYear
    End Sub
    ''' <summary>
    ''' Runs once from the constructor; it is the only place tblBudgetCodes is loaded, so it must
    ''' run before any LoadPriceList call.
    ''' </summary>
    Private Sub Init()
        Dim objPrice As Object
        Dim item As cComboItem = Nothing

        Exc = ""
        Try
            grdMoneyFields.MultiSelect = True
            grdMoneyFields.AllowUserToDeleteRows = False
            lblInfo.Text = "Εδώ συντάσσετε τον κατάλογο τιμών για τις εισφορές όπως η εγγραφή μέλους, η συνδρομή μέλους κτλ. " &
                "Για να εισάγετε νέα εγγραφή στον πίνακα τιμών, κάνετε κλικ στο κουμπάκι Νέο... στη γραμμή εργαλείων."
            ClearDataset()

            ' The stored procedure gives one row per drawing budget and income type, with
            ' BudgetCode, BudgetTitle, IncomeType, ReqMemberID and ReqFriendID.
            cmdSP.CommandText = "usp_GetMemFriendsIncomeCodes"
            adGen.SelectCommand = cmdSP
            Conn.Open()

            'Πάρε τους κωδικούς amountdrawing buget
            adGen.Fill(dsGen, "codes")
            tblBudgetCodes = dsGen.Tables("codes")
            'Πάρε τους τιμοκαταλόγους
            adGen.SelectCommand = cmdTXT
            ' The constant columns reserve slots that are filled in memory below: PriceType and
            ' BudgetDrawingCode as text, and ReqMemberID/ReqFriendID defaulting to 0.
            cmdTXT.CommandText = "SELECT idPrice,('') AS PriceType,Title,Amount,Period,('') AS BudgetDrawingCode,idDrawingBudget," &
            "idIncomeType,(0) AS ReqMemberID,(0) AS ReqFriendID," &
            "DateStart,DateEnd,isUnpredict FROM PriceList " &
            "ORDER BY Title"
            adGen.Fill(dsGen, "prices")
            tblPriceList = dsGen.Tables("prices")

            'Συμπλήρωσε την περιγραφή των κωδικών του Budget από τον Προϋπολογισμό
            If tblBudgetCodes.Rows.Count > 0 Then
                For Each objPrice In tblPriceList.Rows
                    If CBool(objPrice.Item("isUnpredict")) Then
                        objPrice.Item("PriceType") = "ΜΗ ΠΡΟΒΛΕΨΙΜΟ"
                    Else
                        objPrice.Item("PriceType") = "ΚΑΝΟΝΙΚΟ"
                    End If
                    ' Matches on both keys. For example, a price with idDrawingBudget 5 and
                    ' idIncomeType 2 gives "idDrawingBudget=5 AND idIncomeType=2". With no match,
                    ' BudgetDrawingCode stays '' and both Req flags stay 0, so that price is
                    ' hidden by either single filter.
                    Me.codeRows = tblBudgetCodes.Select("idDrawingBudget=" & objPrice.Item("idDrawingBudget") & " AND idIncomeType=" & objPrice.Item("idIncomeType"))
                    If codeRows.Length > 0 Then
                        objPrice.Item("BudgetDrawingCode") = codeRows(0).Item("BudgetCode") & ": " & codeRows(0).Item("BudgetTitle") & " / " & codeRows(0).Item("IncomeType")
                        objPrice.Item("ReqMemberID") = codeRows(0).Item("ReqMemberID")
                        objPrice.Item("ReqFriendID") = codeRows(0).Item("ReqFriendID")
                    End If
                Next
            End If
            grdMoneyFields.DataSource = tblPriceList
            BuildGrid()
            ' The connection is closed before the check boxes are set, because their handlers call
            ' LoadPriceList, which opens Conn itself.
            Conn.Close()
            ' Each assignment that changes a box raises its CheckedChanged handler, which reloads
            ' the list; with both checked, the grid shows every price.
            chkOnlyFriends.Checked = True
            chkOnlyMembers.Checked = True
        Catch exp As Exception
            Exc = exp.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        ' Errors are collected in Exc inside the Try, then logged and shown after Finally has
        ' closed the connection.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Tells whether another price already uses the same budget code and income type pair. IdPrice
    ''' 0 means a new price, so any row counts. Otherwise the edited row is excluded: editing
    ''' idPrice 7 with pair (5,2) is True only if some other row has (5,2). Returns False before the
    ''' table is loaded.
    ''' </summary>
    Public Function BudgetCodeAndIncomeTypeUsed(ByVal IdPrice As Integer, ByVal IdDrawingBudget As Integer, ByVal IdIncomeType As Integer) As Boolean
        Dim Result As Boolean = False

        If tblPriceList IsNot Nothing Then
            If IdPrice = 0 Then 'Προσθήκη
                Result = tblPriceList.Select("idDrawingBudget=" & IdDrawingBudget & " AND idIncomeType=" & IdIncomeType).Length <> 0
            Else 'Επεξεργασία
                Result = tblPriceList.Select("idDrawingBudget=" & IdDrawingBudget & " AND idIncomeType=" & IdIncomeType & " AND idPrice<>" & IdPrice).Length <> 0
            End If
        End If


        Return Result
    End Function
    ''' <summary>
    ''' Re-reads PriceList, applies the same decoration as Init, then binds either the full table or
    ''' a filtered copy depending on the two check boxes.
    ''' </summary>
    Private Sub LoadPriceList()
        Dim objPrice As DataRow = Nothing
        Dim row As DataRow = Nothing
        Dim tbl As DataTable = Nothing
        Dim col As DataColumn = Nothing

        Exc = ""
        Try
            ClearDataset()
            cmdTXT.CommandText = "SELECT idPrice,('') AS PriceType,Title,Amount,Period,('') AS BudgetDrawingCode,idDrawingBudget," &
            "idIncomeType,(0) AS ReqMemberID,(0) AS ReqFriendID," &
            "DateStart,DateEnd,isUnpredict FROM PriceList  " &
            "ORDER BY Title"
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "prices")
            tblPriceList = dsGen.Tables("prices")

            'Συμπλήρωσε την περιγραφή των κωδικών του Budget από τον Προϋπολογισμό
            If tblBudgetCodes.Rows.Count > 0 Then
                For Each objPrice In tblPriceList.Rows
                    If CBool(objPrice.Item("isUnpredict")) Then
                        objPrice.Item("PriceType") = "ΜΗ ΠΡΟΒΛΕΨΙΜΟ"
                    Else
                        objPrice.Item("PriceType") = "ΚΑΝΟΝΙΚΟ"
                    End If
                    Me.codeRows = tblBudgetCodes.Select("idDrawingBudget=" & objPrice.Item("idDrawingBudget") & " AND idIncomeType=" & objPrice.Item("idIncomeType"))
                    If codeRows.Length > 0 Then
                        objPrice.Item("BudgetDrawingCode") = codeRows(0).Item("BudgetCode") & ": " & codeRows(0).Item("BudgetTitle") & " / " & codeRows(0).Item("IncomeType")
                        objPrice.Item("ReqMemberID") = codeRows(0).Item("ReqMemberID")
                        objPrice.Item("ReqFriendID") = codeRows(0).Item("ReqFriendID")
                    End If
                Next
            End If
            ' Clone copies only the columns, so tbl starts empty with the same schema and
            ' BuildGrid finds the same column names.
            tbl = tblPriceList.Clone()
            'Σύμφωνα με το αν επιλέχθηκε από το χρήστη να εμφανίζονται εισφορές για μέλη ή φίλους
            'φιλτράρει του εμφανιζόμενους
            If chkOnlyFriends.Checked = False And chkOnlyMembers.Checked Then
                For Each row In tblPriceList.Select("ReqMemberID = 1")
                    objPrice = tbl.NewRow
                    For Each col In tblPriceList.Columns
                        objPrice.Item(col.ColumnName) = row(col.ColumnName)
                    Next
                    tbl.Rows.Add(objPrice)
                Next
                grdMoneyFields.DataSource = tbl
            ElseIf chkOnlyFriends.Checked And chkOnlyMembers.Checked = False Then
                For Each row In tblPriceList.Select("ReqFriendID = 1")
                    objPrice = tbl.NewRow
                    For Each col In tblPriceList.Columns
                        objPrice.Item(col.ColumnName) = row(col.ColumnName)
                    Next
                    tbl.Rows.Add(objPrice)
                Next
                grdMoneyFields.DataSource = tbl
            ElseIf chkOnlyFriends.Checked And chkOnlyMembers.Checked Then
                'Εμφάνησε όλα
                grdMoneyFields.DataSource = tblPriceList
            Else
                grdMoneyFields.DataSource = tbl
            End If
            BuildGrid()
        Catch exp As Exception
            Exc = exp.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Must run after DataSource is set, because it looks up columns by the names produced by the
    ''' SELECT aliases; a renamed alias would fail here.
    ''' </summary>
    Private Sub BuildGrid()
        'Φόρμαρε το view
        grdMoneyFields.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdMoneyFields.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
        grdMoneyFields.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdMoneyFields.RowHeadersVisible = False
        grdMoneyFields.RowTemplate.Height = 60

        'Δεν τα θες αυτά
        grdMoneyFields.Columns("idPrice").Visible = False
        grdMoneyFields.Columns("idDrawingBudget").Visible = False
        grdMoneyFields.Columns("idIncomeType").Visible = False
        grdMoneyFields.Columns("ReqMemberID").Visible = False
        grdMoneyFields.Columns("ReqFriendID").Visible = False
        grdMoneyFields.Columns("isUnpredict").Visible = False

        'Σωστό το όνομα στην επικεφαλίδα
        grdMoneyFields.Columns("PriceType").HeaderText = "Είδος"
        grdMoneyFields.Columns("Title").HeaderText = "Ονομασία"
        grdMoneyFields.Columns("Amount").HeaderText = "Ποσό"
        grdMoneyFields.Columns("Period").HeaderText = "Περίοδος καταβολής (μήνες)"
        grdMoneyFields.Columns("BudgetDrawingCode").HeaderText = "Κεφάλαιο προϋπολογισμού / Αιτιολογία"
        grdMoneyFields.Columns("DateStart").HeaderText = "Ημερ. έναρξης"
        grdMoneyFields.Columns("DateEnd").HeaderText = "Ημερ. λήξης"

        'Φόρμαρε τα δεδομένα στα κελιά
        grdMoneyFields.Columns("Amount").DefaultCellStyle.Format = "C"
        grdMoneyFields.Columns("DateStart").DefaultCellStyle.Format = "dd/MM/yyyy"
        grdMoneyFields.Columns("DateEnd").DefaultCellStyle.Format = "dd/MM/yyyy"

        'Απενεργοποίηση διαγραφής γραμμής πατώντας το Del (προκειμένου να διαγραφόυν οι εισφορές μόνο από το ανάλογο μενού
        grdMoneyFields.AllowUserToDeleteRows = False
        ' The whole grid is read-only, so every change goes through the frmPriceItem dialog and a
        ' reload.
        For Each col As DataGridViewColumn In grdMoneyFields.Columns
            col.ReadOnly = True
            col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Next
    End Sub
    ''' <summary>
    ''' Checks every row of tblPriceList and shows one combined message. Each check stops at its
    ''' first bad row, so at most one line per rule appears, up to four in all.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim row As DataRow
        Dim txt As String
        Dim valid As Boolean = True

        txt = ""
        row = Nothing
        tblPriceList.AcceptChanges()

        For Each row In tblPriceList.Rows
            If Trim(row.Item("Title")).Length = 0 Then
                valid = False
                txt &= "Σε μία η περισσότερες σειρές δεν έχετε πληκτρολογήσει τον τίτλο." & vbCrLf
                Exit For
            End If
        Next
        For Each row In tblPriceList.Rows
            If row.Item("Amount") < 0 Then
                valid = False
                txt &= "Σε μία η περισσότερες σειρές έχετε πληκτρολογήσει αρνητικό ποσό." & vbCrLf
                Exit For
            End If
        Next
        ' Period must be between 0 and 12 months inclusive; 13 or -1 fails.
        For Each row In tblPriceList.Rows
            If row.Item("Period") < 0 Then
                valid = False
                txt &= "Σε μία η περισσότερες σειρές έχετε πληκτρολογήσει αρνητική περίοδο." & vbCrLf
                Exit For
            ElseIf row.Item("Period") > 12 Then
                valid = False
                txt &= "Σε μία η περισσότερες σειρές έχετε πληκτρολογήσει περίοδο μεγαλύτερη των 12 μηνών." & vbCrLf
                Exit For
            End If
        Next
        For Each row In tblPriceList.Rows
            ' A row also fails when no budget code matched during loading, because
            ' BudgetDrawingCode then stays ''.
            If row.Item("idDrawingBudget") = 0 Or CStr(row.Item("BudgetDrawingCode")).Length = 0 Then
                valid = False
                txt &= "Σε μία η περισσότερες σειρές δεν έχετε επιλέξει Κεφάλαιο προϋπολογισμού." & vbCrLf
                Exit For
            End If
        Next

        If Not valid Then
            MsgBox("Η αποθήκευση ακυρώθηκε επειδή" & vbCrLf & txt, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return valid
    End Function
    ''' <summary>
    ''' Opens the item dialog modally with id 0 to mean a new price, then reloads whatever the
    ''' dialog result.
    ''' </summary>
    Public Sub CreateNew()
        fPriceItem = New frmPriceItem(0, tblPriceList)
        Dim dlg As frmPriceItem = fPriceItem
        fPriceItem.StartPosition = FormStartPosition.CenterScreen
        fPriceItem.ShowDialog()
        ' Disposes through the local reference, so the instance that was shown is released even if
        ' the shared fPriceItem is reassigned meanwhile.
        dlg.Dispose()
        LoadPriceList()
    End Sub
    ''' <summary>
    ''' Assign True adds the selected prices to every active member (ForMembers True) or friend;
    ''' Assign False only removes them. Each path first asks for confirmation and exits on No.
    ''' </summary>
    Private Sub AssignPrice(ByVal Assign As Boolean, ByVal ForMembers As Boolean)
        Dim row As DataGridViewRow
        Dim idPrice As Integer

        If ForMembers Then
            If Assign Then
                If MsgBox("Πρόκειται να αντιστοιχήσετε τις επιλεγμένες εισφορές σε όλα τα μέλη." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            Else
                If MsgBox("Πρόκειται να αφαιρέσετε τις επιλεγμένες εισφορές από όλα τα μέλη." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            End If
        Else
            If Assign Then
                If MsgBox("Πρόκειται να αντιστοιχήσετε τις επιλεγμένες εισφορές σε όλους τους φίλους." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            Else
                If MsgBox("Πρόκειται να αφαιρέσετε τις επιλεγμένες εισφορές από όλους τους φίλους." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            End If
        End If

        idPrice = 0
        row = Nothing
        Exc = ""
        Try
            Conn.Open()
            ' The existing rows for each selected price in the current budget are deleted first,
            ' so assigning again does not duplicate rows. For example, 2 prices and 30 active
            ' members give 2 deletes, then 2 inserts of 30 rows each.
            If ForMembers Then
                'Πρώτα σβήσε από τους πίνακες που τους αντιστοιχίζει
                For Each row In grdMoneyFields.SelectedRows
                    idPrice = row.Cells("idPrice").Value
                    cmdTXT.CommandText = "DELETE FROM MemberPrices WHERE idPrice=" & idPrice & " AND idBudget=" & Organization.Budget.IdBudget
                    cmdTXT.ExecuteNonQuery()
                Next
                'αντιστοίχηση στα μέλη
                If Assign Then
                    For Each row In grdMoneyFields.SelectedRows
                        idPrice = row.Cells("idPrice").Value
                        ' INSERT ... SELECT creates one row per active member in a single
                        ' statement.
                        cmdTXT.CommandText = "INSERT INTO MemberPrices (idBudget,idPrice,idMember) " &
                            " SELECT " & Organization.Budget.IdBudget & "," & idPrice & ",idMember FROM tblMembers WHERE isActive=1"
                        cmdTXT.ExecuteNonQuery()
                    Next
                End If
            Else
                For Each row In grdMoneyFields.SelectedRows
                    idPrice = row.Cells("idPrice").Value
                    cmdTXT.CommandText = "DELETE FROM FriendPrices WHERE idPrice=" & idPrice & " AND idBudget=" & Organization.Budget.IdBudget
                    cmdTXT.ExecuteNonQuery()
                Next
                'αντιστοίχηση στους φίλους
                If Assign Then
                    For Each row In grdMoneyFields.SelectedRows
                        idPrice = row.Cells("idPrice").Value
                        ' FriendPrices stores the friend id in a column named idMember, filled
                        ' from tblFriends.idMember.
                        cmdTXT.CommandText = "INSERT INTO FriendPrices (idBudget,idPrice,idMember) " &
                            " SELECT " & Organization.Budget.IdBudget & "," & idPrice & ",idMember FROM tblFriends WHERE isActive=1"
                        cmdTXT.ExecuteNonQuery()
                    Next
                End If
            End If
        Catch exp As Exception
            ' No transaction is used, so statements that ran before the exception stay applied.
            Exc = exp.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If Assign Then
                MsgBox("Η αντιστοίχηση των εισφορών ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Else
                MsgBox("Η αφαίρεση των εισφορών ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes each selected price together with its member and friend assignments in every budget,
    ''' since these deletes have no idBudget condition. The grid reloads only when nothing failed.
    ''' </summary>
    Private Sub DeleteRows()
        Dim row As DataGridViewRow
        Dim idPrice As Integer

        idPrice = 0
        row = Nothing
        Exc = ""
        Try
            Conn.Open()
            For Each row In grdMoneyFields.SelectedRows
                idPrice = row.Cells("idPrice").Value
                cmdTXT.CommandText = "DELETE FROM PriceList WHERE idPrice=" & idPrice
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM MemberPrices WHERE idPrice=" & idPrice
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM FriendPrices WHERE idPrice=" & idPrice
                cmdTXT.ExecuteNonQuery()
            Next
        Catch exp As Exception
            Exc = exp.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadPriceList()
        End If
    End Sub
    ''' <summary>
    ''' Only the first selected row's idPrice is checked before the confirmation; DeleteRows then
    ''' works on all selected rows.
    ''' </summary>
    Public Sub Delete()
        If grdMoneyFields.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = grdMoneyFields.SelectedRows(0)
            If row.Cells("idPrice").Value > 0 Then
                'Ρώτα τον χρήστη αν είναι βέβαιος για τη διαγραφή της εισφοράς
                If MsgBox("Πρόκειται να διαγράψετε τις επιλεγμένες εισφορές από τον τιμοκατάλογο." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                DeleteRows()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the selection after every rebind means no price is selected after a reload, and
    ''' SelectionChanged then disables the main Delete button.
    ''' </summary>
    Private Sub grdMoneyFields_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdMoneyFields.DataBindingComplete
        grdMoneyFields.ClearSelection()
    End Sub
    Private Sub grdMoneyFields_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdMoneyFields.DataError
        ' Cancelling suppresses the grid's default error dialog for values it cannot display.
        e.Cancel = True
    End Sub
    Private Sub grdMoneyFields_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMoneyFields.SelectionChanged
        ' The toolbar Delete is enabled only for exactly one selected row; the context menu Delete
        ' allows several.
        fMain.btnDelete.Enabled = (grdMoneyFields.SelectedRows.Count = 1)
    End Sub
    ''' <summary>
    ''' IsMemberPrice and IsFriendPrice stay True only if every selected row has the matching Req
    ''' flag above 0. For example, one member price and one friend price make both False, which
    ''' disables assignment and Copy.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        Dim IsMemberPrice As Boolean = True
        Dim IsFriendPrice As Boolean = True
        Dim row As DataGridViewRow = Nothing

        If grdMoneyFields.SelectedRows.Count > 0 Then
            For Each row In grdMoneyFields.SelectedRows
                IsMemberPrice = IsMemberPrice And (row.Cells("ReqMemberID").Value > 0)
                IsFriendPrice = IsFriendPrice And (row.Cells("ReqFriendID").Value > 0)
            Next

            ' row here is the last row from the loop above, so the idPrice test uses that row
            ' only.
            mnuAssignToMems.Enabled = (row.Cells("idPrice").Value > 0 And IsMemberPrice)
            mnuUnAssignFromMems.Enabled = (row.Cells("idPrice").Value > 0 And IsMemberPrice)
            mnuAssignToFriends.Enabled = (row.Cells("idPrice").Value > 0 And IsFriendPrice)
            mnuUnAssignFromFriends.Enabled = (row.Cells("idPrice").Value > 0 And IsFriendPrice)
            mnuDelete.Enabled = True
            mnuEdit.Enabled = grdMoneyFields.SelectedRows.Count = 1
            mnuCopy.Enabled = IsMemberPrice Or IsFriendPrice
        Else
            mnuAssignToMems.Enabled = False
            mnuUnAssignFromMems.Enabled = False
            mnuAssignToFriends.Enabled = False
            mnuUnAssignFromFriends.Enabled = False
            mnuDelete.Enabled = False
            mnuEdit.Enabled = False
            mnuCopy.Enabled = False
        End If
        ' Printing depends only on the grid having rows, not on the selection.
        mnuPrint.Enabled = grdMoneyFields.Rows.Count > 0
    End Sub
    Private Sub mnuAssignToMems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssignToMems.Click
        AssignPrice(True, True)
    End Sub
    Private Sub mnuUnAssignFromMems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnAssignFromMems.Click
        AssignPrice(False, True)
    End Sub
    Private Sub mnuAssignToFriends_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssignToFriends.Click
        AssignPrice(True, False)
    End Sub
    Private Sub mnuUnAssignFromFriends_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnAssignFromFriends.Click
        AssignPrice(False, False)
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
    ''' <summary>
    ''' Opens the report only when none is open, and passes the full price list even if the grid
    ''' shows a filtered copy.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fPriceListReport Is Nothing Then
            fPriceListReport = New frmPriceListReport(Me.tblPriceList)
            fPriceListReport.StartPosition = FormStartPosition.CenterScreen
            fPriceListReport.MdiParent = fMain
            fPriceListReport.Show()
        End If
    End Sub
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub
    ''' <summary>
    ''' Enabled only for a single selection, so row 0 is the price to edit; the list reloads after
    ''' the dialog closes.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        fPriceItem = New frmPriceItem(grdMoneyFields.SelectedRows(0).Cells("idPrice").Value, tblPriceList)
        Dim dlg As frmPriceItem = fPriceItem
        fPriceItem.StartPosition = FormStartPosition.CenterScreen
        fPriceItem.ShowDialog()
        dlg.Dispose()
        LoadPriceList()
    End Sub
    ''' <summary>
    ''' Stores the selected grid rows themselves, replacing any earlier copy; FormClosing clears the
    ''' list.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim objPrice As Object
        CopiedPrices = New List(Of DataGridViewRow)
        For Each objPrice In grdMoneyFields.SelectedRows
            CopiedPrices.Add(objPrice)
        Next
    End Sub
    ''' <summary>
    ''' If both boxes would end up unchecked, the other one is checked again. That raises its own
    ''' handler, so LoadPriceList runs twice in that case.
    ''' </summary>
    Private Sub chkOnlyMembers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlyMembers.CheckedChanged
        'Αν τερματίστηκαν και οι δύο, ενεργοποίησε την άλλη
        If Not chkOnlyMembers.Checked AndAlso Not chkOnlyFriends.Checked Then chkOnlyFriends.Checked = True
        LoadPriceList()
    End Sub
    ''' <summary>
    ''' Same rule as the members box, with the roles swapped.
    ''' </summary>
    Private Sub chkOnlyFriends_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlyFriends.CheckedChanged
        'Αν τερματίστηκαν και οι δύο, ενεργοποίησε την άλλη
        If Not chkOnlyFriends.Checked AndAlso Not chkOnlyMembers.Checked Then chkOnlyMembers.Checked = True
        LoadPriceList()
    End Sub
End Class
