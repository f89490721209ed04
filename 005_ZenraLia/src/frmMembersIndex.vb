' Provides one MDI index window that serves either the members register or the friends register,
' chosen by the IndexPurposes value given to the constructor, which switches table names, captions
' and the forms it opens. Criteria turns the search panel into a WHERE clause. SQL wraps that
' clause into a full SELECT, using the extra field definitions that PopulateCombos loads.
' SearchMembers runs the query, binds the result to the grid and calls BuildGrid to label, size,
' hide and reorder columns. The last query text is kept in SearchQuery and the result table in
' Members, so reports, labels, export and row picking work on what was last searched. Database
' work goes through Conn, cmdTXT and adGen, opened and closed around each operation.
Imports System.ComponentModel
Imports System.Text
Imports System.Diagnostics
Imports VistaDB.Provider

Public Class frmMembersIndex

    ''' <summary>
    ''' Selects which register the form serves; every branch on mIndexPurpose picks tables, captions
    ''' and companion forms from this value, and Members and Friends are the only two cases handled.
    ''' </summary>
    Public Enum IndexPurposes
        Members = 0
        Friends = 1
    End Enum

    ''' <summary>
    ''' Reused buffer for the WHERE conditions; Criteria empties it at the start of each call, so it
    ''' holds only the latest search.
    ''' </summary>
    Private StrCriteria As StringBuilder
    ''' <summary>
    ''' Result table of the most recent search; row picking, export and the all-records report read
    ''' from it, so it is Nothing until SearchMembers has succeeded once.
    ''' </summary>
    Private Members As DataTable
    Private SelBill As DataGridViewRow
    Private Member As cMember
    ''' <summary>
    ''' Heights of pnlTop in pixels for the collapsed and expanded search panel; Init replaces the
    ''' open height with the designer height, PopulateCombos may shrink it again, and the link
    ''' toggle compares the panel against the closed value.
    ''' </summary>
    Private SearchPanelClosed As Integer = 25
    Private SearchPanelOpen As Integer = 230
    ''' <summary>
    ''' Definitions of the extra register fields (name, label and lookup source) read from
    ''' MemberFields or FriendFields; the TXT, INT, DAT or BOL prefix of each field name decides how
    ''' it is searched, selected and shown.
    ''' </summary>
    Private tblMemberFields As DataTable
    ''' <summary>
    ''' Full SQL text of the last search, handed to the report and label forms so they show the same
    ''' rows.
    ''' </summary>
    Private SearchQuery As String
    Private mIndexPurpose As IndexPurposes
    ''' <summary>
    ''' Path chosen in mnuExport_Click and read by ExportData.
    ''' </summary>
    Private ExportFile As String
    ''' <summary>
    ''' Form that asked for a record to be picked; when set, selecting a row hands it back to this
    ''' form.
    ''' </summary>
    Private mOpener As Form
    ''' <summary>
    ''' True while SearchMembers loads and BuildGrid rearranges columns, so the DisplayIndex changes
    ''' made then are not saved as the user's column order.
    ''' </summary>
    Private isPopulating As Boolean

    ''' <summary>
    ''' Saved column layout from LoadColumnOrder, with FieldName and INDX columns, applied at the
    ''' end of BuildGrid.
    ''' </summary>
    Private DVColumns As DataView

    ''' <summary>
    ''' Exposes the pick-mode opener so it can also be set after construction.
    ''' </summary>
    Public Property Opener() As Form
        Set(ByVal value As Form)
            mOpener = value
        End Set
        Get
            Return mOpener
        End Get
    End Property

    ''' <summary>
    ''' Opener is optional: leaving it Nothing opens a plain browser, while passing a form turns
    ''' double-click and Enter into pick-and-close. Both values are stored before
    ''' InitializeComponent so the Load handler already sees them.
    ''' </summary>
    Public Sub New(ByVal IndexPurpose As IndexPurposes, Optional ByVal Opener As Form = Nothing)
        MyBase.New()
        mOpener = Opener
        mIndexPurpose = IndexPurpose
        'Αυτή η κλήση απαιτείται από το Windows Form Designer.
        InitializeComponent()

        'Προσθέστε κάθε μονάδα εκκίνησης μετά από την InitializeComponent().
    End Sub

    ''' <summary>
    ''' Makes this the active form for ButtonStates, and allows selecting several rows only while
    ''' copied prices exist, since pasting is the only action that works on more than one selected
    ''' row.
    ''' </summary>
    Private Sub frmMembersIndex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()
        grdMembers.MultiSelect = Not CopiedPrices Is Nothing
    End Sub

    ''' <summary>
    ''' Undoes what Load did for the matching register: it unregisters the form, re-enables the main
    ''' menu item and toolbar button, and clears the global reference so the next request creates a
    ''' fresh instance. Only the members variant also closes an open members report.
    ''' </summary>
    Private Sub frmMembersIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If mIndexPurpose = IndexPurposes.Members Then
            If Not fMembersReport Is Nothing Then
                fMembersReport.Close()
            End If
            RemoveForm("fMembersIndex")
            Deactivating()
            fMain.mnuMembers.Enabled = True
            fMembersIndex = Nothing
            fMain.btnMembers.Enabled = True
        Else
            RemoveForm("fFriendsIndex")
            Deactivating()
            fMain.mnuFriends.Enabled = True
            fMain.btnFriends.Enabled = True
            fFriendsIndex = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Attaches the form to the main MDI window and registers it under a key for its register. It
    ''' disables the main menu entry and button so a second copy of the same index cannot be opened
    ''' while this one lives. Init runs last, after the captions are set.
    ''' </summary>
    Private Sub frmMembersIndex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        If mIndexPurpose = IndexPurposes.Members Then
            Me.Text = "Μητρώο μελών - ευρετήριο"
            LoadedForms.Add(Me, "fMembersIndex")
            fMain.mnuMembers.Enabled = False
            fMain.btnMembers.Enabled = False
        Else
            Me.Text = "Κατάλογος φίλων - ευρετήριο"
            LoadedForms.Add(Me, "fFriendsIndex")
            fMain.mnuFriends.Enabled = False
            fMain.btnFriends.Enabled = False
        End If

        Init()

    End Sub

#Region "Έναρξη"

    ''' <summary>
    ''' Prepares the search panel once per form: captions per register, the yes/no filter items,
    ''' grid selection mode and the Excel filter, then the field list. PopulateCombos must run
    ''' before ClearFields, because ClearFields selects index 0 of cboField and that is the blank
    ''' entry PopulateCombos adds.
    ''' </summary>
    Private Sub Init()

        ' Settings stay disabled until BuildGrid has produced grid columns for the first time.
        mnuSettings.Enabled = False
        isPopulating = False
        ' Takes the designer height as the expanded height, replacing the field initializer.
        SearchPanelOpen = pnlTop.Height
        pnlTop.Height = SearchPanelOpen

        If mIndexPurpose = IndexPurposes.Members Then
            lnkSearchForm.Text = "Κριτήρα αναζήτησης μελών (κάντε κλικ για απόκρυψη)"
            OPFL.Title = "Αρχείο Excel για την εισαγωγή μητρώου μελών"
            chkOnlyActive.Text = "Μόνο τα ενεργά μέλη"
        Else
            lnkSearchForm.Text = "Κριτήρα αναζήτησης φίλων (κάντε κλικ για απόκρυψη)"
            OPFL.Title = "Αρχείο Excel για την εισαγωγή καταλόγου φίλων"
            chkOnlyActive.Text = "Μόνο οι ενεργοί φίλοι"
        End If

        StrCriteria = New StringBuilder
        ' The IDs are what Criteria writes into the filter: -1 means no filter, while 1 and 0 are
        ' compared directly with the BOL column.
        cboBoolVal.Items.Add(New cComboItem("Αδιάφορο", -1))
        cboBoolVal.Items.Add(New cComboItem("Ναι", 1))
        cboBoolVal.Items.Add(New cComboItem("Όχι", 0))
        cboBoolVal.SelectedIndex = 0
        grdMembers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdMembers.AllowUserToOrderColumns = True
        ' Reset so SQL and BuildGrid skip extra fields until PopulateCombos has loaded them.
        tblMemberFields = Nothing
        OPFL.Filter = "Αρχείο Excel|*.xls"

        PopulateCombos()

        ClearFields()
    End Sub

