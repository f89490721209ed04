' Saves and restores the display order of a DataGridView's columns in one XML file shared by all
' grids, keyed by organization AFM, a short purpose code and a category. SaveColumnOrder reads the
' whole file, drops only the rows for this key, appends one row per current column with its
' DisplayIndex and writes everything back with its schema, so orders stored for other grids and
' organizations survive. LoadColumnOrder reads the same file and returns the matching rows as a
' view sorted by INDX. Both methods upgrade a file lacking the ctg column by adding it with -1 on
' every existing row.
Imports System.Windows.Forms

Public Class clsGridColumnOrder
    Public Enum OrderPurposes
        Members
        Friends
        Outcomes
        Incomes
        Receipts
        Suppliers
        DPAs
        Bills
        Deposits
        Withdraws
        CancelledOutcomes
        CancelledIncomes
        CancelledReceipts
        Assets
        Books
        LaborOutcomes

    End Enum
    Private DSColumns As DataSet
    Private tblColumns As DataTable
    Private DVColumns As DataView
    Private mOrderPurpose As OrderPurposes
    Private Datafile As String
    Private mGridColumns As DataGridViewColumnCollection
    Private mCategory As Integer
    ''' <summary>
    ''' Indexed by the OrderPurposes value, so the entries must stay in the same order as the enum;
    ''' for example OrderPurposes.Bills is 7 and maps to "bills". A new enum member without an entry
    ''' here throws IndexOutOfRangeException when saving or loading.
    ''' </summary>
    Private Purposes() As String = New String() {"mem", "frnd", "outc", "inc", "rcpt", "sup", "dpas", "bills", "deps", "wthd", "canout", "canin", "canrcpt", "asst", "books", "lbouts"}
    ''' <summary>
    ''' Category defaults to -1, the same value given to rows from files written before ctg existed,
    ''' so grids without a category keep matching those older rows.
    ''' </summary>
    Public Sub New(ByVal GridColumns As DataGridViewColumnCollection, ByVal OrderPurpose As OrderPurposes, Optional ByVal Category As Integer = -1)
        mOrderPurpose = OrderPurpose
        mGridColumns = GridColumns
        mCategory = Category
        ' The file path is fixed when the object is built; a later change to TempPath affects only
        ' instances created afterward.
        Datafile = Globals.clsSettings.TempPath & "\ColumnsOrder.xsd"
    End Sub
    Public Sub SaveColumnOrder()
        Dim row As DataRow = Nothing
        Dim rows() As DataRow = Nothing
        Exc = ""
        Try
            DSColumns = New DataSet
            tblColumns = New DataTable("order")
            If System.IO.File.Exists(Datafile) Then
                DSColumns.ReadXml(Datafile, XmlReadMode.Auto)
                tblColumns = DSColumns.Tables("order")
                ' Older files have no ctg column; adding it with -1 lets the category filter below
                ' match their rows.
                If tblColumns.Columns("ctg") Is Nothing Then
                    tblColumns.Columns.Add("ctg", System.Type.GetType("System.Int32"))
                    For Each row In tblColumns.Rows
                        row("ctg") = -1
                    Next
                End If
                ' Removing the previous rows for this key before adding new ones prevents
                ' duplicates, so a save fully replaces the stored order for this grid.
                rows = tblColumns.Select("AFM='" & Organization.AFM & "' AND Purpose='" & Purposes(mOrderPurpose) & "' AND ctg=" & mCategory)
                For Each row In rows
                    tblColumns.Rows.Remove(row)
                Next

            Else
                tblColumns.Columns.Add("Purpose", System.Type.GetType("System.String"))
                tblColumns.Columns.Add("AFM", System.Type.GetType("System.String"))
                tblColumns.Columns.Add("FieldName", System.Type.GetType("System.String"))
                tblColumns.Columns.Add("INDX", System.Type.GetType("System.Int32"))
                tblColumns.Columns.Add("ctg", System.Type.GetType("System.Int32"))
                DSColumns.Tables.Add(tblColumns)
            End If
            For Each column As DataGridViewColumn In mGridColumns
                row = tblColumns.NewRow
                row("Purpose") = Purposes(mOrderPurpose)
                row("AFM") = Organization.AFM
                row("FieldName") = column.Name
                ' DisplayIndex is the on-screen position, not the position in the collection, so
                ' what gets stored is the order the user sees.
                row("INDX") = column.DisplayIndex
                row("ctg") = mCategory
                tblColumns.Rows.Add(row)
            Next
            DSColumns.WriteXml(Datafile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' Failures are not rethrown: they are logged and shown to the user, and the method returns
        ' normally.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, "clsGridColumnOrder", Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If
    End Sub
    Public Function LoadColumnOrder() As DataView
        Dim row As DataRow = Nothing
        Dim rows() As DataRow = Nothing
        Dim newrow As DataRow = Nothing
        Dim tblOrderedColumns As DataTable = Nothing
        newrow = Nothing
        Exc = ""
        Try
            DSColumns = New DataSet
            If System.IO.File.Exists(Datafile) Then
                DSColumns.ReadXml(Datafile, XmlReadMode.Auto)
                tblColumns = DSColumns.Tables("order")
                If tblColumns.Columns("ctg") Is Nothing Then
                    tblColumns.Columns.Add("ctg", System.Type.GetType("System.Int32"))
                    For Each row In tblColumns.Rows
                        row("ctg") = -1
                    Next
                    ' The upgraded table is written back and the file reread, so the ctg column is
                    ' persisted once and later reads find it already present.
                    DSColumns.WriteXml(Datafile, XmlWriteMode.WriteSchema)
                    DSColumns = New DataSet
                    DSColumns.ReadXml(Datafile, XmlReadMode.Auto)
                    tblColumns = DSColumns.Tables("order")
                End If
                ' Matching rows are copied into a fresh table whose INDX is declared Int32, so the
                ' sort orders positions numerically, e.g. 10 after 9.
                tblOrderedColumns = New DataTable("order")
                tblOrderedColumns.Columns.Add("Purpose", System.Type.GetType("System.String"))
                tblOrderedColumns.Columns.Add("AFM", System.Type.GetType("System.String"))
                tblOrderedColumns.Columns.Add("FieldName", System.Type.GetType("System.String"))
                tblOrderedColumns.Columns.Add("INDX", System.Type.GetType("System.Int32"))
                tblOrderedColumns.Columns.Add("ctg", System.Type.GetType("System.Int32"))
                rows = tblColumns.Select("AFM='" & Organization.AFM & "' AND Purpose='" & Purposes(mOrderPurpose) & "' AND ctg=" & mCategory)
                If rows.Length > 0 Then
                    For Each row In rows
                        newrow = tblOrderedColumns.NewRow
                        newrow("Purpose") = row("Purpose")
                        newrow("AFM") = row("AFM")
                        newrow("FieldName") = row("FieldName")
                        newrow("INDX") = row("INDX")
                        newrow("ctg") = row("ctg")
                        tblOrderedColumns.Rows.Add(newrow)
                    Next
                    DVColumns = tblOrderedColumns.DefaultView
                    DVColumns.Sort = "INDX ASC"
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, "clsGridColumnOrder", Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If
        ' DVColumns is set only when matching rows exist, so it is Nothing when the file is
        ' missing, nothing matches or reading failed, unless an earlier call on this instance
        ' already set it.
        Return DVColumns
    End Function


End Class
