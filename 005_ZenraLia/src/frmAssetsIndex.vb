' Shows a searchable list of fixed assets in an MDI child form and is the starting point for
' creating, editing, deleting, printing, importing and exporting assets. Init fills the three
' lookup combos from one stored procedure. SearchAssets then builds a query from the search
' controls through SQL and Criteria, plus a readable description through FilterString, binds the
' result to grdAssets and lets BuildGrid apply headers and the saved column order. The class
' shares the global Exc, Conn, adGen, dsGen, cmdSP and cmdTXT with other code, so every database
' step resets Exc first and closes Conn in a Finally block. The isPopulating flag stops grid
' events from saving column order or changing the selection while the grid is being rebuilt.
Imports System.Globalization
Imports System.Text

Public Class frmAssetsIndex
    Private SearchQuery As String                   'search query
    Private StrCriteria As StringBuilder            'search criteria in filter
    ''' <summary>
    ''' The toggle compares pnlTop.Height with this value, so any other height counts as open.
    ''' </summary>
    Private SearchPanelClosed As Integer = 25       'Height of pnlTop when closed
    ''' <summary>
    ''' Init overwrites this with the panel's designed height, so the 224 given here is not used at
    ''' run time.
    ''' </summary>
    Private SearchPanelOpen As Integer = 224         'Height of pnlTop when open
    Private ExportFile As String                    'Path file where we will export data
    ''' <summary>
    ''' While True, SelectionChanged exits early and ColumnDisplayIndexChanged does not save, so
    ''' programmatic rebinding and reordering are not treated as user actions.
    ''' </summary>
    Private isPopulating As Boolean                 'True if form is populating, to avoid any events fired
    ''' <summary>
    ''' Holds rows with FieldName and INDX read by LoadColumnOrder; Nothing makes BuildGrid fall
    ''' back to the natural column order.
    ''' </summary>
    Private DVColumns As DataView                   'column order

    'used for lookups
    Private tblAssetStates As DataTable
    Private tblAssetSources As DataTable
    Private tblAssetCategories As DataTable

    'data tables
    Private Assets As DataTable
    ''' <summary>
    ''' Set by SelectionChanged to the first selected row, or Nothing when there is no selection;
    ''' mnuEdit copies its cells.
    ''' </summary>
    Private SelAsset As DataGridViewRow = Nothing

    'sql
    Private SQLClause As String
    ''' <summary>
    ''' Human-readable criteria from the last search, passed to the report forms together with the
    ''' SQL.
    ''' </summary>
    Private strCRIT As String  'search criteria - to be sent to reports

    Private Sub frmAssetsIndex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Marks this form as the active one before ButtonStates refreshes the shared toolbar
        ' buttons.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmAssetsIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Unregisters the form and sets the global reference back to Nothing, so the next menu
        ' click creates a new instance.
        RemoveForm("fAssetsIndex")
        Deactivating()
        fMain.mnuAssets.Enabled = True
        fAssetsIndex = Nothing
    End Sub

    Private Sub frmAssetsIndex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fAssetsIndex")
        ' Disabling the menu entry while the form is loaded keeps a second index form from being
        ' opened.
        fMain.mnuAssets.Enabled = False
        Me.Text = "Μητρώο παγίων"
        'File select dialog for import of data
        OPFL.Title = "Αρχείο Excel για την εισαγωγή μητρώου παγίων"
        OPFL.Filter = "Αρχείο Excel|*.xls"
        Init()
    End Sub

    Private Sub Init()
        isPopulating = False
        ' The panel starts open, so its designed height becomes the open height used by the toggle
        ' link.
        SearchPanelOpen = pnlTop.Height
        pnlTop.Height = SearchPanelOpen
        lnkSearchForm.Text = "Κριτήρα αναζήτησης παγίων (κάντε κλικ για απόκρυψη)"
        StrCriteria = New StringBuilder

        'initiate combos
        cboAssetStates.Items.Add(New cComboItem("Όλες οι καταστάσεις", 0))
        ' Each combo gets an "all" entry with ID 0 at index 0, before PopulateCombos appends the
        ' database rows; Criteria relies on index 0 meaning no filter.
        cboAssetSources.Items.Add(New cComboItem("Όλες οι προελεύσεις", 0))
        cboAssetCategories.Items.Add(New cComboItem("Όλες οι κατηγορίες", 0))

        cboAssetStates.SelectedIndex = 0
        cboAssetSources.SelectedIndex = 0
        cboAssetCategories.SelectedIndex = 0

        'properties of grid
        grdAssets.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdAssets.AllowUserToOrderColumns = True
        ' PopulateCombos must run before ClearFields, which selects index 0 in the filled combos
        ' and sets the default dates.
        PopulateCombos()
        ClearFields()
        
    End Sub

    Private Sub PopulateCombos()
        Dim DR As DataRow = Nothing
        Dim Item As cComboItem = Nothing
        Dim dra As DataRow() = Nothing 'data rows
        ' Exc is shared, so it is cleared here; after the Try block a non-empty value means this
        ' load failed.
        Exc = ""
        Try
            'initialize Dataset
            ClearDataset()

            'populate combo of assets
            cmdSP.CommandText = "usp_GetAsseLookups"
            ' The stored procedure returns three result sets, read by position as states, sources
            ' and categories; each row must have ID and Label columns.
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            tblAssetStates = dsGen.Tables(0)
            tblAssetSources = dsGen.Tables(1)
            tblAssetCategories = dsGen.Tables(2)

            'populate combo asset states
            For Each DR In tblAssetStates.Rows
                ' Rows are appended after the ID 0 "all" item, so a lookup row whose ID is 0 would
                ' be treated as no filter by FilterString.
                Item = New cComboItem
                Item.ID = DR("ID")
                Item.Text = DR("Label")
                cboAssetStates.Items.Add(Item)
            Next

            'fill combo of sources
            For Each DR In tblAssetSources.Rows
                Item = New cComboItem
                Item.ID = DR("ID")
                Item.Text = DR("Label")
                cboAssetSources.Items.Add(Item)
            Next

            'fill combo of categories
            For Each DR In tblAssetCategories.Rows
                Item = New cComboItem
                Item.ID = DR("ID")
                Item.Text = DR("Label")
                cboAssetCategories.Items.Add(Item)
            Next

            ' Reset to the "all" entry, because adding items can leave a different selection in
            ' place.
            cboAssetStates.SelectedIndex = 0
            cboAssetSources.SelectedIndex = 0
            cboAssetCategories.SelectedIndex = 0

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and on failure, so the shared connection is closed and cmdSP leaves
            ' with no parameters.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Errors are logged and shown once, outside the Try, after the connection is closed.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Creates SQL clause according to criteria
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SQL() As String
        ' Rebuilds the shared STRGen from empty each time, and also reloads the saved column order
        ' into DVColumns as a side effect, so BuildGrid always sees the latest saved order.
        STRGen.Remove(0, STRGen.Length)
        ' Descr is aliased to Description and the lookup labels to State, Source and Category,
        ' because BuildGrid, UpdateAsset and Delete address grid columns by these names.
        STRGen.Append("SELECT idAsset,DateAcquisition,(Descr) AS Description,ST.Label AS State,SRC.Label AS Source,")
        STRGen.Append("CAT.Label AS Category,Comments ")
        STRGen.Append(" FROM tblAssets AS AST ")
        STRGen.Append(" JOIN LookupAssetStates AS ST ")
        STRGen.Append(" ON AST.idAssetState=ST.ID ")
        STRGen.Append(" JOIN LookupAssetSources AS SRC ")
        STRGen.Append(" ON AST.idAssetSource=SRC.ID ")
        STRGen.Append(" JOIN LookupAssetCategory AS CAT ")
        STRGen.Append(" ON AST.idAssetCategory=CAT.ID ")
        ' Criteria always returns a WHERE clause, at worst " WHERE 1=1 ", so ORDER BY can follow
        ' directly; the inner joins leave out assets that have no matching lookup row.
        STRGen.Append(Criteria)
        STRGen.Append(" ORDER BY idAsset ASC")

        'Re-arrange DataGridView columns
        LoadColumnOrder()
        Return STRGen.ToString
    End Function

    ''' <summary>
    ''' Specifies the criteria in extended text (for users)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FilterString() As String
        ' Groups are separated by "<br>", and state, source and category share one line separated
        ' by commas, e.g. state X and category Y with no dates gives "ΚΑΤΑΣΤΑΣΗ: X, ΣΚΟΠΟΣ: Y".
        Dim Filter As String = ""

        'Acquisition date
        If DateFrom.Checked Then
            ' Dates here use a fixed dd/MM/yyyy format for display, independent of
            ' FormatDateSimple used in the SQL.
            Filter += "ΠΕΡΙΟΔΟΣ ΚΤΗΣΗΣ ΑΠΟ " & DateFrom.Value.ToString("dd/MM/yyyy")
        End If
        ' A date To alone starts the phrase itself, while with a date From it is appended to the
        ' same phrase as " ΕΩΣ ...".
        If DateTo.Checked Then
            If Filter.Length = 0 Then
                Filter += "ΠΕΡΙΟΔΟΣ ΚΤΗΣΗΣ ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
            Else
                Filter += " ΕΩΣ " & DateTo.Value.ToString("dd/MM/yyyy")
            End If
        End If

        'asset state
        If CType(cboAssetStates.SelectedItem, cComboItem).ID > 0 Then
            ' Unlike Criteria, this checks the item ID rather than SelectedIndex; both mean the
            ' "all" entry when it holds ID 0.
            If Filter.Length = 0 Then
                Filter += "ΚΑΤΑΣΤΑΣΗ: " & cboAssetStates.Text
            Else
                Filter += "<br>ΚΑΤΑΣΤΑΣΗ: " & cboAssetStates.Text
            End If
        End If

        ' If a state is present, the source joins its line with a comma; if only dates precede it,
        ' it starts a new "<br>" line.
        If CType(cboAssetSources.SelectedItem, cComboItem).ID > 0 Then
            If Filter.Length = 0 Then
                Filter += "ΠΡΟΕΛΕΥΣΗ: " & cboAssetSources.Text
            ElseIf CType(cboAssetStates.SelectedItem, cComboItem).ID > 0 Then
                Filter += ", ΠΡΟΕΛΕΥΣΗ: " & cboAssetSources.Text
            Else
                Filter += "<br>ΠΡΟΕΛΕΥΣΗ: " & cboAssetSources.Text
            End If
        End If

        ' The comma branches cover exactly one of state or source being chosen; with both chosen,
        ' or with only dates before it, the category starts a new "<br>" line.
        If CType(cboAssetCategories.SelectedItem, cComboItem).ID > 0 Then
            If Filter.Length = 0 Then
                Filter += "ΣΚΟΠΟΣ: " & cboAssetCategories.Text
            ElseIf CType(cboAssetStates.SelectedItem, cComboItem).ID > 0 And CType(cboAssetSources.SelectedItem, cComboItem).ID = 0 Then
                ' Example: state chosen, source "all", so the text so far ends with the state
                ' label and the category follows after a comma.
                Filter += ", ΣΚΟΠΟΣ: " & cboAssetCategories.Text
            ElseIf CType(cboAssetStates.SelectedItem, cComboItem).ID = 0 And CType(cboAssetSources.SelectedItem, cComboItem).ID > 0 Then
                Filter += ", ΣΚΟΠΟΣ: " & cboAssetCategories.Text
            ElseIf CType(cboAssetStates.SelectedItem, cComboItem).ID > 0 And CType(cboAssetSources.SelectedItem, cComboItem).ID > 0 Then
                ' With state and source both chosen, the result is e.g. "ΚΑΤΑΣΤΑΣΗ: X, ΠΡΟΕΛΕΥΣΗ:
                ' Z<br>ΣΚΟΠΟΣ: Y".
                Filter += "<br>ΣΚΟΠΟΣ: " & cboAssetCategories.Text
            Else
                Filter += "<br>ΣΚΟΠΟΣ: " & cboAssetCategories.Text
            End If
        End If

        'create search phrase from keywords
        If Trim(txtKeyword.Text).Length > 0 Then
            ' The keyword is shown trimmed but otherwise as typed, so a * stays visible here
            ' although Criteria turns it into %.
            If Filter.Length = 0 Then
                Filter += "ΛΕΞΕΙΣ ΚΛΕΙΔΙΑ: " & Trim(txtKeyword.Text)
            Else
                Filter += "<br>ΛΕΞΕΙΣ ΚΛΕΙΔΙΑ: " & Trim(txtKeyword.Text)
            End If
        End If

        ' An empty string means no criteria were chosen.
        Return Filter
    End Function

    ''' <summary>
    ''' Creates the criteria of where clause
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Criteria() As String
        ' Read but not used below.
        Dim Decimalsep As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        ' Only leading and trailing blanks are removed; an all-blank keyword adds no keyword
        ' condition.
        Dim KeyWord As String = Trim(txtKeyword.Text)
        ' StrCriteria is a field reused across calls, so it is emptied before each build.
        StrCriteria.Remove(0, StrCriteria.Length)

        'get criteria from keyword 
        If KeyWord.Length > 0 Then
            ' The user types * as a wildcard, which becomes SQL's %; without any * the LIKE
            ' matches only the whole field exactly, e.g. "pc*" becomes 'pc%' but "pc" matches only
            ' "pc".
            KeyWord = KeyWord.Replace("*", "%")
            ' Doubling single quotes keeps a keyword such as O'Neil inside the quoted SQL literal.
            KeyWord = KeyWord.Replace("'", "''")

            'search keyword
            If chkInDescr.Checked Then StrCriteria.Append(" Descr LIKE '" & KeyWord & "' ")
            ' The checkbox handlers keep at least one of Descr and Comments checked, so a keyword
            ' always yields at least one LIKE.
            If chkInComments.Checked Then
                If StrCriteria.Length = 0 Then
                    StrCriteria.Append(" Comments LIKE '" & KeyWord & "' ")
                Else
                    ' When both fields are searched, the whole OR is wrapped in parentheses so the
                    ' AND conditions that follow apply to both, e.g. " ( Descr LIKE 'pc%'  OR
                    ' Comments LIKE 'pc%')  AND AST.idAssetState = 3 ".
                    StrCriteria.Insert(0, " (").Append(" OR Comments LIKE '" & KeyWord & "') ")
                End If
            End If
        End If

        'Asset state
        If cboAssetStates.SelectedIndex > 0 Then
            ' Each condition starts plainly when StrCriteria is empty and with AND otherwise, so
            ' the order of the blocks below decides where AND is needed.
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" AST.idAssetState = " & CStr(CType(cboAssetStates.SelectedItem, cComboItem).ID) & " ")
            Else
                StrCriteria.Append(" AND AST.idAssetState = " & CStr(CType(cboAssetStates.SelectedItem, cComboItem).ID) & " ")
            End If
        End If

        'Asset source
        If cboAssetSources.SelectedIndex > 0 Then
            ' Index 0 is the "all" entry, so only a real lookup row adds a source condition.
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" AST.idAssetSource = " & CStr(CType(cboAssetSources.SelectedItem, cComboItem).ID) & " ")
            Else
                StrCriteria.Append(" AND AST.idAssetSource = " & CStr(CType(cboAssetSources.SelectedItem, cComboItem).ID) & " ")
            End If
        End If

        'Asset category
        If cboAssetCategories.SelectedIndex > 0 Then
            ' Same pattern for category, using the ID stored on the selected combo item.
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" AST.idAssetCategory = " & CStr(CType(cboAssetCategories.SelectedItem, cComboItem).ID) & " ")
            Else
                StrCriteria.Append(" AND AST.idAssetCategory = " & CStr(CType(cboAssetCategories.SelectedItem, cComboItem).ID) & " ")
            End If
        End If

        'date of acquisition
        If DateFrom.Checked Then
            ' A date picker applies only when its checkbox is ticked; ClearFields leaves both
            ' unticked, so no date filter applies by default.
            If StrCriteria.Length = 0 Then
                ' DATEDIFF in days is zero or more when DateAcquisition falls on or after the From
                ' day, so the time of day does not matter.
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateAcquisition)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateAcquisition)>=0")
            End If
        End If
        ' The reversed DATEDIFF arguments make the To day inclusive: an asset acquired at any time
        ' on that day still matches.
        If DateTo.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateAcquisition,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateAcquisition,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0")
            End If
        End If

        ' Any condition built above is longer than one character, so this branch runs whenever at
        ' least one criterion was added.
        If StrCriteria.Length > 1 Then
            Return " WHERE " & StrCriteria.ToString & " "
        Else
            ' The always-true condition keeps the statement valid when no criterion was chosen.
            Return " WHERE 1=1 "
        End If
    End Function

    ''' <summary>
    ''' Saves the Column order of grid to DB
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveColumnOrder()
        ' The -1 argument is passed the same way as in LoadColumnOrder, so saving and loading use
        ' the same order key.
        Dim cGOS As New clsGridColumnOrder(grdAssets.Columns, clsGridColumnOrder.OrderPurposes.Assets, -1)
        cGOS.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Loads column order from database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadColumnOrder()
        Dim COG As New clsGridColumnOrder(grdAssets.Columns, clsGridColumnOrder.OrderPurposes.Assets, -1)
        ' The result is only stored here; BuildGrid applies it after the next binding.
        DVColumns = COG.LoadColumnOrder
    End Sub

    ''' <summary>
    ''' Searches for assets
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SearchAssets()
        ' Exc is cleared so that BuildGrid, which does not reset it, runs only when this fill
        ' succeeded.
        Exc = ""
        Try
            ' Set before binding so the grid's SelectionChanged and ColumnDisplayIndexChanged
            ' events are ignored until BuildGrid has finished.
            isPopulating = True
            'initialize Dataset
            ClearDataset()
            ' SQL is built before the fill because it also refreshes DVColumns, which BuildGrid
            ' uses afterwards.
            SQLClause = SQL()                      'get SQL clause
            ' The filter text is stored so the print menus can describe this search to the
            ' reports.
            strCRIT = FilterString()               'get extended filter

            'set select command and fill adapter
            cmdTXT.CommandText = SQLClause
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "assets")

            'fill Data Grid View (assets)
            Assets = dsGen.Tables("assets")
            ' Assets keeps the bound table for ExportData and for deleting rows through their
            ' DataRowView.
            grdAssets.DataSource = Assets

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' BuildGrid only runs after a successful fill, since it looks up columns by name and would
        ' fail on an empty, unbound grid.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        ' Released only after BuildGrid, so the DisplayIndex changes it makes are not saved back
        ' as a user reordering.
        isPopulating = False        'release flag    
    End Sub

    ''' <summary>
    ''' Column names must match the aliases in SQL; any exception is stored in the shared Exc,
    ''' logged and shown.
    ''' </summary>
    Private Sub BuildGrid()
        Dim DRV As DataRowView
        Dim DGCol As DataGridViewColumn = Nothing
        Dim Row As DataGridViewRow = Nothing
        Dim cNt As Integer
        Try
            'set headers and the rest of the properties
            grdAssets.Columns("idAsset").HeaderText = "Α/Α"
            grdAssets.Columns("DateAcquisition").HeaderText = "Ημερ. κτήσης"
            grdAssets.Columns("Description").HeaderText = "Περιγραφή"
            grdAssets.Columns("Comments").HeaderText = "Παρατηρήσεις"
            grdAssets.Columns("State").HeaderText = "Κατάσταση"
            grdAssets.Columns("Source").HeaderText = "Προέλευση"
            grdAssets.Columns("Category").HeaderText = "Σκοπός"

            'Set Column Width
            grdAssets.Columns("idAsset").Width = 80
            grdAssets.Columns("DateAcquisition").Width = 120
            grdAssets.Columns("Description").Width = 180
            grdAssets.Columns("Comments").Width = 150
            grdAssets.Columns("State").Width = 120
            grdAssets.Columns("Source").Width = 120
            grdAssets.Columns("Category").Width = 120

            'set properties on columns: all readonly
            grdAssets.Columns("DateAcquisition").DefaultCellStyle.Format = "dd/MM/yyyy"
            ' The query returns ascending ids, but the grid shows them descending, so the newest
            ' asset appears first.
            grdAssets.Sort(grdAssets.Columns("idAsset"), System.ComponentModel.ListSortDirection.Descending)
            ' All cells are read-only; edits go through the asset form, and UpdateAsset writes its
            ' results back.
            For Each DGCol In grdAssets.Columns
                DGCol.ReadOnly = True
            Next

            ' Saved entries whose FieldName no longer matches a grid column are skipped, so an
            ' outdated saved order does not cause an error.
            If Not DVColumns Is Nothing Then  'if distinct column order is saved show it
                For Each DRV In DVColumns
                    With grdAssets.Columns
                        If .Item(DRV("FieldName")) IsNot Nothing Then _
                        grdAssets.Columns.Item(DRV("FieldName").ToString).DisplayIndex = DRV("INDX")
                    End With
                Next
            Else
                ' Without a saved order, DisplayIndex follows the columns' position in the
                ' collection, which is the SELECT order.
                cNt = 0 'counter for setting order of columns
                For Each DGCol In grdAssets.Columns     'show columns in default order
                    DGCol.DisplayIndex = cNt
                    cNt += 1 'increment counter
                Next
            End If

            'deselect row
            grdAssets.ClearSelection()
            ' The count shown is the number of grid rows after binding.
            lblHint.Text = "Πάγια: " & grdAssets.Rows.Count
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Updates asset after asset activity
    ''' </summary>
    ''' <param name="IdAsset"></param>
    ''' <remarks></remarks>
    Public Sub UpdateAsset(ByVal IdAsset As Int32)
        ' Refreshes a single grid row from the database after the asset form changes it, without
        ' running the whole search again.
        Dim DRAsset As DataRow = Nothing
        Dim Row As DataGridViewRow = Nothing
        Exc = ""
        Try
            'initialize Dataset
            ClearDataset()

            ' Uses the same joins and aliases as SQL, so the returned columns line up with the
            ' grid cells written below.
            cmdTXT.CommandText = "SELECT idAsset,DateAcquisition,(Descr) AS Description,ST.Label AS State,SRC.Label AS Source,CAT.Label AS Category,Comments " & _
                " FROM tblAssets AS AST " & _
                " JOIN LookupAssetStates AS ST " & _
                " ON AST.idAssetState=ST.ID " & _
                " JOIN LookupAssetSources AS SRC " & _
                " ON AST.idAssetSource=SRC.ID " & _
                " JOIN LookupAssetCategory AS CAT " & _
                " ON AST.idAssetCategory=CAT.ID " & _
                " WHERE idAsset=" & CStr(IdAsset)
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Asset")
            ' Only an exact single-row result is copied; if the asset was not found, the grid
            ' stays as it is.
            If dsGen.Tables("Asset").Rows.Count = 1 Then
                DRAsset = dsGen.Tables("Asset").Rows(0)
                ' Rows are scanned in order, and the search stops at the first one whose idAsset
                ' matches.
                For Each Row In grdAssets.Rows
                    ' The cell value is an Object, so this comparison is resolved at run time
                    ' against the integer id.
                    If Row.Cells("idAsset").Value = IdAsset Then
                        Row.Cells("DateAcquisition").Value = DRAsset("DateAcquisition")
                        Row.Cells("Description").Value = DRAsset("Description")
                        Row.Cells("State").Value = DRAsset("State")
                        Row.Cells("Source").Value = DRAsset("Source")
                        Row.Cells("Category").Value = DRAsset("Category")
                        Row.Cells("Comments").Value = DRAsset("Comments")
                        ' Ids are unique, so there is nothing left to scan after a match.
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
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Clears the fields of the Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearFields()
        ' Resets every search control to its default; the grid is left untouched until the next
        ' search.
        txtKeyword.Text = ""
        ' The default date range is the whole budget year, or the current calendar year when
        ' BudgetYear is 0, e.g. budget year 2020 gives 1/1/2020 to 31/12/2020.
        If Organization.Budget.BudgetYear = 0 Then
            DateFrom.Value = CDate("1/1/" & CStr(Date.Now.Year))
            DateTo.Value = CDate("31/12/" & CStr(Date.Now.Year))
        Else
            DateFrom.Value = CDate("1/1/" & CStr(Organization.Budget.BudgetYear))
            DateTo.Value = CDate("31/12/" & CStr(Organization.Budget.BudgetYear))
        End If
        ' The dates are prefilled but unticked, so they only take effect once the user ticks them.
        DateFrom.Checked = False
        DateTo.Checked = False
        ' Description search is on and comments search off, which keeps at least one keyword field
        ' active.
        chkInDescr.Checked = True
        chkInComments.Checked = False
        cboAssetStates.SelectedIndex = 0
        cboAssetSources.SelectedIndex = 0
        cboAssetCategories.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Only one asset form is kept in the global fAsset; an open one is cleared for a new entry
    ''' instead of opening a second one.
    ''' </summary>
    Public Sub CreateNew()
        If fAsset Is Nothing Then
            fAsset = New frmAsset(FormStates.CreateNew, 0, Nothing)
            fAsset.StartPosition = FormStartPosition.CenterScreen
            fAsset.MdiParent = fMain
            fAsset.Show()
        Else
            fAsset.ClearFields()
        End If
        ' Brings the asset form to the front in both cases.
        fAsset.Activate()
    End Sub

    ''' <summary>
    ''' Only the asset with the highest idAsset may be deleted; if any asset has a larger id, the
    ''' deletion is refused with a reason.
    ''' </summary>
    Public Sub Delete()
        Dim Rowcnt As Int32 = 0
        ' Starts True and is set to False when a larger idAsset exists, which blocks the deletion.
        Dim HasTrans As Boolean = True                       'if it is allowed to delete the asset
        Dim NoDelReason As String = ""                       'if it has no deletion reason
        Dim AssDescr As String = ""                          'description of the asset
        Dim Row As DataGridViewRow = Nothing
        Exc = ""

        Try
            ' With no row selected this throws, and the Catch shows the message; the menu enables
            ' deletion only with exactly one selected row.
            Row = grdAssets.SelectedRows(0)                   'get the selected row
            AssDescr = CType(Row.Cells("description").Value, String)
            'initialize Dataset
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            'Check if this is the last asset by serial number
            cmdTXT.CommandText = "SELECT COUNT(idAsset) FROM tblAssets WHERE idAsset > " & Row.Cells("idAsset").Value
            ' Example: ids 1 to 10 exist and 7 is selected, so the count is 3 and deletion is
            ' refused; with 10 selected the count is 0 and the user is asked to confirm.
            Rowcnt = cmdTXT.ExecuteScalar()
            If Rowcnt > 0 Then
                HasTrans = False 'has no deletion reason
                NoDelReason = "Δεν είναι το τελευταίο κατά αύξοντα αριθμό" & vbNewLine
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' The confirmation and the deletion only happen when the check query ran without error.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf HasTrans Then
            ' Answering No leaves both the database and the grid unchanged.
            If MsgBox("Πρόκειται να διαγραφεί οριστικά το πάγιο " & vbNewLine & AssDescr & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If

            Try
                Conn.Open()
                ' The asset row is removed first and its history rows afterwards; the two
                ' statements are separate, with no transaction around them.
                cmdTXT.CommandText = "DELETE FROM tblAssets WHERE idAsset = " & Row.Cells("idAsset").Value
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblAssetHistory WHERE idAsset = " & Row.Cells("idAsset").Value
                cmdTXT.ExecuteNonQuery()
                ' The user action is logged after both deletes succeed, with the deleted id in the
                ' text.
                LogUserAction(UserActions.DeleteAsset, "ΠΑΓΙΟ: " & Row.Cells("idAsset").Value & ")", False)
                'delete row from grid
                CType(Row.DataBoundItem, DataRowView).Delete()
                ' Removing the DataRowView from the bound table takes the row out of the grid
                ' without another search; the local reference is then dropped.
                Row = Nothing
                ' Because fAsset is a separate form, an open asset form is switched to a new entry
                ' so it no longer shows the deleted asset.
                If Not fAsset Is Nothing Then fAsset.CreateNew()
            Catch ex As Exception
                Exc = ex.Message
            Finally
                Conn.Close()
            End Try

            'show error
            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        Else
            ' The reason text built during the check tells the user why the asset cannot be
            ' deleted.
            MsgBox("Δεν είναι δυνατή η διαγραφή του επιλεγμένου παγίου επειδή" & vbNewLine & NoDelReason, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
    End Sub

    ''' <summary>
    ''' Exports the assets data to excel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExportData()
        ' Exports the bound Assets table, using the grid's columns, to the path chosen in the save
        ' dialog.
        Dim clsE As New clsExcelExport(Assets, grdAssets.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListAssets)
        ' Each export result is shown to the user with a different message.
        Select Case clsE.ExportToExcel()
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                ' Shows the shared Exc as the error text.
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub

    '#######################################################
    '################  EVENTS  #############################
    '#######################################################

    Private Sub lnkSearchForm_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        ' Toggles the search panel between its two heights and swaps the link text to match.
        If pnlTop.Height = SearchPanelClosed Then
            pnlTop.Height = SearchPanelOpen
            lnkSearchForm.Text = "Κριτήρα αναζήτησης παγίων (κάντε κλικ για απόκρυψη)"
        Else
            pnlTop.Height = SearchPanelClosed
            lnkSearchForm.Text = "Κριτήρα αναζήτησης παγίων (κάντε κλικ για εμφάνηση)"
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Each click runs a new query from the current controls.
        SearchAssets()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    ''' <summary>
    ''' Menu items are enabled on each opening, based on the current selection, the row count and
    ''' the user's rights.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Editing needs exactly one selected row, because mnuEdit reads SelectedRows(0).
        mnuEdit.Enabled = grdAssets.SelectedRows.Count = 1
        ' Delete also requires that no asset form is open and that the user is an admin or may
        ' edit data.
        mnuDelete.Enabled = grdAssets.SelectedRows.Count = 1 And fAsset Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        ' Printing and export need at least one row in the grid.
        mnuPrint.Enabled = grdAssets.Rows.Count > 0
        mnuPrintHistory.Enabled = grdAssets.Rows.Count > 0
        mnuExportToExcel.Enabled = grdAssets.Rows.Count > 0
        ' Importing depends only on the user's rights, not on the grid contents.
        mnuImport.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub

    ''' <summary>
    ''' Passes the selected row to the asset form as a detached DataRow, so the form gets a copy of
    ''' the values and does not touch the grid's own row.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        ' A throwaway table whose columns copy the grid's column names and value types, so the
        ' copied row keeps the grid's column names.
        Dim DT As New DataTable
        Dim DR As DataRow = Nothing
        Dim Cell As DataGridViewCell

        'Copy to temp DR
        For Each Cell In SelAsset.Cells
            DT.Columns.Add(New DataColumn(Cell.OwningColumn.Name, Cell.ValueType))
        Next

        ' A new row is created but never added to DT; it only carries the copied values.
        DR = DT.NewRow
        For Each Cell In SelAsset.Cells
            DR(Cell.OwningColumn.Name) = Cell.Value
        Next

        'Open form
        If fAsset Is Nothing Then
            ' A new asset form is opened in edit mode for the selected id.
            fAsset = New frmAsset(FormStates.Edit, CInt(grdAssets.SelectedRows(0).Cells("idAsset").Value), DR)
            fAsset.StartPosition = FormStartPosition.CenterScreen
            fAsset.MdiParent = fMain
            fAsset.Show()
        Else
            ' An already open asset form is reloaded with the newly selected asset instead of
            ' opening a second one.
            fAsset.LoadAsset(FormStates.Edit, CInt(grdAssets.SelectedRows(0).Cells("idAsset").Value), DR)
        End If
        fAsset.Activate()
    End Sub

    Private Sub mnuPrintHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintHistory.Click
        ' Only one history report is opened; if one is already open, the click does nothing.
        If fAssetsHistoryReport Is Nothing Then
            fAssetsHistoryReport = New frmAssetsHistoryReport
            fAssetsHistoryReport.StartPosition = FormStartPosition.CenterScreen
            fAssetsHistoryReport.MdiParent = fMain
            fAssetsHistoryReport.Show()
            ' SQL is rebuilt from the current criteria controls, while strCRIT holds the text
            ' computed at the last search.
            fAssetsHistoryReport.LoadData(SQL, strCRIT)
        End If
    End Sub

    ''' <summary>
    ''' Same single-instance rule and data handoff as the history report.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If fAssetsReport Is Nothing Then
            fAssetsReport = New frmAssetsReport
            fAssetsReport.StartPosition = FormStartPosition.CenterScreen
            fAssetsReport.MdiParent = fMain
            fAssetsReport.Show()
            fAssetsReport.LoadData(SQL, strCRIT)
        End If
    End Sub


    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub

    Private Sub mnuImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        ' The mapping dialog is modal, so this handler waits until the import dialog is closed.
        If OPFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The chosen Excel path and the asset-import purpose decide what the mapping form
            ' does.
            fDataMapping = New frmDataMapping(OPFL.FileName, frmDataMapping.Purposes.ImportAssets)
            fDataMapping.StartPosition = FormStartPosition.CenterScreen
            fDataMapping.ShowDialog()
        End If
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        ' Clearing the name stops the dialog from proposing the previous export path.
        SaveFL.FileName = ""

        'show dialog user if conformed export to an excel file to selected path
        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Stored in a field because ExportData reads the path from ExportFile.
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub

    ''' <summary>
    ''' Unticking description ticks comments, so a keyword always has a field to search; the other
    ''' handler then sees Checked True and does nothing, so they do not loop.
    ''' </summary>
    Private Sub chkInDescr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInDescr.CheckedChanged
        If Not chkInDescr.Checked Then chkInComments.Checked = True
    End Sub

    ''' <summary>
    ''' Mirror of the handler above: unticking comments ticks description again.
    ''' </summary>
    Private Sub chkInComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInComments.CheckedChanged
        If Not chkInComments.Checked Then chkInDescr.Checked = True
    End Sub

    ''' <summary>
    ''' Saves the column order on the DB
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAssets_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdAssets.ColumnDisplayIndexChanged
        ' Saves after a user drag; reorders made by BuildGrid during a search happen while
        ' isPopulating is True and are skipped.
        If Not isPopulating Then SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Prevents the datagridview firing the SelectionChanged event when the dataview is re-filled
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAssets_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdAssets.DataBindingComplete
        'deselect row
        grdAssets.ClearSelection()
    End Sub

    ''' <summary>
    ''' Keeps SelAsset and the main form's delete button in line with the grid selection, except
    ''' while a search is rebinding the grid.
    ''' </summary>
    Private Sub grdAssets_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAssets.SelectionChanged
        If isPopulating Then Exit Sub
        If grdAssets.SelectedRows.Count > 0 Then
            ' Only the first selected row is kept; the grid uses full-row selection.
            SelAsset = grdAssets.SelectedRows(0)
            'Enable/disable delete when something is selected
            fMain.btnDelete.Enabled = grdAssets.Rows.Count > 0 And Organization.Budget.IsActive And fAsset Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        Else
            ' With no selection the toolbar delete is disabled; unlike the context menu, enabling
            ' it also needs an active budget.
            SelAsset = Nothing
            fMain.btnDelete.Enabled = False
        End If
    End Sub

End Class
