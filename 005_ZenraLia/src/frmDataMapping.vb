' Lets a user map the columns of the first sheet of an Excel workbook onto member, friend,
' supplier or asset fields and then imports the rows through VistaDB stored procedures. The
' constructor reads the sheet into DS. Load then builds the selectable field list (Init), binds
' the grid and records the first-row texts (BuildGrid), and restores any mapping saved for the
' same organization AFM, file name and purpose (LoadDataMapping); that order matters because
' restored items take their text from RegCols. The user picks a grid column and a field and adds
' the pair to lstMappings, which can be saved to DataMapping.xsd or passed to the import routine
' chosen by mPurpose. Each step clears the shared Exc string, stores any exception message in it,
' and then logs and shows it.
Imports System.IO
Imports System.Data.OleDb
Imports VistaDB
Imports VistaDB.Engine
Imports VistaDB.Provider
Imports VistaDB.DDA
Imports Ionic.Zip

''' <summary>
''' Instances are created with a workbook path and a purpose. The constructor reads the sheet at
''' once, so a read error is logged and shown while the form is being constructed.
''' </summary>
Public Class frmDataMapping
    ''' <summary>
    ''' The purpose chooses four things: the window title, the list of target fields, the Purpose
    ''' tag of a saved mapping ("members", "friends", "suppliers" or "assets") and which import
    ''' routine runs. None has no branch anywhere.
    ''' </summary>
    Enum Purposes

        None = 0
        ImportMembers = 1
        ImportSuppliers = 2
        ImportFriends = 3
        ImportAssets = 4

    End Enum

    ''' <summary>
    ''' Full path of the workbook. Only its file-name part, taken with Path.GetFileName, is used as
    ''' a key for saved mappings, so the same file name in another folder reuses the same mapping.
    ''' </summary>
    Private mFileName As String
    Private mPurpose As Purposes

    ''' <summary>
    ''' These Excel reading objects are created and used only in ReadExcelData. The connection is
    ''' closed in its Finally block.
    ''' </summary>
    Private ExcelConnection As OleDbConnection = Nothing
    Private ExeclAdapter As OleDbDataAdapter = Nothing
    Private ExcelCommand As OleDbCommand = Nothing
    ''' <summary>
    ''' Sheet list returned by the OLE DB schema query. Only its first row is used to pick the sheet
    ''' that is read.
    ''' </summary>
    Private TBLSchema As DataTable = Nothing
    Private TableName As String = ""

    ''' <summary>
    ''' Holds the sheet contents in a table named "data". The grid, the row validation and the
    ''' import loops all read from that table.
    ''' </summary>
    Private DS As DataSet = Nothing
    ''' <summary>
    ''' Text of the first sheet row for each grid column, with "" where the cell is DBNull. Its
    ''' index equals the grid column index, so RegCols(2) is the first-row text of the third column.
    ''' </summary>
    Private RegCols As List(Of String)

    ''' <summary>
    ''' Set while the code itself changes the grid selection, so the CellEnter and header-click
    ''' handlers do not start another SelectColumn call.
    ''' </summary>
    Private GridSelecting As Boolean
    ''' <summary>
    ''' Rows of MemberFields or FriendFields with FieldName, Label, SourceTable, IDField,
    ''' ValuesField, FieldLength and isRequired. They supply the field list, text lengths, required
    ''' fields and the INT001 lookup source.
    ''' </summary>
    Private tblMemberFields As DataTable

    ''' <summary>
    ''' Index of the grid column last chosen by the user. -1 means no column has been chosen yet,
    ''' which keeps btnMap disabled.
    ''' </summary>
    Private SelGridColumnIndex As Integer = -1
    ''' <summary>
    ''' Sheet rows that passed validation in the current import run. Each ValidateAndImport routine
    ''' rebuilds this list.
    ''' </summary>
    Private DataRows As List(Of DataRow)
    ''' <summary>
    ''' Maps each FieldName to its cMapItem, so row values can be read by field name through
    ''' ColumnIndex. It is rebuilt at the start of each import.
    ''' </summary>
    Private Fields As Hashtable

    ''' <summary>
    ''' ReadExcelData touches no designer controls, so it can run before InitializeComponent. An
    ''' empty sheet list leaves DS without a "data" table.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal Purpose As Purposes)
        mFileName = FileName
        mPurpose = Purpose

        ReadExcelData(mFileName)

        InitializeComponent()
    End Sub

    Private Sub frmDataMapping_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the outer fDataMapping reference so that it no longer points at this closed form.
        fDataMapping = Nothing
    End Sub

    ''' <summary>
    ''' Sets the title for the purpose and then runs Init. The grid is bound and a saved mapping
    ''' restored only when Init left Exc empty, so Exc here reports Init's outcome.
    ''' </summary>
    Private Sub frmDataMapping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case mPurpose
            Case Purposes.ImportMembers
                Me.Text = "Εισαγωγή δεδομένων μητρώου μελών από αρχείο Excel"
            Case Purposes.ImportSuppliers
                Me.Text = "Εισαγωγή δεδομένων καταλόγου συναλλασσομένων από αρχείο Excel"
            Case Purposes.ImportFriends
                Me.Text = "Εισαγωγή δεδομένων καταλόγου φίλων από αρχείο Excel"
            Case Purposes.ImportAssets
                Me.Text = "Εισαγωγή δεδομένων παγίων από αρχείο Excel"
        End Select

        Init()

        ' Init resets Exc to "" on entry, so an error text left by ReadExcelData in the
        ' constructor does not reach this check.
        If Exc.Length = 0 Then
            BuildGrid()
            LoadDataMapping()
        Else
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Prepares the controls and fills cboFields with the target fields for the purpose. For
    ''' members and friends it also loads tblMemberFields from the database. An error is logged and
    ''' shown here, and it is left in Exc for Load to check.
    ''' </summary>
    Private Sub Init()
        Dim dRow As DataRow = Nothing

        ' The header checkbox stays disabled until BuildGrid finds at least one sheet row.
        Me.chkFirstColIsHeaders.Enabled = False
        Me.chkFirstColIsHeaders.Checked = False

        ' The sheet is read with HDR=No, so the grid's own column names carry no sheet text. Users
        ' identify columns by position or by first-row text instead.
        Me.grdData.ColumnHeadersVisible = False
        Me.grdData.AllowUserToAddRows = False

        lblInfo.Text = "1. Με ένα κλικ επιλέξτε στο πλέγμα τη στήλη που θέλετε να αντιστοιχήσετε."
        lblInfo.Text = lblInfo.Text & vbCrLf & "2. Επιλέξτε το πεδίο αντιστοίχης."
        lblInfo.Text = lblInfo.Text & vbCrLf & "3. Πατήστε ""Αντιστοίχηση"""
        lblInfo.Text = lblInfo.Text & vbCrLf & "4. Εάν έχετε τελειώσει τις αντιστοιχήσεις, πατήστε ""Εισαγωγή δεδομένων"""

        lstMappings.View = View.Details
        lstMappings.GridLines = True
        ' MultiSelect lets several mappings be removed at once, with Delete or Ctrl+A in
        ' lstMappings_KeyUp.
        lstMappings.MultiSelect = True
        lstMappings.HideSelection = False
        lstMappings.FullRowSelect = True
        lstMappings.Columns.Add("Στήλη", 150, HorizontalAlignment.Left)
        lstMappings.Columns.Add("Πεδίο αντιστοίχησης", 340, HorizontalAlignment.Left)

        ' Import needs at least one mapping, Map needs a column and a field, and Remove needs a
        ' selection. Each handler below enables its button once its condition holds.
        btnImport.Enabled = False
        btnMap.Enabled = False
        btnRemove.Enabled = False

        Exc = ""

        Try
            ClearDataset()

            ' Only members and friends set a query here. For the other purposes cmdTXT keeps
            ' whatever CommandText it already had before the Fill below.
            Select Case mPurpose
                Case Purposes.ImportMembers
                    cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,FieldLength,isRequired FROM MemberFields ORDER BY idOrder"

                Case Purposes.ImportFriends
                    cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,FieldLength,isRequired FROM FriendFields ORDER BY idOrder"
            End Select

            adGen.SelectCommand = cmdTXT

            Conn.Open()

            ' tblMemberFields is taken from the first table of dsGen, so that table must be the
            ' result of the query just set.
            adGen.Fill(dsGen)

            tblMemberFields = dsGen.Tables(0)

            cboFields.Items.Clear()
            ' A blank first item means nothing is chosen. cboFields_SelectedIndexChanged requires
            ' an index above 0 before mapping is allowed.
            cboFields.Items.Add(New cFieldItem(""))

            ' Members and friends share the same fixed fields, followed by the extra fields listed
            ' in tblMemberFields.
            If mPurpose = Purposes.ImportMembers Or mPurpose = Purposes.ImportFriends Then

                ' The third argument is the data type the validation routines test. INT values
                ' must be numeric, DAT values must be dates, and EMAIL values must pass
                ' CheckEmailAddress.
                cboFields.Items.Add(New cFieldItem("A/A", "idMember", "INT"))
                cboFields.Items.Add(New cFieldItem("Όνομα", "FirstName", "TXT"))
                cboFields.Items.Add(New cFieldItem("Επώνυμο", "LastName", "TXT"))
                cboFields.Items.Add(New cFieldItem("Όνομα πατέρα", "FatherName", "TXT"))
                cboFields.Items.Add(New cFieldItem("Όνομα μητέρας", "MotherName", "TXT"))
                cboFields.Items.Add(New cFieldItem("Ημερ. εγγραφής", "DateInsert", "DAT"))
                cboFields.Items.Add(New cFieldItem("Παρατηρήσεις", "Comments", "TXT"))
                ' When the field table has a Phone row, its Label replaces the default phone
                ' caption. The filter on the loop below then leaves that row out so it is not
                ' listed twice.
                If tblMemberFields.Select("FieldName='Phone'").Length = 1 Then
                    cboFields.Items.Add(New cFieldItem(tblMemberFields.Select("FieldName='Phone'")(0)("Label"), "Phone", "TXT"))
                Else
                    cboFields.Items.Add(New cFieldItem("Τηλέφωνο", "Phone", "TXT"))
                End If
                cboFields.Items.Add(New cFieldItem("Διεύθυνση", "Address", "TXT"))
                cboFields.Items.Add(New cFieldItem("Email", "Email", "EMAIL"))

                For Each dRow In tblMemberFields.Select("FieldName<>'Phone'")

                    ' A FieldName containing "BOL" anywhere is offered as a boolean field, and its
                    ' label is extended to tell the user that only TRUE or FALSE are accepted.
                    If CStr(dRow("FieldName")).IndexOf("BOL") = -1 Then

                        ' A FieldName starting with "INT", such as INT001, is offered as TXT so a
                        ' lookup text can be mapped. The import resolves that text to an id. A
                        ' name such as TXT005 falls to the cFieldItem(dRow) form.
                        If CStr(dRow("FieldName")).IndexOf("INT") = 0 Then
                            cboFields.Items.Add(New cFieldItem(CStr(dRow("Label")), CStr(dRow("FieldName")), "TXT"))
                        Else
                            cboFields.Items.Add(New cFieldItem(dRow))
                        End If

                    Else
                        cboFields.Items.Add(New cFieldItem(CStr(dRow("Label")) & " (Τιμές TRUE ή FALSE)", CStr(dRow("FieldName")), "BOL"))
                    End If
                Next

            ElseIf mPurpose = Purposes.ImportSuppliers Then
                ' Supplier fields are fixed. AFM and WEB values are checked with CheckAFM and
                ' CheckURL during supplier validation.
                cboFields.Items.Add(New cFieldItem("Επάγγελμα", "Category", "TXT"))
                cboFields.Items.Add(New cFieldItem("Νομική μορφή", "CompanyType", "TXT"))
                cboFields.Items.Add(New cFieldItem("Επωνυμία", "Title", "TXT"))
                cboFields.Items.Add(New cFieldItem("Α.Φ.Μ.", "AFM", "AFM"))
                cboFields.Items.Add(New cFieldItem("Δ.Ο.Υ.", "DOY", "TXT"))
                cboFields.Items.Add(New cFieldItem("Διεύθυνση", "Address", "TXT"))
                cboFields.Items.Add(New cFieldItem("Εκπρόσωπος", "Representative", "TXT"))
                cboFields.Items.Add(New cFieldItem("Τηλέφωνο", "Phone", "TXT"))
                cboFields.Items.Add(New cFieldItem("Fax", "Fax", "TXT"))
                cboFields.Items.Add(New cFieldItem("Κινητό", "Mobile", "TXT"))
                cboFields.Items.Add(New cFieldItem("Email", "Email", "EMAIL"))
                cboFields.Items.Add(New cFieldItem("Web Site", "WebSite", "WEB"))

            ElseIf mPurpose = Purposes.ImportAssets Then
                ' Asset fields are fixed. Descr carries the AFM type here, but the asset
                ' validation loop tests only INT and DAT types.
                cboFields.Items.Add(New cFieldItem("A/A", "idAsset", "INT"))
                cboFields.Items.Add(New cFieldItem("Ημερ. κτήσης", "DateAcquisition", "DAT"))
                cboFields.Items.Add(New cFieldItem("Κατάσταση", "AssetState", "TXT"))
                cboFields.Items.Add(New cFieldItem("Προέλευση", "AssetSource", "TXT"))
                cboFields.Items.Add(New cFieldItem("Σκοπός", "AssetCategory", "TXT"))
                cboFields.Items.Add(New cFieldItem("Περιγραφή", "Descr", "AFM"))
                cboFields.Items.Add(New cFieldItem("Παρατρήσεις", "Comments", "TXT"))

            End If

            cboFields.SelectedIndex = 0

        Catch ex As Exception
            ' Only the message is kept. The Finally block still closes Conn whether or not Open
            ' succeeded.
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds lstMappings from DataMapping.xsd for the current organization AFM, workbook file
    ''' name and purpose. It must run after BuildGrid, because items saved with IgnoreFirstRow take
    ''' their text from RegCols.
    ''' </summary>
    Private Sub LoadDataMapping()
        Dim xsdFileName As String = ""
        Dim strFileName As String = ""
        Dim rows() As DataRow = Nothing
        Dim mapItem As cMapItem = Nothing

        Exc = ""

        Try
            Dim dsMapping As New DataSet
            Dim tbl As New DataTable("mapping")

            ' The same file under AppDataPath is written by SaveBindingSchema. It is XML data with
            ' an inline schema, not only a schema.
            xsdFileName = Globals.clsSettings.AppDataPath & "\DataMapping.xsd"
            strFileName = Path.GetFileName(Me.mFileName)
            Dim r As DataRow = Nothing

            ' A missing file means no saved mappings, and the list stays empty.
            If File.Exists(xsdFileName) = True Then

                ' DTD processing is prohibited and no resolver is set, so the reader does not
                ' fetch external entities while loading the file.
                Using xmlReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(xsdFileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing})
                    ' XmlReadMode.Auto applies the inline schema written by SaveBindingSchema, so
                    ' IgnoreFirstRow and ColumnIndex come back as Boolean and Int32.
                    dsMapping.ReadXml(xmlReader, XmlReadMode.Auto)
                End Using

                tbl = dsMapping.Tables("mapping")

                If Me.mPurpose = Purposes.ImportMembers Then
                    ' Single quotes in the file name are doubled for the filter expression, so
                    ' O'Neil.xls is matched as 'O''Neil.xls'.
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='members'")
                ElseIf Me.mPurpose = Purposes.ImportFriends Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='friends'")
                ElseIf Me.mPurpose = Purposes.ImportSuppliers Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='suppliers'")
                ElseIf Me.mPurpose = Purposes.ImportAssets Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='assets'")
                End If

                For Each r In rows

                    ' Each saved row becomes a cMapItem with its stored field name, data type and
                    ' column index. The displayed Text is recomputed just below.
                    mapItem = New cMapItem("", CStr(r("FieldName")), CStr(r("Text")), CStr(r("DataType")), CInt(r("ColumnIndex")))

                    ' With headers on, the text is the first-row cell text. Otherwise it is an
                    ' ordinal: a ColumnIndex of 2 gives "3η", matching MapFields.
                    If CBool(r("IgnoreFirstRow")) = True Then
                        mapItem.Text = Me.RegCols(CInt(r("ColumnIndex")))
                    Else
                        mapItem.Text = r("ColumnIndex") + 1 & "η"
                    End If

                    Me.lstMappings.Items.Add(mapItem)

                Next

                ' The header setting is restored from the first matched row, and the checkbox is
                ' locked. Every item's text was built with that setting, and MapFields locks it
                ' the same way once a mapping exists.
                If rows.Length > 0 Then
                    btnImport.Enabled = True
                    btnRemove.Enabled = False

                    Me.chkFirstColIsHeaders.Checked = CBool(rows(0)("IgnoreFirstRow"))
                    Me.chkFirstColIsHeaders.Enabled = False
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Binds the "data" table to the grid, makes the columns read-only and not sortable, and
    ''' records each column's first-row text in RegCols.
    ''' </summary>
    Private Sub BuildGrid()
        Dim cCol As DataGridViewColumn = Nothing

        Exc = ""

        Try
            ' Binding the data source can raise CellEnter. The flag keeps that from selecting a
            ' column the user never clicked.
            Me.GridSelecting = True

            Me.RegCols = New List(Of String)

            Me.grdData.DataSource = Me.DS.Tables("data")

            ' RegCols gets one entry per grid column, in column order, but only when the sheet has
            ' rows. With no rows it stays empty and the controls that use it are disabled below.
            For Each cCol In Me.grdData.Columns
                Me.grdData.Columns(cCol.Name).SortMode = DataGridViewColumnSortMode.NotSortable
                Me.grdData.Columns(cCol.Name).ReadOnly = True

                If Me.grdData.Rows.Count > 0 Then

                    ' DBNull cells become "" so that RegCols indices stay aligned with the column
                    ' indices.
                    If Me.grdData.Rows(0).Cells(cCol.Name).Value IsNot DBNull.Value Then
                        Me.RegCols.Add(CStr(Me.grdData.Rows(0).Cells(cCol.Name).Value))
                    Else
                        Me.RegCols.Add("")
                    End If

                End If

            Next

            ' Clearing the selection leaves no column highlighted. SelGridColumnIndex stays -1
            ' until the user clicks a column.
            grdData.ClearSelection()
            ' With no sheet rows there is nothing to map, so the header option and the field list
            ' are disabled.
            chkFirstColIsHeaders.Enabled = grdData.Rows.Count > 0
            cboFields.Enabled = grdData.Rows.Count > 0

            Me.GridSelecting = False

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Opens the workbook through Jet OLE DB, finds the first worksheet and fills DS.Tables("data")
    ''' with all of its cells. Errors are logged and shown here and left in Exc.
    ''' </summary>
    Private Sub ReadExcelData(ByVal FileName As String)

        Exc = ""

        Try
            Me.DS = New DataSet
            Me.ExeclAdapter = New OleDbDataAdapter
            Me.ExcelCommand = New OleDbCommand
            Me.ExcelCommand.CommandType = CommandType.Text
            ' Excel 8.0 with HDR=No treats the first row as data, and IMEX=1 makes the provider
            ' read mixed-type columns as text. The header row is therefore handled by
            ' chkFirstColIsHeaders instead.
            Me.ExcelConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & FileName & ";Extended Properties=""Excel 8.0; HDR=No; IMEX=1""")

            Me.ExcelCommand.Connection = Me.ExcelConnection

            Me.ExeclAdapter.SelectCommand = Me.ExcelCommand

            Me.ExcelConnection.Open()

            ' The restriction array filters the schema query to objects of type TABLE, which
            ' include the worksheets.
            Me.TBLSchema = Me.ExcelConnection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

            If Me.TBLSchema.Rows.Count > 0 Then

                ' Only the first listed sheet is imported. Other sheets in the workbook are
                ' ignored.
                Me.TableName = CStr(Me.TBLSchema.Rows(0).Item("TABLE_NAME"))

                ' Jet addresses a worksheet as Name$, so "$" is added when the listed name lacks
                ' it.
                If Me.TableName.IndexOf("$") = -1 Then Me.TableName = Me.TableName & "$"

                Me.ExcelCommand.CommandText = "SELECT * FROM [" & Me.TableName & "]"
                Me.ExeclAdapter.Fill(Me.DS, "data")

            Else
                ' With no sheets, DS stays without a "data" table, and the Finally block still
                ' closes the connection.
                Exit Sub
            End If

        Catch ex As Exception
            Exc = ex.Message
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        Finally
            ' The connection may be Nothing if the failure came before it was created, and Close
            ' is called only when it is still open.
            If Me.ExcelConnection IsNot Nothing Then
                If Me.ExcelConnection.State = ConnectionState.Open Then Me.ExcelConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds the pair of the selected grid column and the selected field to lstMappings. A field
    ''' that is already mapped is ignored without a message, so each FieldName appears at most once,
    ''' which Fields.Add during import relies on.
    ''' </summary>
    Private Sub MapFields()
        Dim cFI As cFieldItem = Nothing
        Dim mapItem As cMapItem = Nothing

        Exc = ""

        Try
            cFI = CType(Me.cboFields.SelectedItem, cFieldItem)
            mapItem = New cMapItem("", cFI.FieldName, cFI.Text, cFI.DataType, SelGridColumnIndex)

            Dim mi As cMapItem = Nothing

            ' This is a duplicate check by target field only. The same grid column may still feed
            ' several fields.
            For Each mi In lstMappings.Items
                If mi.FieldName.Equals(mapItem.FieldName) Then Exit Sub
            Next

            ' With headers on, the item shows the column's first-row text. Otherwise it shows an
            ' ordinal, where SelGridColumnIndex 0 gives "1η".
            If chkFirstColIsHeaders.Checked = True Then
                mapItem.Text = RegCols(SelGridColumnIndex)
            Else
                mapItem.Text = SelGridColumnIndex + 1 & "η"
            End If

            lstMappings.Items.Add(mapItem)
            ' The header setting is locked once a mapping exists, because each item's text was
            ' built with it. RemoveMappings unlocks it when the list is empty again.
            chkFirstColIsHeaders.Enabled = False
            btnImport.Enabled = True
            btnRemove.Enabled = False

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected mappings and recomputes the buttons. Import stays enabled while any
    ''' mapping remains, and the header checkbox is enabled again only when the list is empty.
    ''' </summary>
    Private Sub RemoveMappings()
        Dim mi As cMapItem = Nothing

        Exc = ""

        Try
            For Each mi In lstMappings.SelectedItems
                lstMappings.Items.Remove(mi)
            Next

            btnRemove.Enabled = False
            btnImport.Enabled = (lstMappings.Items.Count > 0)
            chkFirstColIsHeaders.Enabled = (lstMappings.Items.Count = 0)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        End If
    End Sub

    ''' <summary>
    ''' Returns the trimmed, length-capped text of the cell mapped to FieldName in dRow, or "" when
    ''' the field is not mapped or the cell is DBNull. With MaxLength 0, the cap comes from
    ''' FieldLength in tblMemberFields. Example: FieldLength 20 turns a 25-character value into its
    ''' first 20 characters.
    ''' </summary>
    Private Function NullFieldString(ByVal FieldName As String, ByVal dRow As DataRow, Optional ByVal MaxLength As Integer = 0) As String
        Dim Ret As String = ""
        Dim l As Integer = 0

        If Fields(FieldName) IsNot Nothing Then
            If dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex) IsNot DBNull.Value Then

                Ret = Trim(CStr(dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex)))

                ' Callers pass MaxLength 0 only for TXT001 to TXT020, which reach cboFields
                ' through tblMemberFields rows, so a mapped one has a FieldLength row to read.
                If MaxLength = 0 Then

                    If tblMemberFields.Select("FieldName='" & FieldName & "'").Length = 1 Then
                        l = CInt(tblMemberFields.Select("FieldName='" & FieldName & "'")(0)("FieldLength"))
                    End If

                Else
                    l = MaxLength
                End If

                If Ret.Length > l Then
                    Ret = Ret.Substring(0, l)
                End If

            End If

        End If

        Return Ret
    End Function

    ''' <summary>
    ''' Returns 1 or 0 for a mapped cell whose text is TRUE or FALSE in any letter case, and 0 for
    ''' anything else, including unmapped fields and DBNull. The match uses the untrimmed text, so "
    ''' TRUE" gives 0.
    ''' </summary>
    Private Function NullFieldBoolean(ByVal FieldName As String, ByVal dRow As DataRow) As Byte
        Dim b As Byte = 0

        If Fields(FieldName) IsNot Nothing Then

            If dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex) IsNot DBNull.Value Then

                If UCase(CStr(dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex))).Equals("TRUE") Or _
                    UCase(CStr(dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex))).Equals("FALSE") Then
                    b = ToByte(CBool(Trim(CStr(dRow(DirectCast(Fields(FieldName), cMapItem).ColumnIndex)))))
                End If

            End If
        End If

        Return b
    End Function

    ''' <summary>
    ''' Replaces the saved mapping for this organization AFM, file name and purpose with the current
    ''' lstMappings, and keeps entries for other keys. If the file does not exist it is created with
    ''' the column layout LoadDataMapping expects.
    ''' </summary>
    Private Sub SaveBindingSchema()
        Dim mapItem As cMapItem = Nothing
        Dim xsdFileName As String = ""
        Dim strFileName As String = ""
        Dim rows() As DataRow = Nothing
        Dim dsMapping As DataSet = Nothing
        Dim tbl As DataTable = Nothing
        Dim dRow As DataRow = Nothing

        Exc = ""

        Try
            dsMapping = New DataSet
            tbl = New DataTable("mapping")

            xsdFileName = Globals.clsSettings.AppDataPath & "\DataMapping.xsd"
            strFileName = Path.GetFileName(Me.mFileName)

            ' An existing file keeps its table and column layout. Only the rows for the current
            ' key are dropped before the current list is appended.
            If File.Exists(xsdFileName) = True Then

                Using xmlReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(xsdFileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing})
                    dsMapping.ReadXml(xmlReader, XmlReadMode.Auto)
                End Using

                tbl = dsMapping.Tables("mapping")

                If Me.mPurpose = Purposes.ImportMembers Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='members'")
                ElseIf Me.mPurpose = Purposes.ImportFriends Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='friends'")
                ElseIf Me.mPurpose = Purposes.ImportSuppliers Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='suppliers'")
                ElseIf Me.mPurpose = Purposes.ImportAssets Then
                    rows = tbl.Select("AFM='" & Organization.AFM & "' AND FileName='" & strFileName.Replace("'", "''") & "' AND Purpose='assets'")
                End If

                ' The rows come from a Select array, not from tbl.Rows itself, so removing them
                ' does not affect this loop.
                For Each dRow In rows
                    tbl.Rows.Remove(dRow)
                Next

            Else

                ' New file: these columns and types must match what LoadDataMapping reads back,
                ' especially Boolean IgnoreFirstRow and Int32 ColumnIndex.
                tbl.Columns.Add("IgnoreFirstRow", Type.GetType("System.Boolean"))
                tbl.Columns.Add("FileName", Type.GetType("System.String"))
                tbl.Columns.Add("Purpose", Type.GetType("System.String"))
                tbl.Columns.Add("AFM", Type.GetType("System.String"))
                tbl.Columns.Add("Text", Type.GetType("System.String"))
                tbl.Columns.Add("FieldName", Type.GetType("System.String"))
                tbl.Columns.Add("Label", Type.GetType("System.String"))
                tbl.Columns.Add("DataType", Type.GetType("System.String"))
                tbl.Columns.Add("ColumnIndex", Type.GetType("System.Int32"))

                dsMapping.Tables.Add(tbl)

            End If

            ' An empty list writes no rows, so saving an empty list deletes the stored mapping for
            ' this key.
            For Each mapItem In lstMappings.Items

                dRow = tbl.NewRow()

                ' The current header setting is stored on every row. LoadDataMapping restores the
                ' setting from the first matched row.
                dRow("IgnoreFirstRow") = chkFirstColIsHeaders.Checked
                dRow("FileName") = strFileName

                If mPurpose = Purposes.ImportMembers Then
                    dRow("Purpose") = "members"
                ElseIf mPurpose = Purposes.ImportFriends Then
                    dRow("Purpose") = "friends"
                ElseIf mPurpose = Purposes.ImportSuppliers Then
                    dRow("Purpose") = "suppliers"
                ElseIf mPurpose = Purposes.ImportAssets Then
                    dRow("Purpose") = "assets"
                End If

                dRow("AFM") = Organization.AFM
                dRow("Text") = mapItem.Text
                dRow("FieldName") = mapItem.FieldName
                dRow("Label") = mapItem.Label
                dRow("DataType") = mapItem.DataType
                dRow("ColumnIndex") = mapItem.ColumnIndex

                tbl.Rows.Add(dRow)

            Next

            ' WriteSchema embeds the schema, so XmlReadMode.Auto can later rebuild the typed
            ' columns.
            dsMapping.WriteXml(xsdFileName, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        Else
            MsgBox("Η αποθήκευση του σχήματος αντιστοίχησης πεδίων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Runs the import for both members and friends. It checks that the required fields are mapped,
    ''' keeps the sheet rows whose INT, DAT and EMAIL cells are valid, asks for confirmation, and
    ''' then calls usp_ImportMember or usp_ImportFriend once per kept row on one open connection.
    ''' Member INT001 lookup texts are first resolved to ids.
    ''' </summary>
    Private Sub ValidateAndImportMembers()
        Dim mapItem As cMapItem = Nothing
        Dim drRequired As DataRow = Nothing
        Dim drExcel As DataRow = Nothing
        Dim idLK As DataRow = Nothing

        Dim hasAAField As Boolean = False
        Dim hasFirstNameField As Boolean = False
        Dim hasLastNameField As Boolean = False
        Dim hasDateInsertField As Boolean = False

        Dim bCheck As Boolean = True
        Dim hasEmptyRequired As Boolean = False
        Dim FieldsNotMappedMsg As String = ""
        Dim LKValue As String = ""
        Dim LKID As Integer = 0

        'Fields
        Dim prmAA As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        ' The parameters are built once and get new values for each row. Their NVarChar sizes
        ' match the MaxLength passed to NullFieldString below, for example 50 for FirstName and
        ' 100 for Comments.
        Dim prmLKID As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim prmLastName As New VistaDBParameter("@LastName", VistaDBType.NVarChar, 50, 1)
        Dim prmFirstName As New VistaDBParameter("@FirstName", VistaDBType.NVarChar, 50, 1)
        Dim prmFatherName As New VistaDBParameter("@FatherName", VistaDBType.NVarChar, 50, 1)
        Dim prmMotherName As New VistaDBParameter("@MotherName", VistaDBType.NVarChar, 50, 1)
        Dim prmComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)
        Dim prmDateInsert As New VistaDBParameter("@DateInsert", VistaDBType.DateTime)
        Dim prmPhone As New VistaDBParameter("@Phone", VistaDBType.NVarChar, 50, 1)
        Dim prmAddress As New VistaDBParameter("@Address", VistaDBType.NVarChar, 100, 1)
        Dim prmEmail As New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT001 As New VistaDBParameter("@TXT001", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT002 As New VistaDBParameter("@TXT002", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT003 As New VistaDBParameter("@TXT003", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT004 As New VistaDBParameter("@TXT004", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT005 As New VistaDBParameter("@TXT005", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT006 As New VistaDBParameter("@TXT006", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT007 As New VistaDBParameter("@TXT007", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT008 As New VistaDBParameter("@TXT008", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT009 As New VistaDBParameter("@TXT009", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT010 As New VistaDBParameter("@TXT010", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT011 As New VistaDBParameter("@TXT011", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT012 As New VistaDBParameter("@TXT012", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT013 As New VistaDBParameter("@TXT013", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT014 As New VistaDBParameter("@TXT014", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT015 As New VistaDBParameter("@TXT015", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT016 As New VistaDBParameter("@TXT016", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT017 As New VistaDBParameter("@TXT017", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT018 As New VistaDBParameter("@TXT018", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT019 As New VistaDBParameter("@TXT019", VistaDBType.NVarChar, 100, 1)
        Dim prmTXT020 As New VistaDBParameter("@TXT020", VistaDBType.NVarChar, 100, 1)
        ' The Bit parameters receive the 1 or 0 produced by NullFieldBoolean. Unmapped or
        ' non-TRUE/FALSE cells send 0.
        Dim prmBOL001 As New VistaDBParameter("@BOL001", VistaDBType.Bit, 1, 1)
        Dim prmBOL002 As New VistaDBParameter("@BOL002", VistaDBType.Bit, 1, 1)
        Dim prmBOL003 As New VistaDBParameter("@BOL003", VistaDBType.Bit, 1, 1)
        Dim prmBOL004 As New VistaDBParameter("@BOL004", VistaDBType.Bit, 1, 1)
        Dim prmBOL005 As New VistaDBParameter("@BOL005", VistaDBType.Bit, 1, 1)
        Dim prmBOL006 As New VistaDBParameter("@BOL006", VistaDBType.Bit, 1, 1)
        Dim prmBOL007 As New VistaDBParameter("@BOL007", VistaDBType.Bit, 1, 1)
        Dim prmBOL008 As New VistaDBParameter("@BOL008", VistaDBType.Bit, 1, 1)
        Dim prmBOL009 As New VistaDBParameter("@BOL009", VistaDBType.Bit, 1, 1)
        Dim prmBOL010 As New VistaDBParameter("@BOL010", VistaDBType.Bit, 1, 1)
        Dim prmINT001 As New VistaDBParameter("@INT001", VistaDBType.Int, 4, 1)
        Dim prmINT002 As New VistaDBParameter("@INT002", VistaDBType.Int, 4, 1)
        Dim prmINT003 As New VistaDBParameter("@INT003", VistaDBType.Int, 4, 1)
        Dim prmDAT001 As New VistaDBParameter("@DAT001", VistaDBType.DateTime)
        Dim prmDAT002 As New VistaDBParameter("@DAT002", VistaDBType.DateTime)
        Dim prmDAT003 As New VistaDBParameter("@DAT003", VistaDBType.DateTime)
        'END -- Fields

        Dim prmTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        ' These two parameters serve usp_CreateLookupItem, which runs only when an INT001 text has
        ' no matching id.
        Dim prmLKUse As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        ' Set when any row has an empty or invalid DateInsert. In that case the whole import is
        ' refused even if other rows are valid.
        Dim hasEmptyDate As Boolean = False

        Exc = ""

        Try
            DataRows = New List(Of DataRow)
            Fields = New Hashtable

            Dim cnt As Integer = 0
            Dim last As Integer = 0
            ' total is only the count shown to the user. With headers on, an 11-row sheet gives
            ' total 10 and the row loop runs from n = 1 to 10.
            Dim total As Integer = DS.Tables("data").Rows.Count

            If Me.chkFirstColIsHeaders.Checked = True Then
                cnt = 1
                total = DS.Tables("data").Rows.Count - 1
            End If

            ' idMember, FirstName, LastName and DateInsert are always required, whatever the field
            ' table says.
            For Each mapItem In lstMappings.Items

                If mapItem.FieldName.Equals("idMember") Then hasAAField = True
                If mapItem.FieldName.Equals("FirstName") Then hasFirstNameField = True
                If mapItem.FieldName.Equals("LastName") Then hasLastNameField = True
                If mapItem.FieldName.Equals("DateInsert") Then hasDateInsertField = True

            Next

            If Not hasAAField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Α/Α""." & vbCrLf
            If Not hasFirstNameField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Όνομα""." & vbCrLf
            If Not hasLastNameField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Επώνυμο""." & vbCrLf
            If Not hasDateInsertField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Ημερ. εγγραφής""." & vbCrLf

            ' Fields flagged isRequired=1 in the field table must also be mapped. Each missing one
            ' adds a line with its Label to the message.
            For Each drRequired In tblMemberFields.Select("isRequired=1")
                Dim isMapped As Boolean = False
                For Each mapItem In lstMappings.Items
                    If mapItem.FieldName.Equals(drRequired("FieldName").ToString()) Then isMapped = True
                Next
                If Not isMapped Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο """ & drRequired("Label").ToString() & """." & vbCrLf
            Next

            ' Any missing required mapping cancels the import before any row is checked.
            If FieldsNotMappedMsg.Length > 0 Then
                MsgBox("Η εισαγωγή δεδομένων ακυρώθηκε επειδή δεν έχει συμπεριληφθεί αντιστοίχηση" & vbCrLf & FieldsNotMappedMsg, MsgBoxStyle.Exclamation, MSGActCancel)
                Exit Sub
            End If

            ' Fields is keyed by FieldName. MapFields refuses duplicate field names, so each key
            ' is added once.
            For Each mapItem In lstMappings.Items
                Fields.Add(mapItem.FieldName, mapItem)
            Next

            ' Starting at cnt skips row 0 when it holds headers. Each remaining row is checked
            ' against every mapping.
            For n As Integer = cnt To DS.Tables("data").Rows.Count - 1
                bCheck = True
                drExcel = DS.Tables("data").Rows(n)

                For Each mapItem In lstMappings.Items

                    If mapItem.DataType = "INT" Then
                        ' IsNumeric is False for DBNull and for empty text, so a blank INT cell,
                        ' including idMember, rejects the row.
                        If Not IsNumeric(drExcel(mapItem.ColumnIndex)) Then bCheck = False

                    ElseIf mapItem.DataType = "DAT" Then
                        ' DateInsert is mandatory: a blank, DBNull or non-date value rejects the
                        ' row and also sets hasEmptyDate, which later stops the whole import.
                        If DirectCast(Fields("DateInsert"), cMapItem).FieldName.Equals("DateInsert") And mapItem.FieldName.Equals("DateInsert") Then
                            If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                                If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                    If Not IsDate(drExcel(mapItem.ColumnIndex)) Then
                                        bCheck = False
                                        hasEmptyDate = True
                                    End If
                                Else
                                    bCheck = False
                                    hasEmptyDate = True
                                End If
                            Else
                                hasEmptyDate = True
                                bCheck = False
                            End If
                        Else
                            ' Other DAT fields are optional: a blank cell passes, and only
                            ' non-empty text that IsDate rejects marks the row invalid.
                            If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                                If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                    If Not IsDate(drExcel(mapItem.ColumnIndex)) Then bCheck = False
                                End If
                            End If
                        End If

                    ElseIf mapItem.DataType = "EMAIL" Then
                        ' Email is optional, and non-empty values must pass CheckEmailAddress.
                        If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                            If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                If Not CheckEmailAddress(CStr(drExcel(mapItem.ColumnIndex))) Then bCheck = False
                            End If
                        End If
                    End If
                Next

                ' A row is kept only if every mapped check passed. Invalid rows are skipped
                ' without a message of their own, and the confirmation shows kept against total.
                If bCheck Then
                    Me.DataRows.Add(drExcel)
                End If
            Next

            If DataRows.Count > 0 Then

                ' A bad DateInsert anywhere blocks the import, even when some rows are valid. With
                ' no bad dates, the valid subset proceeds after confirmation.
                If hasEmptyDate Then
                    MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας, βρέθηκαν κενά στην ημερομηνία εγγραφής (υποχρεωτικό πεδίο).", MsgBoxStyle.Exclamation, "Αποτυχία εισαγωγής δεδομένων")
                    Exit Sub
                Else

                    If MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας βρέθηκαν " & DataRows.Count & " εγγραφές, από τις " & total & ",  στο αρχείο Excel που ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων." & vbCrLf _
             & vbCrLf _
             & "Για τις εγγραφές που θα βρεθεί ο Α/Α ήδη καταχωρημένος στο αρχείο δεδομένων, θα πραγματοποιηθεί ενημέρωση των στοιχείων." & vbCrLf _
             & "Για όσες εγγραφές δεν βρεθεί ο Α/Α στο αρχείο δεδομένων θα δημιουργηθούν νέες καταχωρήσεις." & vbCrLf _
             & vbCrLf _
             & "Θέλετε να πραγματοποιηθεί η εισαγωγή δεδομένων τώρα;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

            Else
                ' No valid rows means nothing is imported. The message depends on whether date
                ' problems were among the reasons.
                If hasEmptyDate Then
                    MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας, βρέθηκαν κενά στην ημερομηνία εγγραφής (υποχρεωτικό πεδίο), ενώ βρέθηκαν εγγραφές στο αρχείο Excel που δεν ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων.", MsgBoxStyle.Exclamation, "Αποτυχία εισαγωγής δεδομένων")
                Else
                    MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας, βρέθηκαν εγγραφές στο αρχείο Excel που δεν ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων.", MsgBoxStyle.Exclamation, "Αποτυχία εισαγωγής δεδομένων")
                End If

                Exit Sub
            End If

            ClearDataset()

            ' prmAA carries the logged-in user's id. Only the usp_ImportMember parameter list
            ' includes it.
            prmAA.Value = LoggedUser.IdUser
            Conn.Open()

            For Each drExcel In DataRows

                ' The id goes in as the raw cell value. The numeric check above ensured it is not
                ' blank.
                prmLKID.Value = drExcel(DirectCast(Fields("idMember"), cMapItem).ColumnIndex)
                prmFirstName.Value = NullFieldString("FirstName", drExcel, 50)
                prmLastName.Value = NullFieldString("LastName", drExcel, 50)
                ' CDate is safe to call here because validation kept only rows with a parsable
                ' DateInsert.
                prmDateInsert.Value = CDate(drExcel(DirectCast(Fields("DateInsert"), cMapItem).ColumnIndex))
                prmFatherName.Value = NullFieldString("FatherName", drExcel, 50)
                prmMotherName.Value = NullFieldString("MotherName", drExcel, 50)
                prmComments.Value = NullFieldString("Comments", drExcel, 100)
                prmPhone.Value = NullFieldString("Phone", drExcel, 50)
                prmAddress.Value = NullFieldString("Address", drExcel, 100)
                prmEmail.Value = NullFieldString("Email", drExcel, 100)
                prmTXT001.Value = NullFieldString("TXT001", drExcel)
                prmTXT002.Value = NullFieldString("TXT002", drExcel)
                prmTXT003.Value = NullFieldString("TXT003", drExcel)
                prmTXT004.Value = NullFieldString("TXT004", drExcel)
                prmTXT005.Value = NullFieldString("TXT005", drExcel)
                prmTXT006.Value = NullFieldString("TXT006", drExcel)
                prmTXT007.Value = NullFieldString("TXT007", drExcel)
                prmTXT008.Value = NullFieldString("TXT008", drExcel)
                prmTXT009.Value = NullFieldString("TXT009", drExcel)
                prmTXT010.Value = NullFieldString("TXT010", drExcel)
                prmTXT011.Value = NullFieldString("TXT011", drExcel)
                prmTXT012.Value = NullFieldString("TXT012", drExcel)
                prmTXT013.Value = NullFieldString("TXT013", drExcel)
                prmTXT014.Value = NullFieldString("TXT014", drExcel)
                prmTXT015.Value = NullFieldString("TXT015", drExcel)
                prmTXT016.Value = NullFieldString("TXT016", drExcel)
                prmTXT017.Value = NullFieldString("TXT017", drExcel)
                prmTXT018.Value = NullFieldString("TXT018", drExcel)
                prmTXT019.Value = NullFieldString("TXT019", drExcel)
                prmTXT020.Value = NullFieldString("TXT020", drExcel)
                prmBOL001.Value = NullFieldBoolean("BOL001", drExcel)
                prmBOL002.Value = NullFieldBoolean("BOL002", drExcel)
                prmBOL003.Value = NullFieldBoolean("BOL003", drExcel)
                prmBOL004.Value = NullFieldBoolean("BOL004", drExcel)
                prmBOL005.Value = NullFieldBoolean("BOL005", drExcel)
                prmBOL006.Value = NullFieldBoolean("BOL006", drExcel)
                prmBOL007.Value = NullFieldBoolean("BOL007", drExcel)
                prmBOL008.Value = NullFieldBoolean("BOL008", drExcel)
                prmBOL009.Value = NullFieldBoolean("BOL009", drExcel)
                prmBOL010.Value = NullFieldBoolean("BOL010", drExcel)

                ' cmdSP is shared: it is set up here for the lookup procedure, then cleared and
                ' set up again for the import procedure on each row.
                cmdSP.Parameters.Clear()
                cmdSP.Parameters.Add(prmLKUse)
                cmdSP.Parameters.Add(prmTitle)
                cmdSP.CommandText = "usp_CreateLookupItem"

                ' INT001 is read as text, up to 100 characters, and resolved to a lookup id. An
                ' unmapped or blank value sends 0.
                LKValue = NullFieldString("INT001", drExcel, 100)
                LKID = 0

                If LKValue.Length > 0 Then
                    LKValue = LKValue.Replace("'", "''")
                    ' The field table row for INT001 names the lookup table, its id column and its
                    ' value column. These names are joined directly into the SQL text.
                    idLK = tblMemberFields.Select("FieldName='INT001'")(0)

                    ' The lookup text has its single quotes doubled before being placed inside the
                    ' SQL literal, so O'Brien is queried as 'O''Brien'.
                    cmdTXT.CommandText = "SELECT " & idLK("IDField") & " FROM " & idLK("SourceTable") & " WHERE " & idLK("ValuesField") & " = '" & LKValue & "'"
                    ' When no row matches, ExecuteScalar returns Nothing, and CInt(Nothing) is 0,
                    ' which is the trigger for creating an item below.
                    LKID = CInt(cmdTXT.ExecuteScalar())

                    ' A missing value is created only when the lookup table is
                    ' LookupSupplierCategories. The procedure's scalar result becomes the id.
                    ' Other lookup tables leave 0.
                    If LKID = 0 And CStr(idLK("SourceTable")).Equals("LookupSupplierCategories") Then
                        prmLKUse.Value = 0
                        prmTitle.Value = LKValue
                        LKID = CInt(cmdSP.ExecuteScalar())
                    End If

                End If

                prmINT001.Value = LKID

                ' INT002 and INT003 are not read from the sheet and are always sent as 0.
                prmINT002.Value = 0
                prmINT003.Value = 0

                ' Each optional date goes in as DBNull when its field is unmapped or its cell is
                ' DBNull. Otherwise it goes in as a date, which validation already checked.
                If Not Fields("DAT001") Is Nothing Then
                    If drExcel(DirectCast(Fields("DAT001"), cMapItem).ColumnIndex) IsNot DBNull.Value Then
                        prmDAT001.Value = CDate(drExcel(DirectCast(Fields("DAT001"), cMapItem).ColumnIndex))
                    Else
                        prmDAT001.Value = DBNull.Value
                    End If
                Else
                    prmDAT001.Value = DBNull.Value
                End If

                If Not Fields("DAT002") Is Nothing Then
                    If drExcel(DirectCast(Fields("DAT002"), cMapItem).ColumnIndex) IsNot DBNull.Value Then
                        prmDAT002.Value = CDate(drExcel(DirectCast(Fields("DAT002"), cMapItem).ColumnIndex))
                    Else
                        prmDAT002.Value = DBNull.Value
                    End If
                Else
                    prmDAT002.Value = DBNull.Value
                End If

                If Not Fields("DAT003") Is Nothing Then
                    If drExcel(DirectCast(Fields("DAT003"), cMapItem).ColumnIndex) IsNot DBNull.Value Then
                        prmDAT003.Value = CDate(drExcel(DirectCast(Fields("DAT003"), cMapItem).ColumnIndex))
                    Else
                        prmDAT003.Value = DBNull.Value
                    End If
                Else
                    prmDAT003.Value = DBNull.Value
                End If

                cmdSP.Parameters.Clear()

                ' Members and friends receive the same parameter values. The friend procedure's
                ' list leaves out prmAA, the user id.
                Select Case mPurpose
                    Case Purposes.ImportMembers
                        cmdSP.CommandText = "usp_ImportMember"
                        cmdSP.Parameters.AddRange(New VistaDBParameter() {prmAA, prmLKID, prmFirstName, prmLastName, prmFatherName, prmMotherName, prmDateInsert, prmComments, _
                                                                    prmPhone, prmAddress, prmEmail, prmTXT001, prmTXT002, prmTXT003, prmTXT004, prmTXT005, prmTXT006, prmTXT007, prmTXT008, prmTXT009, prmTXT010, prmTXT011, _
                                                                    prmTXT012, prmTXT013, prmTXT014, prmTXT015, prmTXT016, prmTXT017, prmTXT018, prmTXT019, prmTXT020, prmINT001, prmINT002, prmINT003, prmDAT001, prmDAT002, prmDAT003, _
                                                                    prmBOL001, prmBOL002, prmBOL003, prmBOL004, prmBOL005, prmBOL006, prmBOL007, prmBOL008, prmBOL009, prmBOL010})

                    Case Purposes.ImportFriends
                        cmdSP.CommandText = "usp_ImportFriend"
                        cmdSP.Parameters.AddRange(New VistaDBParameter() {prmLKID, prmFirstName, prmLastName, prmFatherName, prmMotherName, prmDateInsert, prmComments, _
                                                                    prmPhone, prmAddress, prmEmail, prmTXT001, prmTXT002, prmTXT003, prmTXT004, prmTXT005, prmTXT006, prmTXT007, prmTXT008, prmTXT009, prmTXT010, prmTXT011, _
                                                                    prmTXT012, prmTXT013, prmTXT014, prmTXT015, prmTXT016, prmTXT017, prmTXT018, prmTXT019, prmTXT020, prmINT001, prmINT002, prmINT003, prmDAT001, prmDAT002, prmDAT003, _
                                                                    prmBOL001, prmBOL002, prmBOL003, prmBOL004, prmBOL005, prmBOL006, prmBOL007, prmBOL008, prmBOL009, prmBOL010})

                End Select

                ' Each row is a separate call. An exception stops the loop, and rows already sent
                ' are not rolled back here.
                cmdSP.ExecuteNonQuery()

            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed and the shared command's parameters are cleared even on
            ' failure, so the next use of cmdSP starts empty.
            If Conn.State = ConnectionState.Open Then Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        Else
            MsgBox("Η εισαγωγή δεδομένων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the member import for suppliers. It requires Title, Category and Address
    ''' mappings, checks EMAIL, AFM and WEB cells when they are not blank, and calls
    ''' usp_ImportSupplier for each kept row.
    ''' </summary>
    Private Sub ValidateAndImportSuppliers()
        Dim mapItem As cMapItem = Nothing
        Dim drRequired As DataRow = Nothing
        Dim drExcel As DataRow = Nothing

        Dim hasTitleField As Boolean = False
        Dim hasCategoryField As Boolean = False
        Dim hasAddressField As Boolean = False

        Dim bCheck As Boolean = True
        Dim hasEmptyRequired As Boolean = False
        Dim FieldsNotMappedMsg As String = ""

        'Fields
        Dim prmCategory As New VistaDBParameter("@Category", VistaDBType.NVarChar, 100, 1)
        Dim prmTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim prmAddress As New VistaDBParameter("@Address", VistaDBType.NVarChar, 150, 1)
        Dim prmAFM As New VistaDBParameter("@AFM", VistaDBType.Char, 9, 1)
        Dim prmDOY As New VistaDBParameter("@DOY", VistaDBType.NVarChar, 50, 1)
        Dim prmCompanyType As New VistaDBParameter("@CompanyType", VistaDBType.NVarChar, 50, 1)
        Dim prmRepresentative As New VistaDBParameter("@Representative", VistaDBType.NVarChar, 100, 1)
        Dim prmPhone As New VistaDBParameter("@Phone", VistaDBType.NVarChar, 50, 1)
        Dim prmFAX As New VistaDBParameter("@Fax", VistaDBType.NVarChar, 50, 1)
        Dim prmMobile As New VistaDBParameter("@Mobile", VistaDBType.NVarChar, 50, 1)
        Dim prmEmail As New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)
        Dim prmWebSite As New VistaDBParameter("@WebSite", VistaDBType.NVarChar, 100, 1)
        'END -- Fields

        Exc = ""

        Try
            DataRows = New List(Of DataRow)
            Fields = New Hashtable

            Dim cnt As Integer = 0
            Dim last As Integer = 0
            ' With headers on, total drops by one and row 0 is skipped, the same as in the member
            ' import.
            Dim total As Integer = DS.Tables("data").Rows.Count

            If Me.chkFirstColIsHeaders.Checked = True Then
                cnt = 1
                total = DS.Tables("data").Rows.Count - 1
            End If

            For Each mapItem In lstMappings.Items

                If mapItem.FieldName.Equals("Title") Then hasTitleField = True
                If mapItem.FieldName.Equals("Category") Then hasCategoryField = True
                If mapItem.FieldName.Equals("Address") Then hasAddressField = True

            Next

            If Not hasTitleField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Επωνυμία""." & vbCrLf
            If Not hasCategoryField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Επάγγελμα""." & vbCrLf
            If Not hasAddressField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Διεύθυνση""." & vbCrLf

            If FieldsNotMappedMsg.Length > 0 Then
                MsgBox("Η εισαγωγή δεδομένων ακυρώθηκε επειδή δεν έχει συμπεριληφθεί αντιστοίχηση" & vbCrLf & FieldsNotMappedMsg, MsgBoxStyle.Exclamation, MSGActCancel)
                Exit Sub
            End If

            For Each mapItem In lstMappings.Items
                Fields.Add(mapItem.FieldName, mapItem)
            Next

            For n As Integer = cnt To DS.Tables("data").Rows.Count - 1

                bCheck = True
                drExcel = DS.Tables("data").Rows(n)

                For Each mapItem In lstMappings.Items

                    ' Every supplier check is skipped for blank or DBNull cells. Only non-empty
                    ' values must pass CheckEmailAddress, CheckAFM or CheckURL.
                    If mapItem.DataType = "EMAIL" Then
                        If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                            If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                If Not CheckEmailAddress(CStr(drExcel(mapItem.ColumnIndex))) Then bCheck = False
                            End If
                        End If

                    ElseIf mapItem.DataType = "AFM" Then
                        If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                            If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                If Not CheckAFM(CStr(drExcel(mapItem.ColumnIndex))) Then bCheck = False
                            End If
                        End If

                    ElseIf mapItem.DataType = "WEB" Then
                        If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                            If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                If Not CheckURL(CStr(drExcel(mapItem.ColumnIndex))) Then bCheck = False
                            End If
                        End If
                    End If
                Next

                If bCheck Then
                    Me.DataRows.Add(drExcel)
                End If
            Next

            ' As with members, a valid subset is imported after confirmation, and no valid rows
            ' stops the import.
            If DataRows.Count > 0 Then
                If MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας βρέθηκαν " & DataRows.Count & " εγγραφές, από τις " & total & ",  στο αρχείο Excel που ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων." & vbCrLf _
         & vbCrLf _
         & "Για τις εγγραφές που θα βρεθεί ο Α.Φ.Μ. ήδη καταχωρημένος στο αρχείο δεδομένων, θα πραγματοποιηθεί ενημέρωση των στοιχείων." & vbCrLf _
         & "Για όσες εγγραφές δεν βρεθεί ο Α.Φ.Μ. στο αρχείο δεδομένων θα δημιουργηθούν νέες καταχωρήσεις." & vbCrLf _
         & vbCrLf _
         & "Θέλετε να πραγματοποιηθεί η εισαγωγή δεδομένων τώρα;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας, βρέθηκαν εγγραφές στο αρχείο Excel που δεν ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων.", MsgBoxStyle.Exclamation, "Αποτυχία εισαγωγής δεδομένων")
                Exit Sub
            End If

            ClearDataset()

            ' The parameters are attached once before the loop, and only their values change per
            ' row. The Finally block clears them afterwards.
            cmdSP.CommandText = "usp_ImportSupplier"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmCategory, prmTitle, prmAddress, prmAFM, prmDOY, prmCompanyType, prmRepresentative, prmPhone, prmFAX, prmMobile, prmEmail, prmWebSite})

            Conn.Open()

            For Each drExcel In DataRows

                prmCategory.Value = NullFieldString("Category", drExcel, 100)
                prmTitle.Value = NullFieldString("Title", drExcel, 100)
                prmAddress.Value = NullFieldString("Address", drExcel, 150)
                ' The AFM text is capped at 9 characters to fit the Char(9) parameter.
                prmAFM.Value = NullFieldString("AFM", drExcel, 9)
                prmDOY.Value = NullFieldString("DOY", drExcel, 50)
                prmCompanyType.Value = NullFieldString("CompanyType", drExcel, 50)
                prmRepresentative.Value = NullFieldString("Representative", drExcel, 100)
                prmPhone.Value = NullFieldString("Phone", drExcel, 50)
                prmFAX.Value = NullFieldString("Fax", drExcel, 50)
                prmMobile.Value = NullFieldString("Mobile", drExcel, 50)
                prmEmail.Value = NullFieldString("Email", drExcel, 100)
                prmWebSite.Value = NullFieldString("WebSite", drExcel, 100)

                cmdSP.ExecuteNonQuery()

            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        Else
            MsgBox("Η εισαγωγή δεδομένων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Same flow for assets. It requires six mapped fields, rejects rows with a non-numeric idAsset
    ''' or a missing or invalid DateAcquisition, checks other dates only when they are not blank,
    ''' and calls usp_ImportAsset for each kept row.
    ''' </summary>
    Private Sub ValidateAndImportAssets()
        Dim mapItem As cMapItem = Nothing
        Dim drRequired As DataRow = Nothing
        Dim drExcel As DataRow = Nothing
        Dim idLK As DataRow = Nothing

        Dim bCheck As Boolean = True
        Dim hadAAField As Boolean = False
        Dim hadDateAcquisitionField As Boolean = False
        Dim hasEmptyDateAcquisition As Boolean = False
        Dim hasEmptyRequired As Boolean = False
        Dim FieldsNotMappedMsg As String = ""
        Dim hasStateField As Boolean = False
        Dim hasSourceField As Boolean = False
        Dim hasCategoryField As Boolean = False
        Dim hasDescrField As Boolean = False

        Dim LKValue As String = ""
        Dim LKID As Integer = 0

        'Fields
        Dim prmAA As New VistaDBParameter("@idAsset", VistaDBType.Int, 4, 1)
        Dim prmAssetState As New VistaDBParameter("@AssetState", VistaDBType.NVarChar, 50, 1)
        Dim prmAssetSource As New VistaDBParameter("@AssetSource", VistaDBType.NVarChar, 50, 1)
        Dim prmAssetCategory As New VistaDBParameter("@AssetCategory", VistaDBType.NVarChar, 50, 1)
        Dim prmDateAcquisition As New VistaDBParameter("@DateAcquisition", VistaDBType.DateTime)
        Dim prmDescr As New VistaDBParameter("@Descr", VistaDBType.NVarChar, 400, 1)
        Dim prmComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)
        'END -- Fields

        Exc = ""

        Try
            DataRows = New List(Of DataRow)
            Fields = New Hashtable

            Dim cnt As Integer = 0
            Dim last As Integer = 0
            Dim total As Integer = DS.Tables("data").Rows.Count

            If Me.chkFirstColIsHeaders.Checked = True Then
                cnt = 1
                total = DS.Tables("data").Rows.Count - 1
            End If

            For Each mapItem In lstMappings.Items

                If mapItem.FieldName.Equals("idAsset") Then hadAAField = True
                If mapItem.FieldName.Equals("DateAcquisition") Then hadDateAcquisitionField = True

                If mapItem.FieldName.Equals("AssetState") Then hasStateField = True
                If mapItem.FieldName.Equals("AssetSource") Then hasSourceField = True
                If mapItem.FieldName.Equals("AssetCategory") Then hasCategoryField = True
                If mapItem.FieldName.Equals("Descr") Then hasDescrField = True

            Next

            ' Every one of these six fields must be mapped before any row is examined.
            If Not hadAAField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""A/A""." & vbCrLf
            If Not hadDateAcquisitionField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Ημερ. κτήσης""." & vbCrLf
            If Not hasStateField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Κατάσταση""." & vbCrLf
            If Not hasSourceField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Προέλευση""." & vbCrLf
            If Not hasCategoryField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Σκοπός""." & vbCrLf
            If Not hasDescrField Then FieldsNotMappedMsg = FieldsNotMappedMsg & "για το υποχρεωτικό πεδίο ""Περιγραφή""." & vbCrLf

            If FieldsNotMappedMsg.Length > 0 Then
                MsgBox("Η εισαγωγή δεδομένων ακυρώθηκε επειδή δεν έχει συμπεριληφθεί αντιστοίχηση" & vbCrLf & FieldsNotMappedMsg, MsgBoxStyle.Exclamation, MSGActCancel)
                Exit Sub
            End If

            For Each mapItem In lstMappings.Items
                Fields.Add(mapItem.FieldName, mapItem)
            Next

            For n As Integer = cnt To DS.Tables("data").Rows.Count - 1

                bCheck = True
                drExcel = DS.Tables("data").Rows(n)

                For Each mapItem In lstMappings.Items

                    If mapItem.DataType = "INT" Then
                        If Not IsNumeric(drExcel(mapItem.ColumnIndex)) Then bCheck = False

                    ElseIf mapItem.DataType = "DAT" Then
                        ' A blank or invalid DateAcquisition rejects the row. Unlike DateInsert in
                        ' the member import, it does not block the other rows.
                        If DirectCast(Fields("DateAcquisition"), cMapItem).FieldName.Equals("DateAcquisition") And mapItem.FieldName.Equals("DateAcquisition") Then
                            If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                                If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                    If Not IsDate(drExcel(mapItem.ColumnIndex)) Then
                                        bCheck = False
                                    End If
                                Else
                                    bCheck = False
                                End If
                            Else
                                bCheck = False
                            End If
                        Else
                            ' Other DAT mappings are optional and are checked only when the cell
                            ' is not blank.
                            If drExcel(mapItem.ColumnIndex) IsNot DBNull.Value Then
                                If CStr(drExcel(mapItem.ColumnIndex)).Length > 0 Then
                                    If Not IsDate(drExcel(mapItem.ColumnIndex)) Then bCheck = False
                                End If
                            End If
                        End If

                    End If
                Next

                If bCheck Then
                    Me.DataRows.Add(drExcel)
                End If
            Next

            ' A valid subset is imported after confirmation, and no valid rows stops the import
            ' with a message.
            If DataRows.Count > 0 Then
                If MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας βρέθηκαν " & DataRows.Count & " εγγραφές, από τις " & total & ",  στο αρχείο Excel που ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων." & vbCrLf _
         & vbCrLf _
         & "Για τις εγγραφές που θα βρεθεί ο A/A ήδη καταχωρημένος στο αρχείο δεδομένων, θα πραγματοποιηθεί ενημέρωση των στοιχείων." & vbCrLf _
         & "Για όσες εγγραφές δεν βρεθεί ο A/A στο αρχείο δεδομένων θα δημιουργηθούν νέες καταχωρήσεις." & vbCrLf _
         & vbCrLf _
         & "Θέλετε να πραγματοποιηθεί η εισαγωγή δεδομένων τώρα;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                MsgBox("Κατά τον έλεγχο εγκυρότητας και συμβατότητας, βρέθηκαν εγγραφές στο αρχείο Excel που δεν ικανοποιούν τις προδιαγραφές εισαγωγής δεδομένων.", MsgBoxStyle.Exclamation, "Αποτυχία εισαγωγής δεδομένων")
                Exit Sub
            End If

            ClearDataset()

            cmdSP.CommandText = "usp_ImportAsset"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmAA, prmAssetState, prmAssetSource, prmAssetCategory, prmDateAcquisition, prmDescr, prmComments})

            Conn.Open()

            For Each drExcel In DataRows

                ' The id is sent as the raw cell value, and the date is converted with CDate,
                ' which validation already checked.
                prmAA.Value = drExcel(DirectCast(Fields("idAsset"), cMapItem).ColumnIndex)
                prmAssetState.Value = NullFieldString("AssetState", drExcel, 50)
                prmAssetSource.Value = NullFieldString("AssetSource", drExcel, 50)
                prmAssetCategory.Value = NullFieldString("AssetCategory", drExcel, 50)
                prmDateAcquisition.Value = CDate(drExcel(DirectCast(Fields("DateAcquisition"), cMapItem).ColumnIndex))
                prmDescr.Value = NullFieldString("Descr", drExcel, 400)
                prmComments.Value = NullFieldString("Comments", drExcel, 100)

                cmdSP.ExecuteNonQuery()

            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ!")
        Else
            MsgBox("Η εισαγωγή δεδομένων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Records the chosen column and highlights all of its cells. GridSelecting is held True so the
    ''' selection changes do not call back into this method.
    ''' </summary>
    Private Sub SelectColumn(ByVal Index As Integer)
        SelGridColumnIndex = Index
        GridSelecting = True

        grdData.ClearSelection()

        Dim r As DataGridViewRow = Nothing

        ' Each cell in the column is selected so the whole column looks chosen, because the grid
        ' itself has no column selection mode set here.
        For Each r In grdData.Rows
            r.Cells(Index).Selected = True
        Next

        GridSelecting = False
    End Sub

    ''' <summary>
    ''' Entering any cell chooses that cell's whole column, unless the change comes from code.
    ''' </summary>
    Private Sub grdData_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdData.CellEnter
        If Not GridSelecting Then
            SelectColumn(e.ColumnIndex)
        End If
    End Sub

    Private Sub grdData_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdData.ColumnHeaderMouseClick
        If Not GridSelecting Then
            SelectColumn(e.ColumnIndex)
        End If
    End Sub

    Private Sub btnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMap.Click
        MapFields()
    End Sub

    Private Sub btnSaveSchema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSchema.Click
        SaveBindingSchema()
    End Sub

    ''' <summary>
    ''' Removal runs only when something is selected. The Delete key path in KeyUp calls
    ''' RemoveMappings without this check.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lstMappings.SelectedItems.Count > 0 Then
            RemoveMappings()
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, members and friends share ValidateAndImportMembers, which picks the
    ''' stored procedure from mPurpose.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If MsgBox("Έχετε επιλέξει την εισαγωγή δεδομένων από αρχείο Excel." & vbCrLf _
& "Πριν την εισαγωγή θα πραγματοποιηθεί έλεγχος εγκυρότητας και συμβατότητας των δεδομένων." & vbCrLf _
& "Θέλετε να προχωρήσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then

            If mPurpose = Purposes.ImportMembers Or mPurpose = Purposes.ImportFriends Then
                ValidateAndImportMembers()
            ElseIf mPurpose = Purposes.ImportSuppliers Then
                ValidateAndImportSuppliers()
            ElseIf mPurpose = Purposes.ImportAssets Then
                ValidateAndImportAssets()
            End If
        End If
    End Sub

    Private Sub lstMappings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMappings.KeyUp
        Dim mi As cMapItem = Nothing

        ' Ctrl+A selects every mapping, and Delete removes the selected ones.
        If e.Control AndAlso e.KeyCode = Keys.A Then
            For Each mi In lstMappings.Items
                mi.Selected = True
            Next
        ElseIf e.KeyCode = Keys.Delete Then
            RemoveMappings()
        End If

    End Sub

    Private Sub lstMappings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMappings.SelectedIndexChanged
        ' Remove is enabled only while at least one mapping is selected.
        btnRemove.Enabled = lstMappings.SelectedItems.Count > 0
    End Sub
    Private Sub cboFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        ' Map needs both a chosen grid column (index above -1) and a real field, because index 0
        ' is the blank item. It is recomputed only when the field choice changes.
        btnMap.Enabled = SelGridColumnIndex > -1 And cboFields.SelectedIndex > 0
    End Sub
End Class
