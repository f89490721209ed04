' Stand-ins for the vendor's licence server: the time service (webtime) and the registration
' service (regist). They always refuse: no trial is granted and no registration succeeds.

<WebService(Namespace:="http://www.jalsaren.gr/")>
Public Class webtime

    <WebMethod()>
    Public Function UseTimer(ByVal MachineID As String, ByVal ProductName As String, ByVal Password As String) As DataSet
        Return OneRow("tblTimer", "DateLaunched", 0L, "SysTime", 0L, "Message", "ERROR:Η υπηρεσία χρονομέτρησης δεν χορηγεί περίοδο δοκιμής.")
    End Function
End Class

<WebService(Namespace:="http://www.jalsaren.gr/")>
Public Class regist

    <WebMethod()>
    Public Function IsServiceReady() As Boolean
        Return False
    End Function

    <WebMethod()>
    Public Function RegisterNewApp(ByVal RegNum As String, ByVal ProductName As String, ByVal Email As String, ByVal MachineID As String, ByVal Password As String) As String
        Return "FAILED"
    End Function
End Class
