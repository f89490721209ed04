' Stand-in for the vendor's update service (upd). It answers from a local folder (ZENRALIA_UPDATES,
' default stubs/services/updates) holding <AssemblyName>.version, <ProductName>.html (the notes of
' that version) and the published files. It never lets a copy download: an unregistered copy has
' no trial left here, and no registration number is known to it.

<WebService(Namespace:="http://www.vendor.example/")>
Public Class upd

    ' Agree with the program's CanDownloadResponses.
    Private Const RegNotFound As Integer = 2
    Private Const TrialExpired As Integer = 5

    Private Function Published(ByVal Name As String) As String
        Dim Folder As String = If(Environment.GetEnvironmentVariable("ZENRALIA_UPDATES"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "updates"))
        Return Path.Combine(Folder, Path.GetFileName(Name))
    End Function

    <WebMethod()>
    Public Function Ping() As Integer
        Return 234
    End Function

    <WebMethod()>
    Public Function IsServiceReady() As Boolean
        Return True
    End Function

    <WebMethod()>
    Public Function CandDownload(ByVal IsRegistered As Boolean, ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal TrialDays As Integer, ByVal FileName As String, ByVal Password As String) As DataSet
        Dim Size As Long = If(File.Exists(Published(FileName)), New FileInfo(Published(FileName)).Length, 0L)
        Return OneRow("Response", "RET", If(IsRegistered, RegNotFound, TrialExpired), "RemDays", 0, "MSG", "", "FileSize", Size)
    End Function

    <WebMethod()>
    Public Function GetFileVersionNew(ByVal AssemblyName As String) As String
        Return If(File.Exists(Published(AssemblyName & ".version")), File.ReadAllText(Published(AssemblyName & ".version")).Trim(), "")
    End Function

    <WebMethod()>
    Public Function NewUpdateInfo(ByVal ProductName As String, ByVal Password As String) As String
        Return If(File.Exists(Published(ProductName & ".html")), File.ReadAllText(Published(ProductName & ".html")), "")
    End Function

    <WebMethod()>
    Public Function GetFileHash(ByVal FileName As String) As String
        If Not File.Exists(Published(FileName)) Then Return ""
        Using Sha As Security.Cryptography.SHA512 = Security.Cryptography.SHA512.Create(), Data As FileStream = File.OpenRead(Published(FileName))
            Return BitConverter.ToString(Sha.ComputeHash(Data)).Replace("-", "").ToUpperInvariant()
        End Using
    End Function

    <WebMethod()>
    Public Sub RecordNewUpdate(ByVal RegNum As String, ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
    End Sub

    <WebMethod()>
    Public Sub RecordDemoUpdate(ByVal ProductName As String, ByVal MachineID As String, ByVal Password As String)
    End Sub
End Class
