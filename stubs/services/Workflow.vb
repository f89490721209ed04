' Stand-in for the vendor's workflow service (workflow), which links an organisation with its
' external units. It keeps what an organisation uploads (store "uploads"), the outcomes its units
' submit through UploadOutcome until the organisation downloads them, and the states the
' organisation sends back (store "workflow").

<WebService(Namespace:="http://www.service-host.example/")>
Public Class workflow

    <WebMethod()>
    Public Function Ping() As Integer
        Return 234
    End Function

    <WebMethod()>
    Public Function UploadData(ByVal Data As DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As DataSet
        Dim Org As DataTable = Data.Tables("Organization")
        If Org Is Nothing OrElse Org.Rows.Count = 0 Then Return OneRow("Result", "Error", "Λείπουν τα στοιχεία του φορέα.")
        Dim AFM As String = CStr(Org.Rows(0)("AFM"))
        Dim Upload As New DataSet("upload")
        Upload.Merge(Data)
        Upload.WriteXml(IO.Path.Combine(Folder(), "upload_" & AFM & "_" & WFAccessCode & ".xml"), XmlWriteMode.WriteSchema)
        Return OneRow("Result", "Error", "")
    End Function

    ''' <summary>A unit submits an outcome (table Outcomes, and Suppliers for its supplier) for an organisation.</summary>
    <WebMethod()>
    Public Function UploadOutcome(ByVal AFM As String, ByVal IdLabor As Integer, ByVal OutcomeData As DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As DataSet
        Return Change("workflow", Function(DS)
                                      Dim Outcomes As DataTable = OutcomeData.Tables("Outcomes").Copy()
                                      Dim NextID As Integer = If(DS.Tables.Contains("Outcomes"), DS.Tables("Outcomes").Rows.Count, 0) + 1
                                      If Not Outcomes.Columns.Contains("ID") Then Outcomes.Columns.Add("ID", GetType(Integer))
                                      Outcomes.Columns.Add("OrgAFM", GetType(String))
                                      Outcomes.Columns.Add("OrgCode", GetType(String))
                                      Outcomes.Columns.Add("Downloaded", GetType(Boolean))
                                      For Each Row As DataRow In Outcomes.Rows
                                          Row("ID") = NextID : NextID += 1
                                          Row("OrgAFM") = AFM : Row("OrgCode") = WFAccessCode : Row("Downloaded") = False
                                      Next
                                      DS.Merge(Outcomes, False, MissingSchemaAction.Add)
                                      If OutcomeData.Tables.Contains("Suppliers") Then DS.Merge(OutcomeData.Tables("Suppliers"), False, MissingSchemaAction.Add)
                                      Return OneRow("Result", "Error", "")
                                  End Function)
    End Function

    <WebMethod()>
    Public Function GetDataNotDownloaed(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String) As DataSet
        Return Change("workflow", Function(DS)
                                      If Not DS.Tables.Contains("Outcomes") Then Return OneRow("Messages", "Message", "NODATAFOUND")
                                      Dim Filter As String = "OrgAFM = '" & AFM.Replace("'", "''") & "' AND OrgCode = '" & WFAccessCode.Replace("'", "''") & "' AND Downloaded = False"
                                      Dim Pending() As DataRow = DS.Tables("Outcomes").Select(Filter)
                                      If Pending.Length = 0 Then Return OneRow("Messages", "Message", "NODATAFOUND")
                                      Dim Result As New DataSet()
                                      Dim Outcomes As DataTable = DS.Tables("Outcomes").Clone()
                                      For Each Row As DataRow In Pending
                                          Outcomes.ImportRow(Row)
                                      Next
                                      Outcomes.Columns.Remove("OrgAFM") : Outcomes.Columns.Remove("OrgCode") : Outcomes.Columns.Remove("Downloaded")
                                      Result.Tables.Add(Outcomes)
                                      Dim Suppliers As DataTable = If(DS.Tables.Contains("Suppliers"), DS.Tables("Suppliers").Clone(), New DataTable("Suppliers"))
                                      If DS.Tables.Contains("Suppliers") Then
                                          For Each Row As DataRow In DS.Tables("Suppliers").Rows
                                              If Outcomes.Select("SupAFM = '" & CStr(Row("AFM")).Replace("'", "''") & "'").Length > 0 Then Suppliers.ImportRow(Row)
                                          Next
                                      End If
                                      Result.Tables.Add(Suppliers)
                                      Result.AcceptChanges()
                                      Return Result
                                  End Function)
    End Function

    <WebMethod()>
    Public Function SetOutcomeASDownloaded(ByVal ID As Integer, ByVal PSW As String) As String
        Return Change("workflow", Function(DS)
                                      If Not DS.Tables.Contains("Outcomes") Then Return "NOTFOUND"
                                      Dim Found() As DataRow = DS.Tables("Outcomes").Select("ID = " & ID)
                                      If Found.Length = 0 Then Return "NOTFOUND"
                                      Found(0)("Downloaded") = True
                                      Return "OK"
                                  End Function)
    End Function

    <WebMethod()>
    Public Function UpdateOutcomesState(ByVal AFM As String, ByVal DSOutcomes As DataSet, ByVal WFAccessCode As String, ByVal PSW As String) As String
        Dim Stamp As String = Now.ToString("dd/MM/yyyy HH:mm:ss")
        Return Change("workflow", Function(DS)
                                      Dim States As DataTable = DSOutcomes.Tables("Outcomes").Copy()
                                      States.TableName = "States"
                                      States.Columns.Add("OrgAFM", GetType(String), "'" & AFM.Replace("'", "''") & "'")
                                      States.Columns.Add("DateUPD", GetType(String), "'" & Stamp & "'")
                                      DS.Merge(States, False, MissingSchemaAction.Add)
                                      Return Stamp
                                  End Function)
    End Function

    <WebMethod()>
    Public Function ResetWorkFlow(ByVal AFM As String, ByVal WFAccessCode As String, ByVal PSW As String) As String
        Dim Upload As String = IO.Path.Combine(Folder(), "upload_" & AFM & "_" & WFAccessCode & ".xml")
        Dim Had As Boolean = IO.File.Exists(Upload)
        If Had Then IO.File.Delete(Upload)
        Return Change("workflow", Function(DS)
                                      For Each Table As String In {"Outcomes", "States"}
                                          If DS.Tables.Contains(Table) Then
                                              For Each Row As DataRow In DS.Tables(Table).Select("OrgAFM = '" & AFM.Replace("'", "''") & "'")
                                                  Row.Delete() : Had = True
                                              Next
                                          End If
                                      Next
                                      Return If(Had, "OK", "NORESET")
                                  End Function)
    End Function
End Class
