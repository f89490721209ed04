Imports System.Management

''' <summary>
''' Binds a license record to a hardware fingerprint and stores it as a TripleDES-encrypted XML
''' dataset at AppDataPath\license.lic. IsRegistered loads or creates that file and compares its
''' MachineID with GetHWID. RegisterApplication and UnRegisterApplication rewrite RegNum and Email
''' through the same load and save pair. dsLIC is the state they share: License, GetRegNumber,
''' GetLicenseEmail and GetFingerPrint only read it, so one of those three methods must have run
''' first.
''' </summary>
Public Class clsLicensing
    ''' <summary>
    ''' Both load and save turn sKey and sIV into bytes with UTF-8, so changing either string makes
    ''' existing license files unreadable. Their byte lengths must stay valid TripleDES sizes: a 16-
    ''' or 24-byte key and an 8-byte IV.
    ''' </summary>
    Private sKey As String = "y6Rag4{[08GghtrMkT34gDR]"
    Private sIV As String = "z[A!H#-m"
    Private dsLIC As lic
    Public TrialDaysRem As Integer = 0
    ''' <summary>
    ''' Set only when the constructor's MID_R call returns without throwing; GetHWID uses it to
    ''' choose between the native fingerprint and the WMI-only one.
    ''' </summary>
    Private MachineIDLoaded As Boolean = False

#Region "DLL Imports"
    ''' <summary>
    ''' Entry points in the native MachineID.dll. If the library cannot be loaded, a call throws:
    ''' the constructor and GetHWID catch this, IsRunningOnVirtualMachine does not.
    ''' </summary>
    <Runtime.InteropServices.DllImport("MachineID.dll", EntryPoint:="MID_R", CallingConvention:=Runtime.InteropServices.CallingConvention.StdCall)> _
    Private Shared Sub MID_R(ByVal userid As String, ByVal licencekey As String)
    End Sub
    Public Declare Ansi Sub SetHardware Lib "MachineID.dll" (ByVal HDD As Boolean, ByVal CPU As Boolean, ByVal BIOS As Boolean)
    Public Declare Ansi Function GetMachineID Lib "MachineID.dll" () As String
    Public Declare Ansi Sub UserExtraInfo Lib "MachineID.dll" (ByVal Value As String)
    Public Declare Ansi Sub SetSeparator Lib "MachineID.dll" (ByVal Value As String)
    Public Declare Ansi Function IsVirtualMachine Lib "MachineID.dll" () As Boolean
#End Region
    ''' <summary>
    ''' Registers with the native library. Any exception is swallowed, which leaves MachineIDLoaded
    ''' False so that GetHWID goes straight to WMI.
    ''' </summary>
    Public Sub New()
        Try
            MID_R("Sample Licensee", "<MACHINEID-LICENCE-KEY>")
            MachineIDLoaded = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Holds the message of the last exception caught by LoadAndDecryptLIC or EncryptAndSaveLIC,
    ''' and each of them clears it on entry.
    ''' </summary>
    Private Exc As String = ""

    Public Function IsRunningOnVirtualMachine() As Boolean
        Return IsVirtualMachine()
    End Function
    Public Function GetHWID() As String
        Dim Result As String = ""
        Dim ExcSys As String = ""
        If MachineIDLoaded Then
            Try
                ' Selects disk and CPU but not BIOS for the native ID; changing these flags
                ' changes every fingerprint and breaks matching against saved licenses.
                SetHardware(True, True, False)
                Result = GetMachineID()
            Catch ex As Exception
                ExcSys = ex.Message
            End Try
            ' WMI is used here only when the native call threw; the result is then built the same
            ' way as in the unloaded branch.
            If ExcSys.Length > 0 Then
                Try
                    Dim objMOS As Management.ManagementObjectSearcher = Nothing
                    objMOS = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_DiskDrive")
                    For Each objMo As ManagementObject In objMOS.Get
                        ' Using "> 0" requires DRIVE0 after the start of the text;
                        ' "\\.\PHYSICALDRIVE0" matches at index 12. Every matching disk appends
                        ' its serial.
                        If Trim(objMo("DeviceID")).IndexOf("DRIVE0") > 0 Then
                            Try
                                Result = Result & Trim(objMo("SerialNumber"))
                            Catch ex As Exception
                            End Try
                            ' Falls back to the disk Signature only when no serial text was
                            ' appended at all.
                            If Result.Length = 0 Then
                                Result = Result & Trim(objMo("Signature"))
                            End If
                        End If
                    Next
                    ' The dash is added only after a non-empty disk part, so a machine with no
                    ' disk data yields just the BIOS serial.
                    If Result.Length > 0 Then
                        Result = Result & "-"
                    End If
                    objMOS = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BIOS")
                    For Each objMo As ManagementObject In objMOS.Get
                        Result = Result & Trim(objMo("SerialNumber"))
                    Next
                    ' Example: a disk serial " WD 123 " and a BIOS serial "abc" give "WD 123-abc",
                    ' then "WD123-abc" and finally "WD123-ABC".
                    Result = Result.Replace(" ", "")
                    Result = UCase(Result)
                Catch ex As Exception
                End Try
            End If
        Else

            ' Same WMI fingerprint as the fallback above; both copies must change together, or a
            ' license saved through one branch stops matching in the other.
            Try
                Dim objMOS As Management.ManagementObjectSearcher = Nothing
                objMOS = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_DiskDrive")
                For Each objMo As ManagementObject In objMOS.Get
                    If Trim(objMo("DeviceID")).IndexOf("DRIVE0") > 0 Then
                        Try
                            Result = Result & Trim(objMo("SerialNumber"))
                        Catch ex As Exception
                        End Try
                        If Result.Length = 0 Then
                            Result = Result & Trim(objMo("Signature"))
                        End If
                    End If
                Next
                If Result.Length > 0 Then
                    Result = Result & "-"
                End If
                objMOS = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BIOS")
                For Each objMo As ManagementObject In objMOS.Get
                    Result = Result & Trim(objMo("SerialNumber"))
                Next
                Result = Result.Replace(" ", "")
                Result = UCase(Result)
            Catch ex As Exception
            End Try

        End If
        ' If WMI throws partway, whatever was built so far is returned, possibly an empty string.
        Return Result
    End Function
    Public ReadOnly Property License() As lic
        Get
            Return dsLIC
        End Get
    End Property
    Public Function GetRegNumber() As String
        ' Reads row 0 of the License table and throws if dsLIC has not been loaded or holds no
        ' row.
        Return dsLIC.Tables("License").Rows(0)("RegNum")
    End Function
    Public Function GetLicenseEmail() As String
        Return dsLIC.Tables("License").Rows(0)("Email")
    End Function
    Public Function GetFingerPrint() As String
        Return dsLIC.Tables("License").Rows(0)("MachineID")
    End Function
    Private Function StrToByteArray(ByVal str As String) As Byte()
        Dim encoding As New System.Text.UTF8Encoding()
        Return encoding.GetBytes(str)
    End Function
    ''' <summary>
    ''' With an existing file, the result is True only when RegNum is non-empty and the stored
    ''' MachineID equals the current fingerprint exactly, case included. Without a file, it writes
    ''' an unregistered record stamped with this machine's fingerprint and returns False.
    ''' </summary>
    Public Function IsRegistered() As Boolean
        Dim Res As Boolean = False
        Dim LicFile As String = clsSettings.AppDataPath & "\license.lic"
        Dim drow As DataRow = Nothing
        If IO.File.Exists(LicFile) Then
            dsLIC = LoadAndDecryptLIC(LicFile)
            ' If loading failed, dsLIC is Nothing or has no row 0, and this access throws out of
            ' the method.
            drow = dsLIC.Tables("License").Rows(0)
            If CType(drow("RegNum"), String).Length > 0 Then
                Dim FP As String = GetHWID()
                If drow("MachineID").Equals(FP) Then
                    Res = True
                End If
            End If
        Else
            dsLIC = New lic
            drow = dsLIC.Tables("License").NewRow
            drow("MachineID") = GetHWID()
            drow("RegNum") = ""
            drow("Email") = ""
            dsLIC.Tables("License").Rows.Add(drow)
            EncryptAndSaveLIC(LicFile)
        End If
        Return Res
    End Function
    ''' <summary>
    ''' A new file is stamped with the current fingerprint. An existing file keeps its stored
    ''' MachineID and only gets new RegNum and Email, so registering here does not rebind a license
    ''' made on another machine.
    ''' </summary>
    Public Sub RegisterApplication(ByVal RegNum As String, ByVal Email As String)
        Dim LicFile As String = clsSettings.AppDataPath & "\license.lic"
        Dim drow As DataRow = Nothing
        If Not IO.File.Exists(LicFile) Then
            dsLIC = New lic
            drow = dsLIC.Tables("License").NewRow
            drow("MachineID") = GetHWID()
            drow("RegNum") = RegNum
            drow("Email") = Email
            dsLIC.Tables("License").Rows.Add(drow)
            EncryptAndSaveLIC(LicFile)
        Else
            dsLIC = LoadAndDecryptLIC(LicFile)
            drow = dsLIC.Tables("License").Rows(0)
            drow("RegNum") = RegNum
            drow("Email") = Email
            EncryptAndSaveLIC(LicFile)
        End If
    End Sub
    ''' <summary>
    ''' Expects the file to exist. Blanking RegNum makes IsRegistered return False on its length
    ''' check, while MachineID is kept.
    ''' </summary>
    Public Sub UnRegisterApplication()
        Dim LicFile As String = clsSettings.AppDataPath & "\license.lic"
        Dim drow As DataRow = Nothing
        dsLIC = LoadAndDecryptLIC(LicFile)
        drow = dsLIC.Tables("License").Rows(0)
        drow("RegNum") = ""
        drow("Email") = ""
        EncryptAndSaveLIC(LicFile)
    End Sub
    ''' <summary>
    ''' Decrypts the file through a CryptoStream and lets ReadXml rebuild the dataset from the
    ''' schema written on save. Errors go only to Exc. The result is Nothing if the failure comes
    ''' before res is created, or a partly filled lic if ReadXml fails.
    ''' </summary>
    Public Function LoadAndDecryptLIC(ByVal LicFile As String) As lic
        Dim res As lic = Nothing
        Exc = ""
        Dim key As Byte()
        Dim iv As Byte()
        Try
            key = StrToByteArray(sKey)
            iv = StrToByteArray(sIV)

            'Create a read file stream to read in the encrypted license file 
            Dim readFileStream As New IO.FileStream(LicFile, IO.FileMode.Open, IO.FileAccess.Read)

            'Create a tripleDES service provider for the decryptor 
            Dim DESserviceProvider As New System.Security.Cryptography.TripleDESCryptoServiceProvider

            'Create a TripleDES decryptor using the input key and iv 
            Dim decryptor As System.Security.Cryptography.ICryptoTransform = DESserviceProvider.CreateDecryptor(key, iv)

            'Create a CryptoStream to decrypt the FileStream 
            Dim csDecrypted As New System.Security.Cryptography.CryptoStream(readFileStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)

            'Declare new dataset 
            res = New lic

            'Pass in read stream of decrypted license file to the dataset 
            res.ReadXml(csDecrypted, Data.XmlReadMode.ReadSchema)

            'Close the CryptoStream 
            csDecrypted.Close()

        Catch ex As Exception

            Exc = ex.Message

        End Try
        Return res
    End Function
    ''' <summary>
    ''' Writes the field dsLIC, not a parameter, so callers must fill dsLIC first. FileMode.Create
    ''' truncates any existing file before the new content is written.
    ''' </summary>
    Public Sub EncryptAndSaveLIC(ByVal LicFile As String)
        Exc = ""
        Dim key As Byte()
        Dim iv As Byte()
        Try
            key = StrToByteArray(sKey)
            iv = StrToByteArray(sIV)

            'Create a FileStream to output the encrypted license file 
            Dim writeFileStream As New IO.FileStream(LicFile, IO.FileMode.Create, IO.FileAccess.Write)
            'Create a TripleDES service that will be used to create the encryptor 
            Dim DESserviceProvider As New System.Security.Cryptography.TripleDESCryptoServiceProvider

            'Create an TripleDES encryptor from the key and iv 
            Dim encryptor As System.Security.Cryptography.ICryptoTransform = DESserviceProvider.CreateEncryptor(key, iv)

            'Create a cryptostream that links the FileStream and encryptor 
            Dim csEncrypted As New System.Security.Cryptography.CryptoStream(writeFileStream, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)

            'Write the dataset to the cryptostream 
            dsLIC.WriteXml(csEncrypted, Data.XmlWriteMode.WriteSchema)

            'Close the cryptostream 
            csEncrypted.Close()

        Catch ex As Exception

            ' A failure after the file was opened can leave it truncated, and only Exc records
            ' what happened.
            Exc = ex.Message

        End Try
    End Sub
End Class