#End Region

#Region "Καθαρισμός"

    ''' <summary>
    ''' Restores the default search: keyword in first and last name only, only active records, no
    ''' date limits and no extra field. The date pickers are preset to the whole budget year, or to
    ''' the current year when BudgetYear is 0, so ticking a picker starts from a sensible range; for
    ''' year Y the range is 1/1/Y to 31/12/Y.
    ''' </summary>
    Private Sub ClearFields()
        'Καθαρισμός αναζήτησης
        txtKeyword.Text = ""
        txtValue.Text = ""
        If Organization.Budget.BudgetYear = 0 Then
            ' The strings are in day/month order and are parsed by CDate with the current culture.
            DateFrom.Value = CDate("1/1/" & System.DateTime.Now.Year)
            DateTo.Value = CDate("31/12/" & System.DateTime.Now.Year)
            DateInsertFrom.Value = CDate("1/1/" & System.DateTime.Now.Year)
            DateInsertTo.Value = CDate("31/12/" & System.DateTime.Now.Year)
        Else
            DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            DateInsertFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            DateInsertTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If

        ' Criteria ignores unchecked pickers, so the preset values matter only once the user ticks
        ' them.
        DateFrom.Checked = False
        DateTo.Checked = False
        DateInsertFrom.Checked = False
        DateInsertTo.Checked = False
        ' Checked adds isActive=1 to the filter; Criteria also handles the unchecked and
        ' indeterminate states.
        chkOnlyActive.Checked = True
        chkInName.Checked = True
        chkInLastName.Checked = True
        chkInAddress.Checked = False
        chkInEmail.Checked = False
        chkInFatherName.Checked = False
        chkInComments.Checked = False
        ' Hides every value editor; SelectSearchField shows the right one again when a field is
        ' chosen.
        pnlDates.Visible = False
        txtValue.Visible = False
        cboBoolVal.Visible = False
        cboBoolVal.SelectedIndex = 0
        cboField.SelectedIndex = 0

    End Sub

#End Region

#Region "Εξαγωγή"

    ''' <summary>
    ''' Writes the current result table to the Excel file in ExportFile and reports the outcome. It
    ''' passes the grid columns and field definitions so the export can follow the grid's columns
    ''' and labels. A file in use cancels with a warning, and a general failure shows the text held
    ''' in Exc.
    ''' </summary>
    Private Sub ExportData()

        Dim ExportClass As clsExcelExport

        If mIndexPurpose = IndexPurposes.Members Then
            ExportClass = New clsExcelExport(Members, grdMembers.Columns, tblMemberFields, ExportFile, clsExcelExport.ExportTypes.ListMembers)
        Else
            ExportClass = New clsExcelExport(Members, grdMembers.Columns, tblMemberFields, ExportFile, clsExcelExport.ExportTypes.ListFriends)
        End If
        Select Case ExportClass.ExportToExcel
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbNewLine & ExportFile & vbNewLine & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select

    End Sub

#End Region

