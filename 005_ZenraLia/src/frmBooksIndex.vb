' Lets the user filter the library's books by keyword, ISBN prefix, publisher, publication date
' range, active and borrowed flags, and checked authors and tags, then acts on the matching rows:
' edit, borrow or return, print, export to Excel and delete. Load registers the form and fills the
' lookup lists through Init and PopulateCombos. A search runs SearchBooks, which takes its
' statement from SQL, whose WHERE clause Criteria builds from the controls; it then fills the
' dataset, adds a month-and-year text to each row, binds the grid and lets BuildGrid label, size
' and order the columns. While isPopulating is raised, the grid's selection and column-move events
' do nothing, so a grid that is being rebound is not acted on. The connection, adapter, commands,
' dataset and error text Exc are declared outside this class and reused by every data method, so
' each method clears the dataset first and closes the connection in a Finally block.
Imports System.Globalization
Imports System.Text

Public Class frmBooksIndex
    Private SearchQuery As String
    ''' <summary>
    ''' Buffer for the WHERE conditions; Criteria empties it at the start of every call, so it only
    ''' ever holds the latest search.
    ''' </summary>
    Private StrCriteria As StringBuilder
    ''' <summary>
    ''' Height of the search panel when collapsed; lnkSearchForm toggles between this value and
    ''' SearchPanelOpen.
    ''' </summary>
    Private SearchPanelClosed As Integer = 25
    ''' <summary>
    ''' Init overwrites this starting value with the panel's designed height, so the open height
    ''' follows the form layout.
    ''' </summary>
    Private SearchPanelOpen As Integer = 305
    Private ExportFile As String
    Private isPopulating As Boolean
    ''' <summary>
    ''' Saved column order from LoadColumnOrder; BuildGrid reads its FieldName and INDX columns to
    ''' place each grid column.
    ''' </summary>
    Private DVColumns As DataView
    Private tblPublishers As DataTable
    Private tblAuthors As DataTable
    Private tblTags As DataTable
    ''' <summary>
    ''' Result of the latest search; it is bound to the grid, Delete removes rows from it, and
    ''' ExportData writes it out.
    ''' </summary>
    Private Books As DataTable
    ''' <summary>
    ''' Set by grdBooks_SelectionChanged to the first selected row; mnuEdit_Click copies its cells
    ''' for the editor.
    ''' </summary>
    Private SelBook As DataGridViewRow
    Private SQLClause As String
    Private strCRIT As String

    Private Sub frmBooksIndex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one before ButtonStates runs, so the toolbar state follows
        ' whichever form has focus.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBooksIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes what Load set up: the registry entry, the disabled Books menu and the global
        ' reference, so the next menu click builds a new form.
        RemoveForm("fBooksIndex")
        Deactivating()

        'Enable books menu option again ...
        fMain.mnuBooks.Enabled = True

        ' Clearing the global reference is what lets other code test fBooksIndex Is Nothing to
        ' know the form is gone.
        fBooksIndex = Nothing

    End Sub

    Private Sub frmBooksIndex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form lives inside the main MDI window, and the Books menu stays disabled while it is
        ' open, which allows only one instance.
        Me.MdiParent = fMain

        LoadedForms.Add(Me, "fBooksIndex")

        'Disable books menu ...
        fMain.mnuBooks.Enabled = False

        Me.Text = "Διαχείριση δανειστικής βιβλιοθήκης"

        OPFL.Title = "Αρχείο Excel για την εισαγωγή στοιχείων βιβλιοθήκης"
        OPFL.Filter = "Αρχείο Excel|*.xls"
        ' Init needs the designer controls to be laid out, because it reads the panel sizes.
        Init()


    End Sub

    Private Sub Init()
        Dim LVHeaderWidth As Integer
        ' Leaves 24 pixels, scaled by DPIFactor, of the panel width unused by the single column;
        ' e.g. a 300-pixel panel at a factor of 1.25 gives 300 - 30 = 270.
        LVHeaderWidth = Math.Floor(pnlLeft.Width - (24 * DPIFactor))
        isPopulating = False
        ' Takes the panel's current height as the open height, so the assignment on the next line
        ' leaves the height unchanged.
        SearchPanelOpen = pnlTop.Height
        pnlTop.Height = SearchPanelOpen
        lnkSearchForm.Text = "Κριτήρα αναζήτησης βιβλίων (κάντε κλικ για απόκρυψη)"
        StrCriteria = New Text.StringBuilder

        ' ID -1 means "no filter"; IDs 1 and 0 are compared directly with the isActive and
        ' isBorrowed columns in Criteria.
        cboIsActive.Items.Add(New cComboItem("Αδιάφορο", -1))
        cboIsActive.Items.Add(New cComboItem("Ναι", 1))
        cboIsActive.Items.Add(New cComboItem("Όχι", 0))

        cboIsBorrowed.Items.Add(New cComboItem("Αδιάφορο", -1))
        cboIsBorrowed.Items.Add(New cComboItem("Ναι", 1))
        cboIsBorrowed.Items.Add(New cComboItem("Όχι", 0))

        ' The placeholder with ID -1 sits at index 0, ahead of the publishers added by
        ' PopulateCombos, so ClearFields' index 0 selects "all".
        cboPublisher.Items.Add(New cComboItem("Όλοι οι εκδότες", -1))

        lstAuthors.View = View.Details
        lstAuthors.CheckBoxes = True
        lstAuthors.FullRowSelect = True
        lstAuthors.HideSelection = False
        lstAuthors.GridLines = True
        lstAuthors.Columns.Add("Συγγραφείς", LVHeaderWidth, HorizontalAlignment.Left)

        lstTags.View = View.Details
        lstTags.CheckBoxes = True
        lstTags.FullRowSelect = True
        lstTags.HideSelection = False
        lstTags.GridLines = True
        lstTags.Columns.Add("Λέξεις κλειδιά, ετικέτες (tags)", LVHeaderWidth, HorizontalAlignment.Left)

        grdBooks.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdBooks.AllowUserToOrderColumns = True
        grdBooks.MultiSelect = True

        ' Restricts ISBN input to digits, which is why Criteria can treat the text as a plain
        ' prefix.
        AddHandler txtISBN.KeyPress, AddressOf Me.OnTextBoxKeyPress

        ' The lookup lists must be filled before ClearFields, which selects index 0 of each combo
        ' and unchecks every list item.
        PopulateCombos()
        ClearFields()

    End Sub

    Private Sub OnTextBoxKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Only allow digits, Enter and Backspace.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            ' Marking the key as handled discards it, so only the keys listed above reach the text
            ' box.
            e.Handled = True
        End If
    End Sub

    Private Sub ClearFields()
        Dim LVItem As ListViewItem = Nothing

        ' Index 0 of each combo is the item with ID -1, so a reset removes those filters from
        ' Criteria.
        cboIsActive.SelectedIndex = 0
        cboIsBorrowed.SelectedIndex = 0
        cboPublisher.SelectedIndex = 0
        txtKeyword.Text = ""
        txtISBN.Text = ""

        chkInTitle.Checked = True
        chkInComments.Checked = False
        ' DateFrom is set first, and its ValueChanged handler clamps it to DateTo; if DateTo held
        ' an earlier day, DateFrom keeps that day. Neither value matters to the query while both
        ' boxes stay unchecked.
        DateFrom.Value = Date.Now
        DateTo.Value = Date.Now

        ' Unchecked date pickers are left out of Criteria, so a cleared form sets no date limits.
        DateFrom.Checked = False
        DateTo.Checked = False

        For Each LVItem In lstAuthors.Items
            LVItem.Checked = False
        Next

        For Each LVItem In lstTags.Items
            LVItem.Checked = False
        Next

    End Sub

    Private Sub PopulateCombos()
        Dim LVItem As ListViewItem
        Dim Row As DataRow = Nothing
        Dim ComboItem As cComboItem = Nothing
        Dim RowsAuthors() As DataRow = Nothing

        ' Exc is shared, so it is reset here; the test after Finally then reflects only this call.
        Exc = ""

        Try
            ClearDataset()

            ' The procedure's three result sets are read by position as authors, tags and
            ' publishers, so the table indexes below depend on that order.
            cmdSP.CommandText = "usp_GetBookLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()

            adGen.Fill(dsGen)
            tblAuthors = dsGen.Tables(0)
            tblTags = dsGen.Tables(1)
            tblPublishers = dsGen.Tables(2)

            ' Publishers are appended after the "all" placeholder, each carrying its ID and
            ' showing its Label.
            For Each Row In tblPublishers.Rows
                ComboItem = New cComboItem
                ComboItem.ID = Row("ID")
                ComboItem.Text = Row("Label")
                cboPublisher.Items.Add(ComboItem)
            Next

            For Each Row In tblTags.Rows
                ' Each list item shows the Label and keeps the ID in Tag; Criteria joins the
                ' checked Tags into IN lists.
                LVItem = lstTags.Items.Add(Row("Label"))
                LVItem.Tag = Row("ID")
            Next

            For Each Row In tblAuthors.Rows
                LVItem = lstAuthors.Items.Add(Row("Label"))
                LVItem.Tag = Row("ID")
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and on failure, so the shared connection and command are ready for
            ' the next caller.
            Conn.Close()
            cmdSP.Parameters.Clear()

        End Try

        ' The error is reported only after cleanup; any lookup rows added before the failure stay
        ' in the lists.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Private Sub SaveColumnOrder()
        Dim ColOrder As clsGridColumnOrder

        ' Both save and load build the helper with the same purpose and -1 argument, so they
        ' address the same stored order.
        ColOrder = New clsGridColumnOrder(grdBooks.Columns, clsGridColumnOrder.OrderPurposes.Books, -1)
        ColOrder.SaveColumnOrder()
    End Sub

    Private Sub LoadColumnOrder()
        Dim ColOrder As clsGridColumnOrder

        ColOrder = New clsGridColumnOrder(grdBooks.Columns, clsGridColumnOrder.OrderPurposes.Books, -1)
        DVColumns = ColOrder.LoadColumnOrder
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the controls. Each condition checks whether the buffer is still
    ''' empty to decide whether it needs a leading AND, so the conditions are joined with AND in the
    ''' order written here.
    ''' </summary>
    Private Function Criteria() As String
        Dim Keywords As String
        Dim Numeric_Separator As String
        Dim LVI As ListViewItem
        Dim SQlString As String

        Numeric_Separator = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        Keywords = Trim(txtKeyword.Text)
        LVI = Nothing
        SQlString = ""
        ' Empties the buffer left by the previous call.
        StrCriteria.Remove(0, StrCriteria.Length)

        If Keywords.Length > 0 Then
            ' Asterisks become SQL wildcards and single quotes are doubled. No wildcard is added,
            ' so "war" matches only a title that is exactly "war", while "war*" becomes "war%" and
            ' matches titles that begin with it.
            Keywords = Keywords.Replace("*", "%")
            Keywords = Keywords.Replace("'", "''")

            If chkInTitle.Checked = True Then
                StrCriteria.Append(" Title LIKE '" & Keywords & "' ")
            End If

            ' When both boxes are checked, the keyword may match the title OR the comments.
            If chkInComments.Checked = True Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append(" Comments LIKE '" & Keywords & "' ")
                Else
                    ' The title condition is the only one in the buffer at this point, so wrapping
                    ' it gives " ( Title LIKE 'x'  OR Comments LIKE 'x') ", which keeps the OR
                    ' apart from the AND conditions that follow.
                    StrCriteria.Insert(0, " (").Append(" OR Comments LIKE '" & Keywords & "') ")
                End If
            End If
        End If

        ' Prefix match: the trailing % means "978" finds every ISBN that starts with 978.
        If Trim(txtISBN.Text).Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" ISBN LIKE '" & Trim(txtISBN.Text).Replace("'", "''") & "%' ")
            Else
                StrCriteria.Append(" AND ISBN LIKE '" & Trim(txtISBN.Text).Replace("'", "''") & "%' ")
            End If
        End If

        ' Matches on the publisher's displayed name, not its ID; the placeholder with ID -1 adds
        ' no condition.
        If (Not (cboPublisher.SelectedItem Is Nothing)) AndAlso CType(cboPublisher.SelectedItem, cComboItem).ID > -1 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" Publisher LIKE '" & Trim(cboPublisher.Text).Replace("'", "''") & "' ")
            Else
                StrCriteria.Append(" AND Publisher LIKE '" & Trim(cboPublisher.Text).Replace("'", "''") & "' ")
            End If
        End If

        If DateFrom.Checked Then
            If StrCriteria.Length = 0 Then
                ' DATEDIFF in days from the chosen day to DatePublished must be 0 or more, so
                ' books published on that day or later match, whatever the time of day.
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DatePublished)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DatePublished)>=0")
            End If
        End If

        If DateTo.Checked Then
            If StrCriteria.Length = 0 Then
                ' The mirror of the lower bound: books published on the chosen day or earlier
                ' match.
                StrCriteria.Append("DATEDIFF(DAY,DatePublished,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DatePublished,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        ' The cast assumes an item is selected; ClearFields guarantees this by selecting index 0.
        If CType(cboIsActive.SelectedItem, cComboItem).ID > -1 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" isActive = " & CStr(CType(cboIsActive.SelectedItem, cComboItem).ID) & " ")
            Else
                StrCriteria.Append(" AND isActive = " & CStr(CType(cboIsActive.SelectedItem, cComboItem).ID) & " ")
            End If
        End If

        If CType(cboIsBorrowed.SelectedItem, cComboItem).ID > -1 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" isBorrowed = " & CStr(CType(cboIsBorrowed.SelectedItem, cComboItem).ID) & " ")
            Else
                StrCriteria.Append(" AND isBorrowed = " & CStr(CType(cboIsBorrowed.SelectedItem, cComboItem).ID) & " ")
            End If
        End If

        ' Joins the checked author IDs, e.g. 3 and 7 give "3,7,"; the last comma is cut to give "
        ' (3,7) ". A book matches if it is linked to any one of the checked authors.
        If lstAuthors.CheckedItems.Count > 0 Then
            SQlString = ""
            For Each LVI In lstAuthors.CheckedItems
                SQlString = SQlString & LVI.Tag & ","
            Next

            SQlString = Trim(SQlString)

            If SQlString.Length > 0 Then
                SQlString = SQlString.Substring(0, SQlString.LastIndexOf(","))
                SQlString = " (" + SQlString + ") "

                If StrCriteria.Length = 0 Then
                    StrCriteria.Append(" idBook IN (SELECT idBook FROM BookAuthors WHERE idAuthor IN " + SQlString + ") ")
                Else
                    StrCriteria.Append(" AND idBook IN (SELECT idBook FROM BookAuthors WHERE idAuthor IN " + SQlString + ") ")
                End If
            End If
        End If

        ' Same construction as for authors, against BookTags; a book matches if it carries any one
        ' of the checked tags.
        If lstTags.CheckedItems.Count > 0 Then
            SQlString = ""
            For Each LVI In lstTags.CheckedItems
                SQlString = SQlString & LVI.Tag & ","
            Next

            SQlString = Trim(SQlString)

            If SQlString.Length > 0 Then
                SQlString = SQlString.Substring(0, SQlString.LastIndexOf(","))
                SQlString = " (" + SQlString + ") "

                If StrCriteria.Length = 0 Then
                    StrCriteria.Append(" idBook IN (SELECT idBook FROM BookTags WHERE idTag IN " + SQlString + ") ")
                Else
                    StrCriteria.Append(" AND idBook IN (SELECT idBook FROM BookTags WHERE idTag IN " + SQlString + ") ")
                End If
            End If
        End If

        ' With no conditions, the clause "WHERE 1=1" still lets SQL append its ORDER BY to a valid
        ' statement.
        If StrCriteria.Length > 1 Then
            Return " WHERE " + StrCriteria.ToString() + " "
        Else
            Return " WHERE 1=1 "
        End If
    End Function

    ''' <summary>
    ''' Public because the print report also takes its query from here. StrPub is returned as an
    ''' empty column that SearchBooks fills on the client. Loading the column order here makes
    ''' DVColumns current before BuildGrid runs.
    ''' </summary>
    Public Function SQL() As String
        STRGen.Remove(0, STRGen.Length)
        STRGen.Append("SELECT idBook,isActive,isBorrowed,Title,Publisher,DatePublished,('') AS StrPub,Comments,ISBN FROM tblBooks ")
        STRGen.Append(Criteria())
        STRGen.Append(" ORDER BY Title ASC")

        LoadColumnOrder()

        Return STRGen.ToString()
    End Function

    Private Sub SearchBooks()
        Dim Row As DataRow = Nothing

        Exc = ""

        Try
            ' Raised before the grid is rebound so that the selection and display-index events
            ' fired during binding and BuildGrid are ignored; it is lowered at the end even after
            ' an error.
            isPopulating = True

            ClearDataset()

            SQLClause = SQL()

            cmdTXT.CommandText = SQLClause
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            ' ClearDataset ran first, so the "books" table is filled fresh rather than merged with
            ' the previous search.
            adGen.Fill(dsGen, "books")

            Books = dsGen.Tables("books")

            For Each Row In Books.Rows
                ' Builds the shown publication text from MonthNames at the month number plus the
                ' year; a book dated in March 2010 gets MonthNames(3) & " 2010". A null
                ' DatePublished makes CDate throw, and the whole search reports the error.
                Row("StrPub") = MonthNames(CDate(Row("DatePublished")).Month) & " " & CStr(CDate(Row("DatePublished")).Year)
            Next

            grdBooks.DataSource = Books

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
            ' BuildGrid looks columns up by name, so it runs only when the bind succeeded.
            BuildGrid()
        End If
        isPopulating = False
    End Sub

    Private Sub BuildGrid()
        Dim Col As DataGridViewColumn = Nothing
        Dim Row As DataGridViewRow = Nothing

        Try
            ' The ID and the raw date stay bound but hidden; UpdateBook and Delete still read
            ' idBook, and StrPub shows the date.
            grdBooks.Columns("idBook").Visible = False
            grdBooks.Columns("DatePublished").Visible = False

            grdBooks.Columns("Title").HeaderText = "Τίτλος"
            grdBooks.Columns("Publisher").HeaderText = "Εκδότης"
            grdBooks.Columns("StrPub").HeaderText = "Εκδόθηκε"
            grdBooks.Columns("isBorrowed").HeaderText = "Δανεισμένο"
            grdBooks.Columns("isActive").HeaderText = "Ενεργό"
            grdBooks.Columns("ISBN").HeaderText = "ISBN"
            grdBooks.Columns("Comments").HeaderText = "Σχόλια"

            grdBooks.Columns("isBorrowed").Width = 80
            grdBooks.Columns("isActive").Width = 80
            grdBooks.Columns("Title").Width = 200
            grdBooks.Columns("Publisher").Width = 140
            grdBooks.Columns("StrPub").Width = 140
            grdBooks.Columns("Comments").Width = 180
            grdBooks.Columns("ISBN").Width = 100

            grdBooks.Sort(grdBooks.Columns("Title"), System.ComponentModel.ListSortDirection.Ascending)

            ' Grid cells are read-only; changes go through frmBook and come back through
            ' UpdateBook.
            For Each Col In grdBooks.Columns
                'Make all columns readonly 
                Col.ReadOnly = True
            Next

            ' A saved order gives each named column its stored INDX, and names the grid no longer
            ' has are skipped; without one, columns take their bound order 0, 1, 2 and so on.
            If Not (DVColumns Is Nothing) Then
                For Each drv As DataRowView In DVColumns
                    If Not (grdBooks.Columns.Item(drv("FieldName")) Is Nothing) Then
                        grdBooks.Columns(drv("FieldName").ToString).DisplayIndex() = CInt(drv("INDX"))
                    End If
                Next
            Else
                Dim DisplayIndex As Integer = 0
                For Each Col In grdBooks.Columns
                    Col.DisplayIndex = DisplayIndex
                    DisplayIndex += 1
                Next
            End If

            ' No row is left selected after a search, so the delete button and SelBook wait for
            ' the user to pick a row.
            grdBooks.ClearSelection()

            lblHint.Text = "Βιβλία: " & grdBooks.Rows.Count

        Catch ex As Exception
            ' Exc is not reset here; SearchBooks calls this only when Exc is already empty, so any
            ' text found afterwards comes from this method.
            Exc = ex.Message

        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Public so the editor can refresh one row after saving, without rerunning the search. It
    ''' reads the book by ID and copies each field into the first grid row with that ID; if the
    ''' query returns no row, the grid is left as it is.
    ''' </summary>
    Public Sub UpdateBook(ByVal IdBook As Integer)
        Dim Row As DataRow = Nothing
        Dim GridRow As DataGridViewRow = Nothing

        Exc = ""
        Try
            ClearDataset()

            ' StrPub is computed the same way as in SearchBooks, so an edited row looks like a
            ' freshly searched one.
            cmdTXT.CommandText = "SELECT Title,Comments,ISBN,Publisher,DatePublished,('') AS StrPub,isBorrowed,isActive FROM tblBooks WHERE idBook=" + CStr(IdBook)
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            adGen.Fill(dsGen, "book")

            If dsGen.Tables("book").Rows.Count = 1 Then
                Row = dsGen.Tables("book").Rows(0)

                Row("StrPub") = MonthNames(CDate(Row("DatePublished")).Month) & " " & CStr(CDate(Row("DatePublished")).Year)

                For Each GridRow In grdBooks.Rows
                    If GridRow.Cells("idBook").Value = IdBook Then
                        GridRow.Cells("Title").Value = Row("Title")
                        GridRow.Cells("Comments").Value = Row("Comments")
                        GridRow.Cells("ISBN").Value = Row("ISBN")
                        GridRow.Cells("Publisher").Value = Row("Publisher")
                        GridRow.Cells("DatePublished").Value = Row("DatePublished")
                        GridRow.Cells("StrPub").Value = Row("StrPub")
                        GridRow.Cells("isBorrowed").Value = Row("isBorrowed")
                        GridRow.Cells("isActive").Value = Row("isActive")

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
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Only one frmBook exists at a time: the first call creates and shows it, and later calls
    ''' reset the open one to a new book.
    ''' </summary>
    Public Sub CreateNew()
        If fBook Is Nothing Then
            fBook = New frmBook(FormStates.CreateNew, 0, Nothing)
            fBook.StartPosition = FormStartPosition.CenterScreen
            fBook.MdiParent = fMain
            fBook.Show()
        Else
            fBook.CreateNew()
        End If
        fBook.Activate()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then for each selected row deletes the book and its author and tag
    ''' links, and removes the row from Books so the grid updates without a new search. An exception
    ''' ends the loop, and rows handled before it stay deleted.
    ''' </summary>
    Public Sub Delete()
        Dim Row As DataGridViewRow = Nothing
        Dim IdBook As Decimal = 0

        If MsgBox("Πρόκειται να διαγραφούν οριστικά τα επιλεγμένα βιβλία." & vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            Conn.Open()
            For Each Row In grdBooks.SelectedRows
                cmdTXT.CommandText = "DELETE FROM tblBooks WHERE idBook=" & Row.Cells("idBook").Value
                cmdTXT.ExecuteNonQuery()

                cmdTXT.CommandText = "DELETE FROM BookAuthors WHERE idBook=" & Row.Cells("idBook").Value
                cmdTXT.ExecuteNonQuery()

                cmdTXT.CommandText = "DELETE FROM BookTags WHERE idBook=" & Row.Cells("idBook").Value
                cmdTXT.ExecuteNonQuery()

                ' Deleting the bound DataRowView removes the row from Books, which keeps the
                ' export and the count label in step with the database.
                CType(Row.DataBoundItem, DataRowView).Delete()
            Next

            lblHint.Text = "Βιβλία: " & grdBooks.Rows.Count
        Catch ex As Exception
            Exc = ex.Message

        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        'Deal with the errors here ...
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' An open editor is reset to a new book so that it does not keep showing a book that may
        ' now be deleted.
        If Not (fBook Is Nothing) Then
            fBook.CreateNew()
        End If

    End Sub

    Private Sub ExportData()
        Dim ExcEx As clsExcelExport
        Dim result As clsExcelExport.ExportResults

        ' Exports the latest search table, using the grid's columns; the outcome decides which
        ' message is shown.
        ExcEx = New clsExcelExport(Books, grdBooks.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListBills)
        result = ExcEx.ExportToExcel()

        Select Case result
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbCrLf & ExportFile & vbCrLf & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select

    End Sub


#Region "Controls' actions"

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub

    Private Sub lnkSearchForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        ' Toggles between the collapsed height and the open height captured in Init, and changes
        ' the link text to match.
        If pnlTop.Height = SearchPanelClosed Then
            pnlTop.Height = SearchPanelOpen
            lnkSearchForm.Text = "Κριτήρα αναζήτησης βιβλίων (κάντε κλικ για απόκρυψη)"
        Else
            pnlTop.Height = SearchPanelClosed
            lnkSearchForm.Text = "Κριτήρα αναζήτησης βιβλίων (κάντε κλικ για εμφάνηση)"
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchBooks()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub pnlLeft_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLeft.Resize
        Dim LVHeaderWidth As Integer
        LVHeaderWidth = Math.Floor(pnlLeft.Width - (24 * DPIFactor))

        If lstAuthors.Columns.Count > 0 Then
            lstAuthors.Columns(0).Width = LVHeaderWidth
        End If

        If lstTags.Columns.Count > 0 Then
            lstTags.Columns(0).Width = LVHeaderWidth
        End If
    End Sub

    ''' <summary>
    ''' This handler and the next keep at least one search target checked, so a keyword always
    ''' produces a condition in Criteria.
    ''' </summary>
    Private Sub chkInTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInTitle.CheckedChanged
        If chkInTitle.Checked = False Then
            chkInComments.Checked = True
        End If
    End Sub

    Private Sub chkInComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInComments.CheckedChanged
        If chkInComments.Checked = False Then
            chkInTitle.Checked = True
        End If
    End Sub

    Private Sub grdBooks_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdBooks.ColumnDisplayIndexChanged
        ' Only moves made by the user are saved; the DisplayIndex changes made by BuildGrid during
        ' a search arrive while isPopulating is True.
        If isPopulating = False Then
            SaveColumnOrder()
        End If
    End Sub

    Private Sub grdBooks_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdBooks.DataBindingComplete
        ' Binding can select the first row by default; clearing it matches the unselected state
        ' left by BuildGrid.
        grdBooks.ClearSelection()
    End Sub

    Private Sub grdBooks_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBooks.SelectionChanged
        If isPopulating Then Exit Sub

        If grdBooks.SelectedRows.Count > 0 Then
            SelBook = grdBooks.SelectedRows(0)
            ' Delete stays disabled while an editor is open and for users who are neither admins
            ' nor allowed to edit data.
            fMain.btnDelete.Enabled = (grdBooks.Rows.Count > 0 And fBook Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData))
        Else
            SelBook = Nothing
            fMain.btnDelete.Enabled = False
        End If
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Menu entries are enabled from the selection each time the context menu opens; edit and
        ' borrow need exactly one selected row.
        mnuEdit.Enabled = (grdBooks.SelectedRows.Count = 1)
        mnuDelete.Enabled = (grdBooks.SelectedRows.Count > 0 And fBook Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData))
        mnuPrint.Enabled = (grdBooks.Rows.Count > 0)
        mnuExportToExcel.Enabled = (grdBooks.Rows.Count > 0)

        If grdBooks.SelectedRows.Count = 1 Then
            ' Only active books can be borrowed or returned, and the label shows return when the
            ' book is already out.
            mnuBorrow.Enabled = CBool(grdBooks.SelectedRows(0).Cells("isActive").Value)

            If CBool(grdBooks.SelectedRows(0).Cells("isBorrowed").Value) = True Then
                mnuBorrow.Text = "Eπιστροφή βιβλίου"
            Else
                mnuBorrow.Text = "Δανεισμός βιβλίου"
            End If
        Else
            mnuBorrow.Enabled = False
            mnuBorrow.Text = "Δανεισμός - επιστροφή"
        End If

    End Sub

    ''' <summary>
    ''' Copies the selected row into a one-row detached table, with each column typed from its cell,
    ''' and passes that row with the book ID to the editor. SelBook is set by SelectionChanged, and
    ''' this menu is enabled only when exactly one row is selected.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Dim Row As New DataTable
        Dim rNew As DataRow = Nothing
        Dim cell As DataGridViewCell = Nothing

        For Each cell In SelBook.Cells
            Row.Columns.Add(New DataColumn(cell.OwningColumn.Name, cell.ValueType))
        Next

        rNew = Row.NewRow()

        For Each cell In SelBook.Cells
            rNew(cell.OwningColumn.Name) = cell.Value
        Next

        If fBook Is Nothing Then
            fBook = New frmBook(FormStates.Edit, grdBooks.SelectedRows(0).Cells("idBook").Value, rNew)
            fBook.StartPosition = FormStartPosition.CenterScreen
            fBook.MdiParent = fMain
            fBook.Show()
        Else
            ' An open editor is reloaded with the chosen book instead of a second editor being
            ' opened.
            fBook.LoadBook(FormStates.Edit, grdBooks.SelectedRows(0).Cells("idBook").Value, rNew)
        End If
        fBook.Activate()

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fBooksReport Is Nothing Then
            fBooksReport = New frmBooksReport
            fBooksReport.StartPosition = FormStartPosition.CenterScreen
            fBooksReport.MdiParent = fMain
            fBooksReport.Show()
            ' The report gets the same SQL as the current search criteria, so it prints what the
            ' current filter selects; nothing happens while a report form is already open.
            fBooksReport.LoadData(SQL())
        End If
    End Sub

    Private Sub mnuPrintBorrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintBorrows.Click
        If fBorrowsReport Is Nothing Then
            fBorrowsReport = New frmBorrowsReport
            fBorrowsReport.StartPosition = FormStartPosition.CenterScreen
            fBorrowsReport.MdiParent = fMain
            fBorrowsReport.Show()
        End If
    End Sub

    Private Sub mnuBorrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBorrow.Click
        If fBorrowReturn Is Nothing Then
            ' The borrow form receives the ID of the selected row and opens only if none is open
            ' already.
            fBorrowReturn = New frmBorrowReturn(grdBooks.SelectedRows(0).Cells("idBook").Value)
            fBorrowReturn.StartPosition = FormStartPosition.CenterScreen
            fBorrowReturn.MdiParent = fMain
            fBorrowReturn.Show()
        End If
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        ' The file name is cleared so that the dialog does not offer the previous export file.
        SaveFL.FileName = ""

        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()

        End If
    End Sub

    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' Keeps the range in order: with DateTo on day 5, picking day 10 for DateFrom puts it back
        ' to day 5.
        If DateFrom.Value > DateTo.Value Then
            DateFrom.Value = DateTo.Value
        End If
    End Sub

    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        ' DateTo cannot be later than now; a later pick is set back to today's formatted date,
        ' which VB converts back to a Date.
        If DateTo.Value > Date.Now Then
            DateTo.Value = Date.Now.ToString(FormatDateSimple)
        End If
    End Sub

#End Region
End Class
