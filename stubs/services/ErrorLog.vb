' Stand-in for the vendor's error-log service (logerr): it keeps every error it receives, with the
' sender's details, in the store "errors".

<WebService(Namespace:="http://www.errorlog.example/")>
Public Class logerr

    <WebMethod()>
    Public Function Ping() As Byte
        Return 234
    End Function

    <WebMethod()>
    Public Function ResendNewErrors(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal DSERRORS As DataSet, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
        Return Change("errors", Function(DS)
                                    For Each Table As DataTable In DSERRORS.Tables
                                        ' The sender's own numbering would clash with the rows kept: the store numbers them.
                                        Table.Constraints.Clear()
                                        If Table.Columns.Contains("idError") Then Table.Columns.Remove("idError")
                                        If Not Table.Columns.Contains("Customer") Then Table.Columns.Add("Customer", GetType(String), "'" & Customer.Replace("'", "''") & "'")
                                        If Not Table.Columns.Contains("AFM") Then Table.Columns.Add("AFM", GetType(String), "'" & AFM.Replace("'", "''") & "'")
                                        Table.TableName = "Errors"
                                        DS.Merge(Table, False, MissingSchemaAction.Add)
                                    Next
                                    Return True
                                End Function)
    End Function

    <WebMethod()>
    Public Function LogNewError(ByVal Customer As String, ByVal Phone As String, ByVal AFM As String, ByVal MachineID As String, ByVal Message As String, ByVal Method As String, ByVal ModuleName As String, ByVal AppName As String, ByVal Built As String, ByVal Password As String) As Boolean
        Dim Row As DataSet = OneRow("Errors", "Customer", Customer, "AFM", AFM, "MSG", Message, "Method", Method, "Module", ModuleName)
        Return Change("errors", Function(DS)
                                    DS.Merge(Row.Tables(0), False, MissingSchemaAction.Add)
                                    Return True
                                End Function)
    End Function
End Class
