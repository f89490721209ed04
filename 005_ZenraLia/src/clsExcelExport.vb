' Writes the rows of a DataTable into a sheet of an Excel workbook through the Jet OLE DB
' provider, using the visible columns of a DataGridView to choose the columns and their order. The
' constructor only stores its inputs. ExportToExcel checks that the file can be opened
' exclusively, opens one connection and command held in fields, then hands off to ExportMembers
' for member and friend lists or to ExportData with a fixed sheet title. Both workers build a
' column list in grid display order, drop a sheet of the same name, run CREATE TABLE, then run one
' INSERT per data row on the shared command. Any error text ends up in Exc, which ExportToExcel
' logs and turns into Failed.
Imports System.Data.OleDb

Public Class clsExcelExport

    ''' <summary>
    ''' Chooses the worker and sheet title in ExportToExcel; ListMembers and ListFriends both go to
    ''' ExportMembers, which tells them apart again.
    ''' </summary>
    Enum ExportTypes
        ListMembers
        ListFriends
        ListReceipts
        ListSuppliers
        ListIncomes
        ListOutcomes
        ListAPDs
        ListBills
        ListDeposits
        ListWithdraws
        ListTempIncomes
        ListTempOutcomes
        ListTempAssets
        ListAssets
        ListBooks
    End Enum

    ''' <summary>
    ''' FileInUse is returned when the exclusive open probe does not succeed; Failed is returned
    ''' when Exc holds a message after the export.
    ''' </summary>
    Enum ExportResults
        Success
        FileInUse
        Failed
    End Enum

    Private mExportType As ExportTypes
    Private mData As DataTable
    Private mExportFile As String
    Private mGridColumns As DataGridViewColumnCollection
    Private mCustomFields As DataTable
    ''' <summary>
    ''' ConnOLE and CMD are shared with ExportData and ExportMembers, which assume the connection is
    ''' already open and CMD is bound to it.
    ''' </summary>
    Private ConnOLE As OleDbConnection
    Private CMD As OleDbCommand
    Private FS As IO.FileStream


    ''' <summary>
    ''' GridColumns supplies visibility, DisplayIndex, header text, value types and the Name used to
    ''' read each DataTable value; CustomFields is read by ExportMembers through its FieldName and
    ''' Label columns.
    ''' </summary>
    Public Sub New(ByVal Data As DataTable, ByVal GridColumns As DataGridViewColumnCollection, ByVal CustomFields As DataTable, ByVal ExportFile As String, ByVal ExportType As ExportTypes)
        mData = Data
        mExportType = ExportType
        mExportFile = ExportFile
        mGridColumns = GridColumns
        mCustomFields = CustomFields
    End Sub

    Public Function ExportToExcel() As ExportResults
        Dim Result As ExportResults = ExportResults.Success

        ' Blocked starts True, so if the probe below throws, it stays True and the result becomes
        ' FileInUse.
        Dim Blocked As Boolean = True
        ' Exc is cleared so that a message left from an earlier call does not mark this export as
        ' failed.
        Exc = ""
        'elegxos gia to an einai anoikto to arxeio
        Try
            If IO.File.Exists(mExportFile) Then
                ' Opening with FileShare.None throws if another process holds the file open; the
                ' catch below then leaves Blocked set.
                FS = IO.File.Open(mExportFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                Blocked = False
                FS.Close()
            Else
                Blocked = False
            End If
        Catch ex As Exception
            Dim s As String = ex.Message
        End Try

        If Blocked = False Then 'Arxeio gia import
            'Eisagwgh se pinaka excel
            Try
                ConnOLE = New OleDbConnection
                CMD = New OleDbCommand
                ' HDR=Yes makes the first row of each sheet hold the column names, so the
                ' bracketed headers built by the workers become the header row; Excel 8.0 is the
                ' .xls workbook format.
                ConnOLE.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mExportFile & ";Mode=ReadWrite;Extended Properties=""Excel 8.0;HDR=Yes;"";"
                CMD.Connection = ConnOLE
                CMD.CommandType = CommandType.Text

                ConnOLE.Open()
                Select Case mExportType
                    Case ExportTypes.ListMembers, ExportTypes.ListFriends
                        ExportMembers()
                    Case ExportTypes.ListSuppliers
                        ExportData("Προμηθευτές")
                    Case ExportTypes.ListReceipts
                        ExportData("Αποδείξεις_Είσπραξης")
                    Case ExportTypes.ListIncomes
                        ExportData("Εντάλματα_Είσπραξης")
                    Case ExportTypes.ListOutcomes
                        ExportData("Εντάλματα_Πληρωμής")
                    Case ExportTypes.ListAPDs
                        ExportData("Αποδείξεις_Δαπανών")
                    Case ExportTypes.ListBills
                        ExportData("Παραστατικά")
                    Case ExportTypes.ListWithdraws
                        ExportData("Αναλήψεις")
                    Case ExportTypes.ListDeposits
                        ExportData("Καταθέσεις")
                    Case ExportTypes.ListTempIncomes
                        ExportData("Πρόχειρο_Ενταλμάτων_Είσπραξης")
                    Case ExportTypes.ListTempOutcomes
                        ExportData("Πρόχειρο_Ενταλμάτων_Πληρωμής")
                    Case ExportTypes.ListTempAssets
                        ExportData("Πρόχειρο_Παγίων")
                    Case ExportTypes.ListAssets
                        ExportData("Μητρώο_Παγίων")
                End Select

            Catch ex As Exception
                ' An exception from a worker stops the export at the failing statement; the
                ' message is logged below and the result becomes Failed.
                Exc = ex.Message
            Finally
                ConnOLE.Close()
            End Try
        Else
            Result = ExportResults.FileInUse
        End If

        ' On the FileInUse path Exc is still empty, so that result is kept.
        If Exc.Length > 0 Then
            LogError(New StackTrace, "clsExcelExport", Exc, "")
            Result = ExportResults.Failed
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Title is used as the sheet (table) name for CREATE, DROP and INSERT.
    ''' </summary>
    Private Sub ExportData(ByVal Title As String)
        Dim r As DataRow = Nothing
        Dim Col As DataGridViewColumn = Nothing
        Dim DColumn As DataColumn = Nothing

        'Pinakas gia to sxima tis excel
        Dim ColsSet As String = ""
        Dim ColsPure As String = ""
        Dim ColsVal As String = ""
        Dim ColIndex As Integer = 0

        Dim ColHeader As String = ""
        Dim Table As String = ""
        Dim SchemaTable As DataTable = Nothing
        ' Each of these characters is removed from header text before it is used as a column name.
        Dim InvChars As String = "`|#*?[].!$." 'Xaraktires pou den mporoun na mpoun sta onomata twn pediwn

        Dim SortedDT As DataTable = Nothing
        Dim SortedView As DataView = Nothing
        Dim RowViewer As DataRowView = Nothing

        'dimiourgia pinaka gia sort
        SortedDT = New DataTable
        SortedDT.Columns.Add("ColIndex", GetType(Int32))
        SortedDT.Columns.Add("DispIndex", GetType(Int32))
        For ColIndex = 0 To mGridColumns.Count - 1 'pernei kathe column tou datagrid 
            If mGridColumns.Item(ColIndex).Visible = True Then
                r = SortedDT.NewRow
                r.Item("ColIndex") = ColIndex
                r.Item("DispIndex") = mGridColumns.Item(ColIndex).DisplayIndex
                SortedDT.Rows.Add(r)
            End If
        Next
        SortedView = SortedDT.DefaultView
        SortedView.Sort = "DispIndex ASC"

        For Each RowViewer In SortedView
            Col = mGridColumns.Item(RowViewer("ColIndex"))  'xrhsh sortedview gia na paroume ta columns me ti seira poy mas endiaferei
            ColHeader = Col.HeaderText
            For i = 0 To InvChars.Length - 1 'Afairesh ton akyron xaraktiron sto header name
                ColHeader = ColHeader.Replace(InvChars.Substring(i, 1), "")
            Next
            ColHeader = Trim(ColHeader)
            ' The column type comes from the grid column's ValueType: Int32 and Int64 map to
            ' number, Decimal to currency, and any other type to text.
            If Col.ValueType Is GetType(Int32) Then
                ColsSet &= "[" & ColHeader & "] number,"
            ElseIf Col.ValueType Is GetType(Int64) Then
                ColsSet &= "[" & ColHeader & "] number,"
            ElseIf Col.ValueType Is GetType(Decimal) Then
                ColsSet &= "[" & ColHeader & "] currency,"
            Else
                ColsSet &= "[" & ColHeader & "] text,"
            End If
            ' ColsPure holds the same names without types and is used for the INSERT column list.
            ColsPure &= "[" & ColHeader & "],"
        Next

        ColsSet = Trim(ColsSet)
        ' Removes the trailing comma. With no visible columns, LastIndexOf returns -1 and
        ' Substring throws, which ExportToExcel reports as Failed.
        ColsSet = ColsSet.Substring(0, ColsSet.LastIndexOf(","))
        ColsPure = Trim(ColsPure)
        ColsPure = ColsPure.Substring(0, ColsPure.LastIndexOf(","))
        ColsPure = ColsPure.Replace(".", " ")
        ColsSet = ColsSet.Replace(".", " ")
        ColsPure = ColsPure.Replace("|", " ")
        ColsSet = ColsSet.Replace("|", " ")
        ColsSet = " (" & ColsSet & ")"
        ColsPure = " (" & ColsPure & ")"

        Table = Title
        ' The "TABLE" restriction lists the workbook's worksheet tables. An existing sheet with
        ' this name is dropped so that CREATE TABLE does not fail on a duplicate name.
        SchemaTable = ConnOLE.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        If SchemaTable.Select("TABLE_NAME='" & Table & "'").Length = 1 Then
            CMD.CommandText = "DROP TABLE [" & Table & "]"
            CMD.ExecuteNonQuery()
        End If

        CMD.CommandText = "CREATE TABLE [" & Table & "] " & ColsSet
        CMD.ExecuteNonQuery()

        'periexomena tou pinaka
        For Each r In mData.Rows
            ColsVal = ""
            For Each RowViewer In SortedView
                Col = mGridColumns.Item(RowViewer("ColIndex"))  'xrhsh sortedview gia na paroume ta columns me ti seira poy mas endiaferei
                ' The value is read by the grid column's Name, so each visible grid column's Name
                ' must also be a column of mData.
                If r(Col.Name) IsNot System.DBNull.Value Then 'elegxos an exei timi i sto exei kena
                    ' IsDate is true for date values and also for strings that parse as dates;
                    ' both are written as quoted text in FormatDateSimple.
                    If IsDate(r(Col.Name)) Then 'Ean einai imerominia tous dinou to format pou thes stin texnologia
                        ColsVal &= "'" & CDate(r(Col.Name)).ToString(FormatDateSimple) & "',"

                    Else 'sto text afairyei '  gia na min mas vgaloume lathos

                        ' Single quotes are doubled to stay inside the SQL literal; for example,
                        ' O'Neil becomes 'O''Neil'.
                        ColsVal &= "'" & r(Col.Name).ToString.Replace("'", "''") & "',"
                    End If
                Else
                    ' A DBNull value is written as NULL in number and currency columns and as an
                    ' empty string otherwise. Every other value is quoted, numbers included.
                    If Col.ValueType Is GetType(Int32) OrElse Col.ValueType Is GetType(Int64) OrElse Col.ValueType Is GetType(Decimal) Then
                        ColsVal &= "NULL,"
                    Else
                        ColsVal &= "'',"
                    End If
                End If
            Next

            ' Removes the trailing comma from the value list before it is wrapped in VALUES (...).
            ColsVal = Trim(ColsVal)
            ColsVal = ColsVal.Substring(0, ColsVal.LastIndexOf(","))

            CMD.CommandText = "INSERT INTO [" & Table & "] " & ColsPure & " VALUES (" & ColsVal & ")"
            CMD.ExecuteNonQuery()
        Next

    End Sub

    ''' <summary>
    ''' Works like ExportData, but headers come from captions set here on mData or from CustomFields
    ''' labels. Only Int32 maps to number, custom fields are nvarchar(255), and a photo path column
    ''' is added last.
    ''' </summary>
    Private Sub ExportMembers()
        Dim r As DataRow = Nothing 'row tou datasource
        Dim DColumn As DataColumn = Nothing
        Dim FullPhoto As String = ""

        'Pinakas gia to sxima tis excel
        Dim ColsSet As String = ""
        Dim ColsPure As String = ""
        Dim ColsVal As String = ""
        Dim ColIndex As Integer = 0

        Dim ColHeader As String = ""
        Dim Table As String = ""
        Dim SchemaTable As DataTable = Nothing
        Dim InvChars As String = "`|#*?[].!$." 'Xaraktires pou den mporoun na mpoun sta onomata twn pediwn

        Dim SortedDT As DataTable = Nothing
        Dim SortedView As DataView = Nothing
        Dim RowViewer As DataRowView = Nothing

        'dimiourgia pinaka gia sort
        SortedDT = New DataTable
        SortedDT.Columns.Add("ColIndex", GetType(Int32))
        SortedDT.Columns.Add("DispIndex", GetType(Int32))

        'Prwto pedio
        mData.Columns("idMember").Caption = "A/A"
        mData.Columns("isActive").Caption = "Ενεργό"
        'Akoloutha ta yparxonta pedia
        mData.Columns("FirstName").Caption = "Όνομα"
        mData.Columns("LastName").Caption = "Επώνυμο"
        mData.Columns("FatherName").Caption = "Όνομα πατέρα"
        mData.Columns("MotherName").Caption = "Όνομα μητέρας"
        mData.Columns("DateInsert").Caption = "Ημερ. εγγραφής"
        mData.Columns("Comments").Caption = "Παρατηρήσεις"

        mData.Columns("Address").Caption = "Διεύθυνση"
        mData.Columns("Email").Caption = "Email"
        mData.Columns("Phone").Caption = "Τηλέφωνο"
        ' isHonMember is captioned only for the member list.
        If mExportType = ExportTypes.ListMembers Then
            mData.Columns("isHonMember").Caption = "Επίτιμο μέλος"
        End If

        For ColIndex = 0 To mGridColumns.Count - 1 'pernei kathe column tou datagrid 
            If mGridColumns.Item(ColIndex).Visible = True Then
                r = SortedDT.NewRow
                r.Item("ColIndex") = ColIndex
                r.Item("DispIndex") = mGridColumns.Item(ColIndex).DisplayIndex
                SortedDT.Rows.Add(r)
            End If
        Next

        SortedView = SortedDT.DefaultView
        SortedView.Sort = "DispIndex ASC"

        For Each RowViewer In SortedView
            'Elegxos an einai pedio custom field
            If mCustomFields.Select("FieldName='" & mGridColumns.Item(RowViewer("ColIndex")).Name & "'").Length = 0 Then 'Εaν δεν υπάρχει custom field
                ColHeader = mData.Columns.Item(mGridColumns.Item(RowViewer("ColIndex")).Name).Caption

                For i = 0 To InvChars.Length - 1 'Afairesh ton akyron xaraktiron sto header name
                    ColHeader = ColHeader.Replace(InvChars.Substring(i, 1), "")
                Next
                ColHeader = Trim(ColHeader)

                If mData.Columns.Item(mGridColumns.Item(RowViewer("ColIndex")).Name).DataType Is GetType(Int32) Then
                    ColsSet &= "[" & ColHeader & "] number,"
                Else
                    ColsSet &= "[" & ColHeader & "] text,"
                End If

                ColsPure &= "[" & ColHeader & "],"
            Else
                ' A custom field takes its header from the Label of the first matching
                ' CustomFields row.
                ColHeader = mCustomFields.Select("FieldName='" & mGridColumns.Item(RowViewer("ColIndex")).Name & "'")(0).Item("Label")

                For i = 0 To InvChars.Length - 1 'Afairesh ton akyron xaraktiron sto header name
                    ColHeader = ColHeader.Replace(InvChars.Substring(i, 1), "")
                Next
                ColHeader = Trim(ColHeader)

                ColsSet &= "[" & ColHeader & "] nvarchar(255),"
                ColsPure &= "[" & ColHeader & "],"
            End If
        Next

        ' The photo column is always placed last, matching the value that is appended after the
        ' inner loop below.
        ColsSet &= "[Φωτογραφία] nvarchar(255),"
        ColsPure &= "[Φωτογραφία],"

        ColsSet = Trim(ColsSet)
        ColsSet = ColsSet.Substring(0, ColsSet.LastIndexOf(","))
        ColsPure = Trim(ColsPure)
        ColsPure = ColsPure.Substring(0, ColsPure.LastIndexOf(","))
        ColsPure = ColsPure.Replace(".", " ")
        ColsSet = ColsSet.Replace(".", " ")
        ColsPure = ColsPure.Replace("|", " ")
        ColsSet = ColsSet.Replace("|", " ")
        ColsSet = " (" & ColsSet & ")"
        ColsPure = " (" & ColsPure & ")"

        'Dimiourgia pinaka Tabeliwn!
        If mExportType = ExportTypes.ListMembers Then Table = "Μητρώο_Μελών" Else Table = "Κατάλογος_Φίλων"
        SchemaTable = ConnOLE.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        If SchemaTable.Select("TABLE_NAME='" & Table & "'").Length = 1 Then
            CMD.CommandText = "DROP TABLE [" & Table & "]"
            CMD.ExecuteNonQuery()
        End If

        CMD.CommandText = "CREATE TABLE [" & Table & "] " & ColsSet
        CMD.ExecuteNonQuery()

        'periexomena tou pinaka
        For Each r In mData.Rows 'Geniko loop - grammes DataSource
            ColsVal = ""
            For Each RowViewer In SortedView 'Esoteriko Loop - grammes DataView
                If r(mGridColumns.Item(RowViewer("ColIndex")).Name) IsNot System.DBNull.Value Then 'elegxos an exei timi i sto exei kena

                    'Gia ta custom fields, psaxnei me vasi to onoma tou column tou data grid
                    If IsDate(r(mGridColumns.Item(RowViewer("ColIndex")).Name)) Then 'Ean einai imerominia tous dinou to format pou thes stin texnologia
                        ColsVal &= "'" & CDate(r(mGridColumns.Item(RowViewer("ColIndex")).Name)).ToString(FormatDateSimple) & "',"
                    Else 'sto text afairyei '  gia na min mas vgaloume lathos
                        ColsVal &= "'" & r.Item(mGridColumns.Item(RowViewer("ColIndex")).Name).ToString.Replace("'", "''") & "',"
                    End If
                Else
                    ' Unlike ExportData, a DBNull value is always written as an empty string here,
                    ' whatever the column type.
                    ColsVal &= "'',"
                End If
            Next
            'Syndesh ths Fwtografias!
            If mExportType = ExportTypes.ListMembers Then
                ' The photo path is ClientPhotosPath plus a type prefix and idMember; for example,
                ' member 42 gives ClientPhotosPath\mem_42.jpg, and a friend gives frn_42.jpg.
                FullPhoto = ClientPhotosPath & "\" & "mem_" & r.Item("idMember") & ".jpg"
            ElseIf mExportType = ExportTypes.ListFriends Then
                FullPhoto = ClientPhotosPath & "\" & "frn_" & r.Item("idMember") & ".jpg"
            End If
            ' The path is written only if the file exists; otherwise an empty string is added, so
            ' the value count still matches the column count.
            If IO.File.Exists(FullPhoto) Then
                ColsVal &= "'" & FullPhoto.ToString.Replace("'", "''") & "',"
            Else
                ColsVal &= "'',"
            End If

            ColsVal = Trim(ColsVal)
            ColsVal = ColsVal.Substring(0, ColsVal.LastIndexOf(","))
            CMD.CommandText = "INSERT INTO [" & Table & "] " & ColsPure & " VALUES (" & ColsVal & ")"
            CMD.ExecuteNonQuery()
        Next

    End Sub

End Class
