' Part of the stand-ins for the vendor's web services: where they keep what they receive. Each
' service keeps a DataSet as XML in the folder ZENRALIA_SERVICES_DATA (default: data beside the host).

Public Module Store
    Private ReadOnly Lock As New Object

    Public Function Folder() As String
        Dim Result As String = If(Environment.GetEnvironmentVariable("ZENRALIA_SERVICES_DATA"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Directory.CreateDirectory(Result)
        Return Result
    End Function

    ''' <summary>Loads the named store, lets Work change it and saves it again, one caller at a time.</summary>
    Public Function Change(Of T)(ByVal Name As String, ByVal Work As Func(Of DataSet, T)) As T
        SyncLock Lock
            Dim File As String = Path.Combine(Folder(), Name & ".xml")
            Dim DS As New DataSet(Name)
            If IO.File.Exists(File) Then DS.ReadXml(File, XmlReadMode.ReadSchema)
            Dim Result As T = Work(DS)
            DS.AcceptChanges()
            DS.WriteXml(File, XmlWriteMode.WriteSchema)
            Return Result
        End SyncLock
    End Function

    ''' <summary>A DataSet with one table of one row, as the services answer.</summary>
    Public Function OneRow(ByVal Table As String, ByVal ParamArray Values() As Object) As DataSet
        Dim DS As New DataSet()
        Dim T As DataTable = DS.Tables.Add(Table)
        For i As Integer = 0 To Values.Length - 1 Step 2
            T.Columns.Add(CStr(Values(i)), Values(i + 1).GetType())
        Next
        Dim Row As DataRow = T.NewRow()
        For i As Integer = 0 To Values.Length - 1 Step 2
            Row(CStr(Values(i))) = Values(i + 1)
        Next
        T.Rows.Add(Row)
        DS.AcceptChanges()
        Return DS
    End Function
End Module