#Region "Φόρτωση αναζήτησης"

    ''' <summary>
    ''' Loads the extra field definitions for the current register, ordered by idOrder, into
    ''' tblMemberFields and fills the field chooser from them. Errors are caught, logged and shown,
    ''' and the connection is closed in every case.
    ''' </summary>
    Private Sub PopulateCombos()

        Dim DR As DataRow = Nothing
        Dim CPM As cComboItem = Nothing

        ' Exc is the shared error slot; clearing it first lets the check after the Try tell
        ' whether this call failed.
        Exc = ""
        Try
            ClearDataset()
            If mIndexPurpose = IndexPurposes.Members Then
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField FROM MemberFields ORDER BY idOrder"
            Else
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField FROM FriendFields ORDER BY idOrder"
            End If
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen)

            tblMemberFields = dsGen.Tables(0)

            ' Blank first entry stands for no field; Criteria and SearchMembers treat
            ' SelectedIndex 0 as no extra filter.
            cboField.Items.Add(New cFieldItem(""))

            ' Phone is left out of the search field chooser.
            For Each DR In tblMemberFields.Select("FieldName<>'Phone'")
                cboField.Items.Add(New cFieldItem(DR))
            Next

            ' When exactly one Phone definition exists, its label becomes the caption of
            ' chkInComments.
            If tblMemberFields.Select("FieldName='Phone'").Length = 1 Then
                chkInComments.Text = CStr(tblMemberFields.Select("FieldName='Phone'")(0).Item("Label"))
            End If

            ' With no extra fields the chooser is hidden and the lower controls move up, scaled by
            ' DPIFactor. At DPIFactor 1.25 the open panel becomes CInt(165 * 1.25) = 206 pixels
            ' and the buttons sit at CInt(131 * 1.25) = 164.
            If tblMemberFields.Rows.Count = 0 Then
                cboField.Visible = False
                SearchPanelOpen = CInt(165 * DPIFactor)
                chkOnlyActive.Top = CInt(134 * DPIFactor)
                lblState.Top = CInt(136 * DPIFactor)
                btnClear.Top = CInt(131 * DPIFactor)
                btnSearch.Top = CInt(131 * DPIFactor)
                pnlTop.Height = SearchPanelOpen
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Shows the value editor that matches the chosen field's prefix: TXT and INT get the text box,
    ''' DAT gets the date range panel and BOL gets the yes/no list. Everything is hidden first, so a
    ''' field with none of these prefixes leaves no editor visible.
    ''' </summary>
    Private Sub SelectSearchField()
        Dim CurrField As cFieldItem = Nothing
        Exc = ""
        Try
            pnlDates.Visible = False
            txtValue.Visible = False
            cboBoolVal.Visible = False
            CurrField = CType(cboField.SelectedItem, cFieldItem)
            ' IndexOf(...) = 0 means the name starts with the prefix. INT fields get a text box
            ' because SearchMembers matches their text against the lookup table.
            If CurrField.FieldName.IndexOf("TXT") = 0 Or CurrField.FieldName.IndexOf("INT") = 0 Then
                pnlDates.Visible = False
                txtValue.Visible = True
            End If
            If CurrField.FieldName.IndexOf("DAT") = 0 Then
                pnlDates.Visible = True
                txtValue.Visible = False
            End If
            If CurrField.FieldName.IndexOf("BOL") = 0 Then
                cboBoolVal.Visible = True
                ' Resets to the no-filter item (ID -1) so switching to a yes/no field does not
                ' carry over an old choice.
                cboBoolVal.SelectedIndex = 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the panel in a fixed order: keyword, registration dates, active
    ''' state, extra field, then SQLIn. The first condition is appended bare and each later one with
    ''' AND, which is why every block checks whether StrCriteria is still empty. With no conditions
    ''' at all it returns WHERE 1=1, so the caller can always append ORDER BY.
    ''' </summary>
    Private Function Criteria(ByVal SQLIn As String) As String

        Dim SQL As String = ""
        Dim CurrProp As String = ""
        Dim HasCriteria As Boolean
        Dim Fields As Integer
        Dim KeyVals As String
        Dim SearchBy As String
        Dim CurrentField As cFieldItem = Nothing
        Dim NumDecSep As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        HasCriteria = False
        Fields = 0
        KeyVals = ""
        SearchBy = ""
        StrCriteria.Remove(0, StrCriteria.Length)

        ' HasCriteria is true when at least one keyword column is ticked; without one the keyword
        ' is ignored.
        HasCriteria = HasCriteria Or chkInAddress.Checked
        HasCriteria = HasCriteria Or chkInEmail.Checked
        HasCriteria = HasCriteria Or chkInFatherName.Checked
        HasCriteria = HasCriteria Or chkInLastName.Checked
        HasCriteria = HasCriteria Or chkInName.Checked
        HasCriteria = HasCriteria Or chkInComments.Checked

        ' Fields counts the ticked keyword columns; more than one means the OR group must be
        ' bracketed so it binds before the later ANDs.
        If chkInAddress.Checked Then
            Fields = Fields + 1
        End If
        If chkInEmail.Checked Then
            Fields = Fields + 1
        End If
        If chkInFatherName.Checked Then
            Fields = Fields + 1
        End If
        If chkInLastName.Checked Then
            Fields = Fields + 1
        End If
        If chkInName.Checked Then
            Fields = Fields + 1
        End If
        If chkInComments.Checked Then
            Fields = Fields + 1
        End If

        If Trim(txtKeyword.Text).Length > 0 Then
            KeyVals = Trim(txtKeyword.Text)
            ' The user's * wildcard becomes SQL's %, and single quotes are doubled so the value
            ' stays inside its string literal; without a * the LIKE behaves as an exact match.
            KeyVals = KeyVals.Replace("*", "%")
            KeyVals = KeyVals.Replace("'", "''")
            If HasCriteria Then
                ' Keyword columns are joined with OR, so a record matches when the keyword fits
                ' any ticked column.
                If chkInName.Checked Then
                    StrCriteria.Append(" FirstName LIKE '" & KeyVals & "' ")
                End If
                If chkInLastName.Checked Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append(" LastName LIKE '" & KeyVals & "' ")
                    Else
                        StrCriteria.Append(" OR LastName LIKE '" & KeyVals & "' ")
                    End If
                End If
                If chkInFatherName.Checked Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append(" FatherName LIKE '" & KeyVals & "' ")
                    Else
                        StrCriteria.Append(" OR FatherName LIKE '" & KeyVals & "' ")
                    End If
                End If
                If chkInEmail.Checked Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append(" Email LIKE '" & KeyVals & "' ")
                    Else
                        StrCriteria.Append(" OR Email LIKE '" & KeyVals & "' ")
                    End If
                End If
                If chkInAddress.Checked Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append(" Address LIKE '" & KeyVals & "' ")
                    Else
                        StrCriteria.Append(" OR Address LIKE '" & KeyVals & "' ")
                    End If
                End If
                If chkInComments.Checked Then
                    If StrCriteria.Length = 0 Then
                        StrCriteria.Append(" Comments LIKE '" & KeyVals & "' ")
                    Else
                        StrCriteria.Append(" OR Comments LIKE '" & KeyVals & "' ")
                    End If
                End If
                ' Keyword Jo* with first and last name ticked gives FirstName LIKE 'Jo%' OR
                ' LastName LIKE 'Jo%', which is wrapped in brackets here, so a later AND
                ' isActive=1 filters the whole group and not only its last part.
                If Fields > 1 Then
                    StrCriteria.Insert(0, " (", 1)
                    StrCriteria.Append(") ")
                End If

            End If
        End If

        ' DATEDIFF(DAY, from, DateInsert) >= 0 holds when DateInsert falls on or after the From
        ' day; counting whole days makes the time of day irrelevant.
        If DateInsertFrom.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" DATEDIFF(DAY,'" & DateInsertFrom.Value.ToString(FormatDateSimple) & "',DateInsert)>=0 ")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateInsertFrom.Value.ToString(FormatDateSimple) & "',DateInsert)>=0 ")
            End If
        End If

        ' With the operands reversed, the test holds when DateInsert is on or before the To day.
        If DateInsertTo.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" DATEDIFF(DAY,DateInsert,'" & DateInsertTo.Value.ToString(FormatDateSimple) & "')>=0 ")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateInsert,'" & DateInsertTo.Value.ToString(FormatDateSimple) & "')>=0 ")
            End If
        End If

        ' Checked keeps active records, Unchecked keeps inactive ones, and Indeterminate adds
        ' nothing so both appear.
        If chkOnlyActive.CheckState = CheckState.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" isActive=1 ")
            Else
                StrCriteria.Append(" AND isActive=1 ")
            End If
        ElseIf chkOnlyActive.CheckState = CheckState.Unchecked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" isActive=0 ")
            Else
                StrCriteria.Append(" AND isActive=0 ")
            End If
        End If

        ' The extra-field filter applies only when the chooser is shown and a real field (index
        ' above 0) is picked.
        If cboField.Visible Then
            If cboField.SelectedIndex > 0 Then
                CurrentField = CType(cboField.SelectedItem, cFieldItem)
                SearchBy = Trim(txtValue.Text)
                SearchBy = SearchBy.Replace("*", "%")
                SearchBy = SearchBy.Replace("'", "''")

                ' TXT fields use LIKE with the same wildcard and quote handling as the keyword; an
                ' empty value adds no condition.
                If CurrentField.FieldName.IndexOf("TXT") = 0 Then
                    If Trim(txtValue.Text).Length > 0 Then
                        If StrCriteria.Length = 0 Then
                            StrCriteria.Append(" " & CurrentField.FieldName & " LIKE '" & SearchBy & "' ")
                        Else
                            StrCriteria.Append(" AND " & CurrentField.FieldName & " LIKE '" & SearchBy & "' ")
                        End If
                    End If
                ElseIf CurrentField.FieldName.IndexOf("BOL") = 0 Then
                    ' BOL fields are compared with the ID of the chosen yes/no item; the no-filter
                    ' item (-1) adds nothing.
                    If CType(cboBoolVal.SelectedItem, cComboItem).ID > -1 Then
                        If StrCriteria.Length = 0 Then
                            StrCriteria.Append(" " & CurrentField.FieldName & " = " & CType(cboBoolVal.SelectedItem, cComboItem).ID & " ")
                        Else
                            StrCriteria.Append(" AND " & CurrentField.FieldName & " = " & CType(cboBoolVal.SelectedItem, cComboItem).ID & " ")
                        End If
                    End If
                ElseIf CurrentField.FieldName.IndexOf("DAT") = 0 Then
                    ' DAT fields reuse the DATEDIFF pattern on the chosen column; either end can
                    ' stay unticked to leave the range open.
                    If DateFrom.Checked Then
                        If StrCriteria.Length = 0 Then
                            StrCriteria.Append(" DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "'," & CurrentField.FieldName & ")>=0 ")
                        Else
                            StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "'," & CurrentField.FieldName & ")>=0 ")
                        End If
                    End If
                    If DateTo.Checked Then
                        If StrCriteria.Length = 0 Then
                            StrCriteria.Append(" DATEDIFF(DAY," & CurrentField.FieldName & ",'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
                        Else
                            StrCriteria.Append(" AND DATEDIFF(DAY," & CurrentField.FieldName & ",'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
                        End If
                    End If
                End If
            End If
        End If

        ' SQLIn carries a condition built elsewhere, such as the INT lookup IN list from
        ' SearchMembers. INT fields get no condition above, so this is their only filter.
        If SQLIn.Length > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(SQLIn)
            Else
                StrCriteria.Append(" AND " & SQLIn)
            End If
        End If

        ' Any condition built above is longer than one character, so this test separates a real
        ' filter from an empty one.
        If StrCriteria.Length > 1 Then
            SQL = "WHERE " & StrCriteria.ToString
        Else
            SQL = "WHERE 1=1 "
        End If

        Return SQL

    End Function

    ''' <summary>
    ''' Returns the full SELECT for the current register: fixed columns, then one column per extra
    ''' field, filtered by Criteria(SQLIn) and ordered by idMember. It also reloads the saved column
    ''' order into DVColumns, which BuildGrid uses after the search.
    ''' </summary>
    Public Function SQL(ByVal SQLIn As String) As String

        Dim InfoFields As String
        Dim DR As DataRow = Nothing

        InfoFields = ""
        ' TXT, DAT and BOL fields are read straight from the table. INT fields hold an ID and are
        ' replaced by a subquery, tied to the outer row through the MEMS alias, that fetches the
        ' display value. FieldName INTCity with SourceTable Cities, IDField idCity and ValuesField
        ' CityName gives (SELECT CityName FROM Cities WHERE idCity=MEMS.INTCity) AS INTCity, so
        ' the column keeps the field name but shows the text.
        If Not tblMemberFields Is Nothing Then
            For Each DR In tblMemberFields.Rows
                If CStr(DR.Item("FieldName")).IndexOf("TXT") = 0 Then
                    InfoFields = InfoFields & DR.Item("FieldName") & ","
                ElseIf CStr(DR.Item("FieldName")).IndexOf("INT") = 0 Then
                    InfoFields = InfoFields & "(SELECT " & DR.Item("ValuesField") & " FROM " & DR.Item("SourceTable") & " WHERE " & DR.Item("IDField") & "=MEMS." & DR.Item("FieldName") & ") AS " & DR.Item("FieldName") & ","
                ElseIf CStr(DR.Item("FieldName")).IndexOf("DAT") = 0 Then
                    InfoFields = InfoFields & DR.Item("FieldName") & ","
                ElseIf CStr(DR.Item("FieldName")).IndexOf("BOL") = 0 Then
                    InfoFields = InfoFields & DR.Item("FieldName") & ","
                End If
            Next
        End If

        ' Drops the trailing comma and puts one in front, so the list joins onto Email in the
        ' fixed columns; with no extra fields nothing is added.
        If InfoFields.Length > 0 Then
            InfoFields = InfoFields.Substring(0, InfoFields.LastIndexOf(","))
            InfoFields = "," & InfoFields
        End If
        ' STRGen is a shared builder and is cleared before reuse.
        STRGen.Remove(0, STRGen.Length)

        ' Loaded on every search so the latest saved order is ready before BuildGrid applies it.
        LoadColumnOrder()
        If mIndexPurpose = IndexPurposes.Members Then
            ' Only the members query selects isHonMember, and BuildGrid touches that column only
            ' for the members register.
            STRGen.Append("SELECT idMember,isActive,isHonMember,FirstName,LastName,FatherName,MotherName,DateInsert,Comments,Phone,Address,Email" & InfoFields & " FROM tblMembers AS MEMS " & Criteria(SQLIn) & " ORDER BY idMember")
        Else
            STRGen.Append("SELECT idMember,isActive,FirstName,LastName,FatherName,MotherName,DateInsert,Comments,Phone,Address,Email" & InfoFields & " FROM tblFriends AS MEMS " & Criteria(SQLIn) & " ORDER BY idMember")
        End If

        Return STRGen.ToString

    End Function

    ''' <summary>
    ''' Stores the grid's current column layout for this register through clsGridColumnOrder. It
    ''' runs after the user moves a column and after a column is shown or hidden.
    ''' </summary>
    Private Sub SaveColumnOrder()
        Dim ColumnOrderClass As clsGridColumnOrder
        If mIndexPurpose = IndexPurposes.Members Then
            ColumnOrderClass = New clsGridColumnOrder(grdMembers.Columns, clsGridColumnOrder.OrderPurposes.Members, -1)
        Else
            ColumnOrderClass = New clsGridColumnOrder(grdMembers.Columns, clsGridColumnOrder.OrderPurposes.Friends, -1)
        End If
        ColumnOrderClass.SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Reads the stored layout for this register into DVColumns without changing the grid itself.
    ''' </summary>
    Private Sub LoadColumnOrder()
        Dim ColumnOrderClass As clsGridColumnOrder
        If mIndexPurpose = IndexPurposes.Members Then
            ColumnOrderClass = New clsGridColumnOrder(grdMembers.Columns, clsGridColumnOrder.OrderPurposes.Members, -1)
        Else
            ColumnOrderClass = New clsGridColumnOrder(grdMembers.Columns, clsGridColumnOrder.OrderPurposes.Friends, -1)
        End If
        DVColumns = ColumnOrderClass.LoadColumnOrder()
    End Sub

    ''' <summary>
    ''' Runs a search and binds the result to the grid. For an INT field it first turns the typed
    ''' text into IDs through the field's lookup table, builds an IN condition and passes it to SQL;
    ''' then it fills the members table of dsGen. The grid is built only when no error occurred, and
    ''' isPopulating stays true throughout so column moves made during binding are not saved.
    ''' </summary>
    Private Sub SearchMembers()

        Dim SearchValue As String
        Dim CurrField As cFieldItem = Nothing
        Dim IDField As String = ""
        Dim DR As DataRow = Nothing
        Dim SearchQuery2 As String = ""

        Exc = ""
        Try
            isPopulating = True
            ' Cleared first, so a search that fails before its query is built leaves no older
            ' query for the reports.
            SearchQuery = ""
            SearchValue = Trim(txtValue.Text)
            SearchValue = SearchValue.Replace("*", "%")
            SearchValue = SearchValue.Replace("'", "''")
            ' ClearDataset empties the shared dsGen so the lookups and members tables filled below
            ' start fresh.
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            If Not tblMemberFields Is Nothing Then
                If cboField.Visible Then
                    If cboField.SelectedIndex > 0 Then
                        CurrField = CType(cboField.SelectedItem, cFieldItem)
                        ' Only an INT field with typed text needs the lookup step.
                        If CurrField.FieldName.IndexOf("INT") = 0 And SearchValue.Length > 0 Then
                            ' Typing Ath* for a city field matches every lookup value LIKE 'Ath%';
                            ' if IDs 3 and 7 come back, the condition becomes INTCity IN (3,7).
                            cmdTXT.CommandText = "SELECT " & CurrField.IDField & " FROM " & CurrField.SourceTable & " WHERE " & CurrField.ValuesField & " LIKE '" & SearchValue & "'"
                            adGen.Fill(dsGen, "lookups")
                            For Each DR In dsGen.Tables("lookups").Rows
                                SearchQuery2 = SearchQuery2 & DR.Item(CurrField.IDField) & ","
                            Next
                            ' When no lookup value matches, the condition becomes IN (-1), a valid
                            ' list, rather than being dropped, which would return every record.
                            If SearchQuery2.Length > 0 Then
                                SearchQuery2 = SearchQuery2.Substring(0, SearchQuery2.LastIndexOf(","))
                                SearchQuery2 = " " & CurrField.FieldName & " IN (" & SearchQuery2 & ") "
                            Else
                                SearchQuery2 = " " & CurrField.FieldName & " IN (-1) "
                            End If
                        End If
                    End If
                End If
            End If

            cmdTXT.CommandText = SQL(SearchQuery2)
            SearchQuery = cmdTXT.CommandText
            adGen.Fill(dsGen, "members")
            ' The same table is bound to the grid and kept in Members, so deleting a bound row
            ' also changes Members.
            grdMembers.DataSource = dsGen.Tables("members")
            Members = dsGen.Tables("members")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        ' Reset only after BuildGrid has finished rearranging the columns.
        isPopulating = False
    End Sub

    ''' <summary>
    ''' Assigns every copied price to every selected row in MemberPrices or FriendPrices, tagged
    ''' with the current budget. Each pair is deleted before it is inserted, so pasting the same
    ''' prices twice leaves one row per record and price; 3 selected records and 2 copied prices run
    ''' 6 deletes and 6 inserts. A failure stops both loops at that pair and shows the error instead
    ''' of the success message.
    ''' </summary>
    Private Sub PastePricesToMembers()

        Dim CurrentMember As DataGridViewRow = Nothing
        Dim CurrentPrice As DataGridViewRow = Nothing

        Dim sTable As String = "MemberPrices"

        Exc = ""
        Try
            If mIndexPurpose = IndexPurposes.Friends Then
                sTable = "FriendPrices"
            End If
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            For Each CurrentMember In grdMembers.SelectedRows
                For Each CurrentPrice In CopiedPrices
                    cmdTXT.CommandText = "DELETE FROM " & sTable & " WHERE idMember=" & CurrentMember.Cells("idMember").Value & " AND idPrice=" & CurrentPrice.Cells("idPrice").Value
                    cmdTXT.ExecuteNonQuery()
                    cmdTXT.CommandText = "INSERT INTO " & sTable & " (idBudget,idPrice,idMember) " & " VALUES (" & Organization.Budget.IdBudget & "," & CurrentPrice.Cells("idPrice").Value & "," & CurrentMember.Cells("idMember").Value & ")"
                    cmdTXT.ExecuteNonQuery()
                Next
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Η επικόλληση των εισφορών ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If

    End Sub

    ''' <summary>
    ''' Checks whether the selected record may be deleted and, after confirmation, deletes it, logs
    ''' the action and removes the row from the bound table. A member may go only when no member has
    ''' a higher idMember and no income references it; a friend only when no income references it
    ''' through idFriend. All reasons found are collected into one message when deletion is refused.
    ''' </summary>
    Private Sub DeleteMember(ByVal SelectedRow As DataGridViewRow)

        Dim Allowed As Boolean
        ' This local Name hides the form's Name property, which is why the error logging below
        ' uses Me.Name.
        Dim Name As String
        Dim Transactions As Integer
        Dim NotAllowedReaseons As String
        Dim MembersAfterCurrent As Integer = 0

        Transactions = 0
        NotAllowedReaseons = ""
        Allowed = True
        Name = ""
        Exc = ""

        Try
            Name = SelectedRow.Cells("FirstName").Value & " " & SelectedRow.Cells("LastName").Value
            'Έλεγχος αν το επιλεγμένο μέλος μπορεί να διαγραφεί
            ClearDataset()
            adGen.SelectCommand = cmdTXT

            Conn.Open()

            If mIndexPurpose = IndexPurposes.Members Then
                ' With idMember values 1 to 10, selecting 7 counts 3 later members and the delete
                ' is refused; only 10 passes this test.
                cmdTXT.CommandText = "SELECT COUNT(idMember) FROM tblMembers WHERE idMember > " & SelectedRow.Cells("idMember").Value
                MembersAfterCurrent = CInt(cmdTXT.ExecuteScalar)

                cmdTXT.CommandText = "SELECT COUNT(idMember) FROM tblIncomes WHERE idMember = " & SelectedRow.Cells("idMember").Value
                Transactions = CInt(cmdTXT.ExecuteScalar)

                If MembersAfterCurrent > 0 Then
                    Allowed = False
                    NotAllowedReaseons = "Δεν είναι το τελευταίο κατά αύξοντα αριθμό" & vbNewLine
                End If

                If Transactions > 0 Then
                    Allowed = False
                    NotAllowedReaseons = NotAllowedReaseons & "Έχουν εκδοθεί ένα ή περισσότερα εντάλματα είσπραξης (για συνδρομές κτλ)."
                End If
            Else
                ' Friends carry their key in the grid's idMember column, but incomes reference
                ' them through idFriend.
                cmdTXT.CommandText = "SELECT COUNT(idFriend) FROM tblIncomes WHERE idFriend = " & SelectedRow.Cells("idMember").Value

                Transactions = CInt(cmdTXT.ExecuteScalar)

                If Transactions > 0 Then
                    Allowed = False
                    NotAllowedReaseons = NotAllowedReaseons & "Έχουν εκδοθεί ένα ή περισσότερα εντάλματα είσπραξης (για συνδρομές κτλ)."
                End If

            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If mIndexPurpose = IndexPurposes.Members Then
                If Allowed Then
                    ' Answering No leaves without touching the database; the connection was
                    ' already closed in the Finally above.
                    If MsgBox("Πρόκειται να διαγραφεί οριστικά το μέλος " & vbNewLine & Name & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                    Try
                        cmdTXT.CommandText = "DELETE FROM tblMembers WHERE idMember = " & SelectedRow.Cells("idMember").Value
                        Conn.Open()
                        cmdTXT.ExecuteNonQuery()
                        LogUserAction(UserActions.DeleteMember, "ΜΕΛΟΣ: " & SelectedRow.Cells("idMember").Value & ", " & SelectedRow.Cells("LastName").Value & " " & SelectedRow.Cells("FirstName").Value & " (" & SelectedRow.Cells("FatherName").Value & ")", False)
                        ' Deleting the bound DataRowView removes the row from the grid and from
                        ' Members without running a new search.
                        CType(SelectedRow.DataBoundItem, DataRowView).Delete()
                        SelectedRow = Nothing
                        ' An open member editor is told to start a new record, so it does not keep
                        ' showing the deleted one.
                        If Not fMember Is Nothing Then
                            fMember.CreateNew()
                        End If
                    Catch ex As Exception
                        Exc = ex.Message
                    Finally
                        Conn.Close()
                    End Try
                    If Exc.Length > 0 Then
                        LogError(New StackTrace(), Me.Name, Exc, "")
                        MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
                    End If
                Else
                    MsgBox("Δεν είναι δυνατή η διαγραφή του επιλεγμένου μέλους επειδή" & vbNewLine & _
                           NotAllowedReaseons, MsgBoxStyle.Exclamation, MSGActCancel)
                End If
            Else
                If Allowed Then
                    If MsgBox("Πρόκειται να διαγραφεί οριστικά ο φίλος " & vbNewLine & Name & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
                    Try
                        cmdTXT.CommandText = "DELETE FROM tblFriends WHERE idMember = " & SelectedRow.Cells("idMember").Value
                        Conn.Open()
                        cmdTXT.ExecuteNonQuery()
                        LogUserAction(UserActions.DeleteMember, "ΦΙΛΟΣ: " & SelectedRow.Cells("idMember").Value & ", " & SelectedRow.Cells("LastName").Value & " " & SelectedRow.Cells("FirstName").Value & " (" & SelectedRow.Cells("FatherName").Value & ")", False)
                        CType(SelectedRow.DataBoundItem, DataRowView).Delete()
                        SelectedRow = Nothing
                        If Not fFriend Is Nothing Then
                            fFriend.CreateNew()
                        End If

                    Catch ex As Exception
                        Exc = ex.Message
                    Finally
                        Conn.Close()
                    End Try
                    If Exc.Length > 0 Then
                        LogError(New StackTrace(), Me.Name, Exc, "")
                        MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
                    End If
                Else
                    MsgBox("Δεν είναι δυνατή η διαγραφή του επιλεγμένου φίλου επειδή" & vbNewLine & _
                           NotAllowedReaseons, MsgBoxStyle.Exclamation, MSGActCancel)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the grid column named by the item's Tag according to its check mark, ignoring
    ''' tags that match no column. It then saves the layout, but only when no error occurred.
    ''' </summary>
    Public Sub ShowHideColumns(ByVal SelectedField As ListViewItem)

        Dim DataGridColumn As DataGridViewColumn = Nothing
        Exc = ""
        Try
            If Not grdMembers.Columns(CStr(SelectedField.Tag)) Is Nothing Then
                grdMembers.Columns(CStr(SelectedField.Tag)).Visible = SelectedField.Checked
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            SaveColumnOrder()
        End If
    End Sub

#End Region

#Region "Πλαίσιο 1 - Ευρετήριο"

    ''' <summary>
    ''' Shapes the freshly bound grid in steps: sort by idMember, headers and widths for the fixed
    ''' columns, each extra field's Label as its header with width 160, read-only columns,
    ''' per-organization visibility, then the saved display order. It runs while isPopulating is
    ''' still true, so the ColumnDisplayIndexChanged handler does not save the order set here.
    ''' </summary>
    Private Sub BuildGrid()
        Dim DataGridColumn As DataGridViewColumn = Nothing
        Dim FieldDR As DataRow = Nothing
        Dim CurrRow As DataGridViewRow = Nothing
        grdMembers.Sort(grdMembers.Columns("idMember"), System.ComponentModel.ListSortDirection.Ascending)
        grdMembers.Columns("idMember").HeaderText = "A/A"
        grdMembers.Columns("isActive").HeaderText = "Ενεργό"
        If mIndexPurpose = IndexPurposes.Members Then
            grdMembers.Columns("isHonMember").HeaderText = "Επίτιμο μέλος"
            grdMembers.Columns("isHonMember").Width = 120
        End If
        grdMembers.Columns("FirstName").HeaderText = "Όνομα"
        grdMembers.Columns("LastName").HeaderText = "Επώνυμο"
        grdMembers.Columns("FatherName").HeaderText = "Όνομα πατέρα"
        grdMembers.Columns("MotherName").HeaderText = "Όνομα μητέρας"
        grdMembers.Columns("DateInsert").HeaderText = "Ημερ. εγγραφής"
        grdMembers.Columns("Comments").HeaderText = "Παρατηρήσεις"
        grdMembers.Columns("Address").HeaderText = "Διεύθυνση"
        grdMembers.Columns("Email").HeaderText = "Email"
        grdMembers.Columns("DateInsert").DefaultCellStyle.Format = FormatDateSimple

        ' The Phone header is set the same way in all three branches; when extra fields exist, a
        ' Phone definition in tblMemberFields then replaces it with its own Label in the loop
        ' below.
        If Not tblMemberFields Is Nothing Then
            If tblMemberFields.Rows.Count > 0 Then
                grdMembers.Columns("Phone").HeaderText = "Τηλέφωνο"
                For Each FieldDR In tblMemberFields.Rows
                    grdMembers.Columns.Item(FieldDR.Item("FieldName")).HeaderText = FieldDR.Item("Label")
                Next
            Else
                grdMembers.Columns("Phone").HeaderText = "Τηλέφωνο"
            End If
        Else
            grdMembers.Columns("Phone").HeaderText = "Τηλέφωνο"
        End If

        grdMembers.Columns("idMember").Width = 80
        grdMembers.Columns("isActive").Width = 80

        grdMembers.Columns("FirstName").Width = 140
        grdMembers.Columns("LastName").Width = 140
        grdMembers.Columns("FatherName").Width = 140
        grdMembers.Columns("MotherName").Width = 140
        grdMembers.Columns("DateInsert").Width = 120
        grdMembers.Columns("Comments").Width = 120
        grdMembers.Columns("Address").Width = 200
        grdMembers.Columns("Email").Width = 200
        grdMembers.Columns("Phone").Width = 150

        If Not tblMemberFields Is Nothing Then
            For Each FieldDR In tblMemberFields.Rows
                ' Phone keeps the width of 150 set above.
                If Not CStr(FieldDR.Item("FieldName")).Equals("Phone") Then
                    grdMembers.Columns.Item(FieldDR.Item("FieldName")).Width = 160
                End If
            Next
        End If

        For Each DataGridColumn In grdMembers.Columns
            DataGridColumn.ReadOnly = True
        Next

        ' Visibility comes from the MemberFields table of MemberSettings or FriendSettings,
        ' filtered to the current organization by AFM; rows naming a column the grid lacks are
        ' skipped.
        If mIndexPurpose = IndexPurposes.Members Then
            If Not MemberSettings Is Nothing Then
                For Each FieldDR In MemberSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "'")
                    If Not grdMembers.Columns(CStr(FieldDR.Item("FieldName"))) Is Nothing Then
                        grdMembers.Columns(CStr(FieldDR.Item("FieldName"))).Visible = CBool(FieldDR.Item("isEnabled"))
                    End If
                Next
            End If
            ' Counts the rows now in the grid, which equals the number of records the search
            ' returned.
            lblMembers.Text = "Μέλη: " & grdMembers.Rows.Count
        Else
            If Not FriendSettings Is Nothing Then
                For Each FieldDR In FriendSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "'")
                    If Not grdMembers.Columns(CStr(FieldDR.Item("FieldName"))) Is Nothing Then
                        grdMembers.Columns(CStr(FieldDR.Item("FieldName"))).Visible = CBool(FieldDR.Item("isEnabled"))
                    End If
                Next
            End If
            lblMembers.Text = "Φίλοι: " & grdMembers.Rows.Count
        End If

        ' INDX holds the stored DisplayIndex for the column named in FieldName; names missing from
        ' the grid are skipped.
        If Not DVColumns Is Nothing Then
            For Each CurrRow2 As DataRowView In DVColumns
                If Not grdMembers.Columns.Item(CurrRow2("FieldName")) Is Nothing Then
                    grdMembers.Columns.Item(CurrRow2("FieldName").ToString()).DisplayIndex = CInt(CurrRow2("INDX"))
                End If
            Next
        End If

        ' No row starts selected, which keeps edit, delete and record actions disabled until the
        ' user picks a row.
        grdMembers.ClearSelection()
        mnuSettings.Enabled = True
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchMembers()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub cboField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged
        SelectSearchField()
    End Sub

    ''' <summary>
    ''' Toggles the search panel between the two stored heights and updates the link caption to say
    ''' whether the next click hides or shows it.
    ''' </summary>
    Private Sub lnkSearchForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSearchForm.LinkClicked
        If mIndexPurpose = IndexPurposes.Members Then
            If pnlTop.Height = SearchPanelClosed Then
                pnlTop.Height = SearchPanelOpen
                lnkSearchForm.Text = "Κριτήρα αναζήτησης μελών (κάντε κλικ για απόκρυψη)"
            Else
                pnlTop.Height = SearchPanelClosed
                lnkSearchForm.Text = "Κριτήρα αναζήτησης μελών (κάντε κλικ για εμφάνηση)"
            End If
        Else
            If pnlTop.Height = SearchPanelClosed Then
                pnlTop.Height = SearchPanelOpen
                lnkSearchForm.Text = "Κριτήρα αναζήτησης φίλων (κάντε κλικ για απόκρυψη)"
            Else
                pnlTop.Height = SearchPanelClosed
                lnkSearchForm.Text = "Κριτήρα αναζήτησης φίλων (κάντε κλικ για εμφάνηση)"
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Recomputes the context menu each time it opens. Edit and record need exactly one selected
    ''' row; delete also needs no open member editor and admin or edit rights; view, labels, export
    ''' and all-records need at least one row. Paste needs grid rows and copied prices whose
    ''' ReqMemberID (members) or ReqFriendID (friends) is above 0 on every one: HasValues starts
    ''' True and a single failing price turns it off.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening

        Dim HasValues As Boolean = True
        Dim CopiedPrice As DataGridViewRow = Nothing

        mnuEdit.Enabled = grdMembers.SelectedRows.Count = 1
        ' fMember is checked for both registers.
        mnuDelete.Enabled = grdMembers.SelectedRows.Count = 1 And fMember Is Nothing And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        mnuView.Enabled = grdMembers.Rows.Count > 0
        mnuLabels.Enabled = grdMembers.Rows.Count > 0
        mnuExport.Enabled = grdMembers.Rows.Count > 0
        mnuRecord.Enabled = grdMembers.SelectedRows.Count = 1
        mnuImport.Enabled = (LoggedUser.IsAdmin Or LoggedUser.EditData)
        mnuAllRecords.Enabled = grdMembers.Rows.Count > 0
        If Not CopiedPrices Is Nothing Then
            If CopiedPrices.Count > 0 Then
                If mIndexPurpose = IndexPurposes.Members Then
                    For Each CopiedPrice In CopiedPrices
                        HasValues = HasValues And CopiedPrice.Cells("ReqMemberID").Value > 0
                    Next
                Else
                    For Each CopiedPrice In CopiedPrices
                        HasValues = HasValues And CopiedPrice.Cells("ReqFriendID").Value > 0
                    Next
                End If
                mnuPaste.Enabled = grdMembers.Rows.Count > 0 And HasValues
            Else
                mnuPaste.Enabled = False
            End If
        Else
            mnuPaste.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the field settings dialog modally for this register's field definitions.
    ''' </summary>
    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        fMemberSettings = New frmMemberSettings(tblMemberFields, mIndexPurpose)
        fMemberSettings.StartPosition = FormStartPosition.CenterScreen
        fMemberSettings.ShowDialog()
    End Sub

#Region "Μενού Περιεχόμενα"

#Region "Νέο μέλος"
    ''' <summary>
    ''' Opens the register's editor for a new record, or reuses the instance already held in fMember
    ''' or fFriend by clearing its fields.
    ''' </summary>
    Public Sub CreateNew()
        If mIndexPurpose = IndexPurposes.Members Then
            If fMember Is Nothing Then
                fMember = New frmMember(FormStates.CreateNew, mIndexPurpose, 0)
                fMember.StartPosition = FormStartPosition.CenterScreen
                fMember.MdiParent = fMain
                fMember.Show()
            Else
                fMember.ClearFields()
            End If
        Else
            If fFriend Is Nothing Then
                fFriend = New frmMember(FormStates.CreateNew, mIndexPurpose, 0)
                fFriend.StartPosition = FormStartPosition.CenterScreen
                fFriend.MdiParent = fMain
                fFriend.Show()
            Else
                fFriend.ClearFields()
            End If
        End If
    End Sub
#End Region

#Region "Νέο"
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub
#End Region

#Region "Επεξεργασία"
    ''' <summary>
    ''' Loads the selected row's idMember into the register's editor, creating the editor when none
    ''' is open, then brings it to the front; the menu item is enabled only with exactly one
    ''' selected row.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If mIndexPurpose = IndexPurposes.Members Then
            If fMember Is Nothing Then
                fMember = New frmMember(FormStates.Edit, frmMember.IndexPurposes.Members, CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
                fMember.StartPosition = FormStartPosition.CenterScreen
                fMember.MdiParent = fMain
                fMember.Show()
            Else
                fMember.LoadMember(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            End If
            fMember.Activate()
        Else
            If fFriend Is Nothing Then
                fFriend = New frmMember(FormStates.Edit, frmMember.IndexPurposes.Friends, CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
                fFriend.StartPosition = FormStartPosition.CenterScreen
                fFriend.MdiParent = fMain
                fFriend.Show()
            Else
                fFriend.LoadFriend(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            End If
            fFriend.Activate()
        End If
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' The caption follows the three states that Criteria maps to active only, inactive only, and
    ''' both.
    ''' </summary>
    Private Sub chkOnlyActive_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlyActive.CheckStateChanged
        If mIndexPurpose = IndexPurposes.Members Then
            If chkOnlyActive.CheckState = CheckState.Checked Then
                chkOnlyActive.Text = "Μόνο τα ενεργά μέλη"
            ElseIf chkOnlyActive.CheckState = CheckState.Unchecked Then
                chkOnlyActive.Text = "Μόνο τα ανενεργά μέλη"
            ElseIf chkOnlyActive.CheckState = CheckState.Indeterminate Then
                chkOnlyActive.Text = "Ενεργά και ανενεργά μέλη"
            End If
        Else
            If chkOnlyActive.CheckState = CheckState.Checked Then
                chkOnlyActive.Text = "Μόνο οι ενεργοί φίλοι"
            ElseIf chkOnlyActive.CheckState = CheckState.Unchecked Then
                chkOnlyActive.Text = "Μόνο οι ανενεργοί φίλοι"
            ElseIf chkOnlyActive.CheckState = CheckState.Indeterminate Then
                chkOnlyActive.Text = "Ενεργοί και ανενεργοί φίλοι"
            End If
        End If
    End Sub

#Region "Επισκόπηση μελών"
    ''' <summary>
    ''' Opens the list report with the SQL of the last search; an already open report is left as it
    ''' is and does not receive the new query.
    ''' </summary>
    Private Sub mnuView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Click

        If mIndexPurpose = IndexPurposes.Members Then
            If fMembersReport Is Nothing Then
                fMembersReport = New frmMembersReport(SearchQuery, frmMembersReport.IndexPurposes.Members)
                fMembersReport.StartPosition = FormStartPosition.CenterScreen
                fMembersReport.MdiParent = fMain
                fMembersReport.Show()
            End If
        Else
            If fFriendsReport Is Nothing Then
                fFriendsReport = New frmMembersReport(SearchQuery, frmMembersReport.IndexPurposes.Friends)
                fFriendsReport.StartPosition = FormStartPosition.CenterScreen
                fFriendsReport.MdiParent = fMain
                fFriendsReport.Show()
            End If
        End If

    End Sub
#End Region

#Region "διαγραφή μέλους"

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click

        ' The menu item is enabled only with exactly one selected row, so index 0 is that row.
        DeleteMember(grdMembers.SelectedRows(0))

    End Sub

#End Region

#Region "Εισαγωγή μητρώου"
    ''' <summary>
    ''' Passes the chosen Excel file to the data mapping dialog in the import mode for this
    ''' register.
    ''' </summary>
    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click

        If OPFL.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If mIndexPurpose = IndexPurposes.Members Then
                fDataMapping = New frmDataMapping(OPFL.FileName, frmDataMapping.Purposes.ImportMembers)
            Else
                fDataMapping = New frmDataMapping(OPFL.FileName, frmDataMapping.Purposes.ImportFriends)
            End If
            fDataMapping.StartPosition = FormStartPosition.CenterScreen
            fDataMapping.ShowDialog()
        End If
    End Sub
#End Region

#Region "Εκτύπωση ετικετών"

    ''' <summary>
    ''' Opens the label form with the last search query and the register purpose; an open label form
    ''' is left unchanged.
    ''' </summary>
    Private Sub mnuLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLabels.Click
        If fLabels Is Nothing Then
            fLabels = New frmLabels(SearchQuery, mIndexPurpose)
            fLabels.StartPosition = FormStartPosition.CenterScreen
            fLabels.MdiParent = fMain
            fLabels.Show()
        End If
    End Sub

#End Region

#Region "εξαγωγή"
    ''' <summary>
    ''' The file name is reset each time so the dialog does not propose the previous export.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""
        If SaveFL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Saves the order when the user drags a column, but not while a search is rebuilding the grid.
    ''' </summary>
    Private Sub grdMembers_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdMembers.ColumnDisplayIndexChanged
        If Not isPopulating Then
            SaveColumnOrder()
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection that binding leaves on the first row, which keeps the single-row menu
    ''' actions disabled.
    ''' </summary>
    Private Sub grdMembers_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdMembers.DataBindingComplete
        grdMembers.ClearSelection()
    End Sub

    ''' <summary>
    ''' In pick mode, builds a cMember from the Members row matching the single selected row and
    ''' passes it to SetMember on the global instance of the opener, found by the opener's form
    ''' Name; some receivers also take the register purpose. The index then closes and the opener is
    ''' activated, even when its name matches none of the listed forms.
    ''' </summary>
    Private Sub grdMembers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMembers.DoubleClick
        Dim DR As DataRow
        Dim Member As cMember
        If grdMembers.SelectedRows.Count = 1 Then
            If Not mOpener Is Nothing Then
                ' Both register queries select idMember, so it identifies the row in the result
                ' table for either purpose.
                DR = Members.Select("idMember=" & grdMembers.SelectedRows(0).Cells("idMember").Value)(0)
                Member = New cMember(DR, cMember.Purposes.MemberList)
                If mOpener.Name = "frmVouchers" Then
                    If Not fVouchers Is Nothing Then
                        fVouchers.SetMember(Member, mIndexPurpose)
                    End If
                ElseIf mOpener.Name = "frmIncome" Then
                    If Not fIncome Is Nothing Then
                        fIncome.SetMember(Member, mIndexPurpose)
                    End If
                ElseIf mOpener.Name = "frmReceipt" Then
                    If Not fReceipt Is Nothing Then
                        fReceipt.SetMember(Member)
                    End If
                ElseIf mOpener.Name = "frmReceiptIndex" Then
                    If Not fReceiptIndex Is Nothing Then
                        fReceiptIndex.SetMember(Member, mIndexPurpose)
                    End If
                ElseIf mOpener.Name = "frmWithdrawals" Then
                    If Not fWithdrawals Is Nothing Then
                        fWithdrawals.SetMember(Member)
                    End If
                ElseIf mOpener.Name = "frmWithdrawal" Then
                    If Not fWithdrawal Is Nothing Then
                        fWithdrawal.SetMember(Member)
                    End If
                ElseIf mOpener.Name = "frmBorrowReturn" Then
                    If Not fBorrowReturn Is Nothing Then
                        fBorrowReturn.SetMember(Member, mIndexPurpose)
                    End If
                End If
                Me.Close()
                mOpener.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In pick mode Enter is marked handled so the grid does not move the current row down before
    ''' KeyUp reads the selection.
    ''' </summary>
    Private Sub grdMembers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMembers.KeyDown
        If Not mOpener Is Nothing Then
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
                e.Handled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same hand-back as the double-click, triggered when Enter is released with one row selected.
    ''' </summary>
    Private Sub grdMembers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMembers.KeyUp
        Dim DR As DataRow
        Dim Member As cMember
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            If grdMembers.SelectedRows.Count = 1 Then
                If Not mOpener Is Nothing Then
                    DR = Members.Select("idMember=" & grdMembers.SelectedRows(0).Cells("idMember").Value)(0)
                    Member = New cMember(DR, cMember.Purposes.MemberList)
                    If mOpener.Name = "frmVouchers" Then
                        If Not fVouchers Is Nothing Then
                            fVouchers.SetMember(Member, mIndexPurpose)
                        End If
                    ElseIf mOpener.Name = "frmIncome" Then
                        If Not fIncome Is Nothing Then
                            fIncome.SetMember(Member, mIndexPurpose)
                        End If
                    ElseIf mOpener.Name = "frmReceipt" Then
                        If Not fReceipt Is Nothing Then
                            fReceipt.SetMember(Member)
                        End If
                    ElseIf mOpener.Name = "frmReceiptIndex" Then
                        If Not fReceiptIndex Is Nothing Then
                            fReceiptIndex.SetMember(Member, mIndexPurpose)
                        End If
                    ElseIf mOpener.Name = "frmWithdrawals" Then
                        If Not fWithdrawals Is Nothing Then
                            fWithdrawals.SetMember(Member)
                        End If
                    ElseIf mOpener.Name = "frmWithdrawal" Then
                        If Not fWithdrawal Is Nothing Then
                            fWithdrawal.SetMember(Member)
                        End If
                    ElseIf mOpener.Name = "frmBorrowReturn" Then
                        If Not fBorrowReturn Is Nothing Then
                            fBorrowReturn.SetMember(Member, mIndexPurpose)
                        End If
                    End If
                    Me.Close()
                    mOpener.Activate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the record form for the selected row, creating it when needed; Calculate runs after
    ''' Show, and an open form is activated and recalculated for the new row.
    ''' </summary>
    Private Sub mnuRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRecord.Click

        If mIndexPurpose = IndexPurposes.Members Then
            If fMemberRecord Is Nothing Then
                fMemberRecord = New frmMemberRecord(frmMemberRecord.IndexPurposes.Members)
                fMemberRecord.StartPosition = FormStartPosition.CenterScreen
                fMemberRecord.MdiParent = fMain
                fMemberRecord.Show()
                fMemberRecord.Calculate(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            Else
                fMemberRecord.Activate()
                fMemberRecord.Calculate(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            End If
        Else
            If fFriendRecord Is Nothing Then
                fFriendRecord = New frmMemberRecord(frmMemberRecord.IndexPurposes.Friends)
                fFriendRecord.StartPosition = FormStartPosition.CenterScreen
                fFriendRecord.MdiParent = fMain
                fFriendRecord.Show()
                fFriendRecord.Calculate(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            Else
                fFriendRecord.Activate()
                fFriendRecord.Calculate(CInt(grdMembers.SelectedRows(0).Cells("idMember").Value))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the current result table, with True for members or False for friends; nothing happens
    ''' while the report is already open.
    ''' </summary>
    Private Sub mnuAllRecords_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllRecords.Click

        If fAllMembersRecordsReport Is Nothing Then
            If mIndexPurpose = IndexPurposes.Members Then
                fAllMembersRecordsReport = New frmAllMembersRecordsReport(Members, True)
            Else
                fAllMembersRecordsReport = New frmAllMembersRecordsReport(Members, False)
            End If

            fAllMembersRecordsReport.StartPosition = FormStartPosition.CenterScreen
            fAllMembersRecordsReport.MdiParent = fMain
            fAllMembersRecordsReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Opens the charges report with True for members or False for friends, only when it is not
    ''' already open.
    ''' </summary>
    Private Sub mnuChargesSum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChargesSum.Click

        If fChargesReport Is Nothing Then
            If mIndexPurpose = IndexPurposes.Members Then
                fChargesReport = New frmChargesReport(True)
            Else
                fChargesReport = New frmChargesReport(False)
            End If
            fChargesReport.StartPosition = FormStartPosition.CenterScreen
            fChargesReport.MdiParent = fMain
            fChargesReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation worded for the register, then pastes the copied prices onto the
    ''' selected rows.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        If mIndexPurpose = IndexPurposes.Members Then
            If MsgBox("Πρόκειται να επικολλήσετε τις εισφορές που αντιγράψατε, στα επιλεγμένα μέλη." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                PastePricesToMembers()
            End If
        ElseIf MsgBox("Πρόκειται να επικολλήσετε τις εισφορές που αντιγράψατε, στους επιλεγμένους φίλους." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            PastePricesToMembers()
        End If

    End Sub

End Class
