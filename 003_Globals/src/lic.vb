''' <summary>
''' The licence record kept, encrypted, in license.lic: one row of table License with the machine's
''' fingerprint, the registration number and the e-mail it was registered with.
''' </summary>
Public Class lic
    Inherits DataSet

    Public Sub New()
        MyBase.New("lic")
        Dim License As New DataTable("License")
        License.Columns.Add("MachineID", GetType(String))
        License.Columns.Add("RegNum", GetType(String))
        License.Columns.Add("Email", GetType(String))
        Tables.Add(License)
    End Sub
End Class
