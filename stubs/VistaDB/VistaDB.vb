' Stand-in for VistaDB 4 (VistaDB.4.dll), written from the program's callers only: the provider classes,
' the DDA calls used for templates and the enums. A data file (.vdb4) is an SQLite database; the T-SQL
' the program sends is translated and run by Engine.vb through Mono.Data.Sqlite.

Namespace VistaDB

    ''' <summary>Column/parameter types (the numbering is the stand-in's own; 10 is Int, as the callers' CType(10, VistaDBType) means).</summary>
    Public Enum VistaDBType
        BigInt = 0
        Bit = 2
        [Char] = 3
        [DateTime] = 4
        [Decimal] = 5
        Float = 6
        Money = 9
        Int = 10
        NChar = 11
        NText = 12
        NVarChar = 13
        Real = 14
        SmallDateTime = 16
        SmallInt = 17
        SmallMoney = 18
        TinyInt = 21
        VarChar = 23
        [Date] = 31
        Currency = 40
        SmallDate = 41
    End Enum

    Public Enum VistaDBDatabaseOpenMode
        ExclusiveReadWrite = 0
    End Enum

End Namespace

Namespace VistaDB.Provider

    Public Class VistaDBConnection
        Implements IDisposable
        Private m_ConnStr As String = ""
        Friend Sqlite As SqliteConnection
        Friend Engine As SqlEngine

        Public Property ConnectionString() As String
            Get
                Return m_ConnStr
            End Get
            Set(ByVal value As String)
                m_ConnStr = value
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>The file named by Data Source='...' (Windows separators and letter case mended for SQLite).</summary>
        Friend ReadOnly Property FileName() As String
            Get
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = m_ConnStr
                Dim v As Object = Nothing
                If Not b.TryGetValue("Data Source", v) Then Throw New VistaDBException("No Data Source in the connection string.")
                Return SqlEngine.LocalPath(CStr(v))
            End Get
        End Property

        Public Sub Open()
            ' As VistaDB's, an already open connection is left as it is: the program opens its shared one in nested calls.
            If State = ConnectionState.Open Then Return
            Dim f As String = FileName
            If Not IO.File.Exists(f) Then Throw New VistaDBException("Database file not found: " & f)
            SqlEngine.Init()
            Sqlite = New SqliteConnection("Data Source=" & f & ";Version=3")
            Sqlite.Open()
            Engine = New SqlEngine(Sqlite)
        End Sub

        Public Sub Close()
            ' The program closes its shared connection from worker threads too: only one caller may
            ' close the SQLite handle, or it is freed twice.
            Dim Open As SqliteConnection = Threading.Interlocked.Exchange(Sqlite, Nothing)
            Engine = Nothing
            If Open IsNot Nothing Then Open.Close() : Open.Dispose()
        End Sub

        Public Function BeginTransaction() As VistaDBTransaction
            Return New VistaDBTransaction(Sqlite.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    ''' <summary>A transaction of SQLite's on the connection's handle; every command on that connection runs inside it.</summary>
    Public Class VistaDBTransaction
        Private ReadOnly m_Tran As SqliteTransaction

        Friend Sub New(ByVal Tran As SqliteTransaction)
            m_Tran = Tran
        End Sub

        Public Sub Commit()
            m_Tran.Commit()
        End Sub

        Public Sub Rollback()
            m_Tran.Rollback()
        End Sub
    End Class

    Public Class VistaDBCommand
        Implements IDisposable
        Private m_Params As New VistaDBParameterCollection()

        Public Property CommandText() As String = ""
        Public Property CommandType() As CommandType = CommandType.Text
        Public Property Connection() As VistaDBConnection
        Public Property Transaction() As VistaDBTransaction

        Public ReadOnly Property Parameters() As VistaDBParameterCollection
            Get
                Return m_Params
            End Get
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As VistaDBConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Function CreateParameter() As VistaDBParameter
            Return New VistaDBParameter()
        End Function

        ''' <summary>Runs the command; every SELECT that returns rows gives one table, in order.</summary>
        Friend Function Run(ByRef Affected As Integer) As List(Of DataTable)
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("The command needs an open connection.")
            Return Connection.Engine.Run(CommandText, CommandType, m_Params, Affected)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Dim n As Integer = 0
            Run(n)
            Return n
        End Function

        Public Function ExecuteScalar() As Object
            For Each t As DataTable In Run(0)
                If t.Rows.Count > 0 AndAlso t.Columns.Count > 0 Then Return t.Rows(0)(0)
                Return Nothing
            Next
            Return Nothing
        End Function

        Public Function ExecuteReader() As DbDataReader
            Return New DataTableReader(Run(0).ToArray())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class VistaDBParameter
        Public Property ParameterName() As String = ""
        Public Property VistaDBType() As VistaDBType = VistaDB.VistaDBType.NVarChar
        Public Property Size() As Integer
        Public Property SourceColumn() As String = ""
        Public Property Direction() As ParameterDirection = ParameterDirection.Input
        Public Property Value() As Object
        ''' <summary>True when a type was given (otherwise the value's own type counts).</summary>
        Friend TypeGiven As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As VistaDBType)
            Me.ParameterName = parameterName
            Me.VistaDBType = dbType
            TypeGiven = True
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As VistaDBType, ByVal size As Integer)
            Me.New(parameterName, dbType)
            Me.Size = size
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As VistaDBType, ByVal size As Integer, ByVal sourceColumn As String)
            Me.New(parameterName, dbType, size)
            Me.SourceColumn = sourceColumn
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
    End Class

    Public Class VistaDBParameterCollection
        Implements IEnumerable(Of VistaDBParameter)
        Private m_List As New List(Of VistaDBParameter)

        Default Public ReadOnly Property Item(ByVal parameterName As String) As VistaDBParameter
            Get
                Dim i As Integer = IndexOf(parameterName)
                If i < 0 Then Return Nothing ' callers test a name with Is Nothing (frmWFSendReceive)
                Return m_List(i)
            End Get
        End Property

        Public Function IndexOf(ByVal parameterName As String) As Integer
            Dim n As String = parameterName.TrimStart("@"c)
            Return m_List.FindIndex(Function(p) String.Equals(p.ParameterName.TrimStart("@"c), n, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function Add(ByVal value As VistaDBParameter) As VistaDBParameter
            m_List.Add(value)
            Return value
        End Function

        Public Sub AddRange(ByVal values As VistaDBParameter())
            m_List.AddRange(values)
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As VistaDBParameter
            Return Add(New VistaDBParameter(parameterName, value))
        End Function

        Public Sub Clear()
            m_List.Clear()
        End Sub

        Public Sub Remove(ByVal value As VistaDBParameter)
            m_List.Remove(value)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of VistaDBParameter) Implements IEnumerable(Of VistaDBParameter).GetEnumerator
            Return m_List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class VistaDBDataAdapter
        Implements IDisposable
        Public Property SelectCommand() As VistaDBCommand

        Public Sub New()
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ''' <summary>One DataTable per result set: srcTable, srcTable1, srcTable2 ... (rows merge into existing tables, as SqlDataAdapter does).</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim total As Integer = 0
            Dim results As List(Of DataTable) = SelectCommand.Run(0)
            For i As Integer = 0 To results.Count - 1
                Dim src As DataTable = results(i)
                Dim name As String = srcTable & If(i = 0, "", CStr(i))
                Dim dst As DataTable
                If dataSet.Tables.Contains(name) Then
                    dst = dataSet.Tables(name)
                Else
                    dst = dataSet.Tables.Add(name)
                End If
                For Each c As DataColumn In src.Columns
                    If Not dst.Columns.Contains(c.ColumnName) Then dst.Columns.Add(c.ColumnName, c.DataType)
                Next
                Dim map(dst.Columns.Count - 1) As Integer
                For j As Integer = 0 To map.Length - 1
                    map(j) = src.Columns.IndexOf(dst.Columns(j).ColumnName)
                Next
                dst.BeginLoadData()
                For Each r As DataRow In src.Rows
                    Dim vals(map.Length - 1) As Object
                    For j As Integer = 0 To map.Length - 1
                        vals(j) = If(map(j) < 0, Nothing, r(map(j)))
                    Next
                    dst.LoadDataRow(vals, True)
                Next
                dst.EndLoadData()
                total += src.Rows.Count
            Next
            Return total
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class VistaDBException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace

Namespace VistaDB.DDA

    Public Enum VistaDBXmlReadMode
        AutoDetect = 0
    End Enum

    Public Enum VistaDBXmlWriteMode
        ExportSchemaAndData = 0
    End Enum

    Public Interface IVistaDBDDA
        Function OpenDatabase(ByVal fileName As String, ByVal mode As VistaDBDatabaseOpenMode, ByVal password As String) As IVistaDBDatabase
    End Interface

    Public Interface IVistaDBDatabase
        Sub ImportXml(ByVal fileName As String, ByVal mode As VistaDBXmlReadMode, ByVal keepIdentity As Boolean)
        Sub ExportXml(ByVal fileName As String, ByVal mode As VistaDBXmlWriteMode)
        Function GetTableNames() As ArrayList
        Sub AddToXmlTransferList(ByVal tableName As String)
        Sub Close()
    End Interface

    Public Class VistaDBEngine
        Public Shared ReadOnly Property Connections() As VistaDBEngine
            Get
                Return New VistaDBEngine()
            End Get
        End Property

        Public Function OpenDDA() As IVistaDBDDA
            Return New DDA()
        End Function
    End Class

    Friend Class DDA
        Implements IVistaDBDDA
        ''' <summary>
        ''' The mode and password are not used here: the file is opened as a plain SQLite database
        ''' through an ordinary connection, whereas VistaDB's own DDA opens the file in the mode
        ''' asked for and with that password.
        ''' </summary>
        Public Function OpenDatabase(ByVal fileName As String, ByVal mode As VistaDBDatabaseOpenMode, ByVal password As String) As IVistaDBDatabase Implements IVistaDBDDA.OpenDatabase
            Return New DDADatabase(fileName)
        End Function
    End Class

    ''' <summary>A data file opened directly; XML transfer is a DataSet written with its inline schema, one DataTable per table.</summary>
    Friend Class DDADatabase
        Implements IVistaDBDatabase
        Private m_Conn As New Provider.VistaDBConnection()
        Private m_Transfer As New List(Of String)

        Public Sub New(ByVal fileName As String)
            m_Conn.ConnectionString = "Data Source='" & fileName & "'"
            m_Conn.Open()
        End Sub

        Public Function GetTableNames() As ArrayList Implements IVistaDBDatabase.GetTableNames
            Return New ArrayList(m_Conn.Engine.TableNames())
        End Function

        Public Sub AddToXmlTransferList(ByVal tableName As String) Implements IVistaDBDatabase.AddToXmlTransferList
            m_Transfer.Add(tableName)
        End Sub

        Public Sub ExportXml(ByVal fileName As String, ByVal mode As VistaDBXmlWriteMode) Implements IVistaDBDatabase.ExportXml
            m_Conn.Engine.ExportTables(m_Transfer).WriteXml(SqlEngine.LocalPath(fileName), XmlWriteMode.WriteSchema)
        End Sub

        ''' <summary>
        ''' The read mode and keepIdentity are not passed on; the whole DataSet read from the file
        ''' goes to the engine's ImportTables, whereas VistaDB's ImportXml uses keepIdentity to
        ''' decide whether identity values from the file are kept.
        ''' </summary>
        Public Sub ImportXml(ByVal fileName As String, ByVal mode As VistaDBXmlReadMode, ByVal keepIdentity As Boolean) Implements IVistaDBDatabase.ImportXml
            Dim ds As New DataSet()
            ds.ReadXml(SqlEngine.LocalPath(fileName), XmlReadMode.Auto)
            m_Conn.Engine.ImportTables(ds)
        End Sub

        Public Sub Close() Implements IVistaDBDatabase.Close
            m_Conn.Close()
        End Sub
    End Class

End Namespace
