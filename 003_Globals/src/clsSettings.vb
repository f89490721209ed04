Imports System.Reflection
Imports System.IO

''' <summary>
''' Shared, process-wide settings built once when the type is initialised: install-relative folders,
''' the file lists used for updates, service endpoints, and helpers for timestamps and version
''' comparison.
''' </summary>
Public Class clsSettings
    ''' <summary>
    ''' An environment variable can override the root; otherwise it is the parent of Program Files,
    ''' so "C:\Program Files" gives "C:\". The paths below are joined without a separator, so an
    ''' override must end with a backslash.
    ''' </summary>
    Public Shared WindowsVolume As String = If(Environment.GetEnvironmentVariable("ZENRALIA_ROOT"), IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)))
    Public Shared AppRoot As String = WindowsVolume & "jalsaren.gr"
    Public Shared AppBackupPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout\backup"
    Public Shared HelpPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout\help"
    Public Shared TempPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout\temp"
    Public Shared BudgetsPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout\Budgets"
    Public Shared TemplatesPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout\Templates"
    ''' <summary>
    ''' clsLicensing keeps license.lic directly in this folder.
    ''' </summary>
    Public Shared AppDataPath As String = WindowsVolume & "jalsaren.gr\Passe-Partout"

    Public Shared MainFile As String = "ZenraLia.exe"
    ''' <summary>
    ''' The two arrays line up by position: each entry in FilesForRename is the same-index name in
    ''' FilesForUpdate with its extension replaced by ".upd". Keep their order and length in step.
    ''' </summary>
    Public Shared FilesForUpdate() As String = {"ZenraLia.exe", "DocRes.dll", "ImageRes.dll", _
     "ReportRes.dll", "Globals.dll", "VistaDB.4.dll", "Ionic.Zip.dll", "Stimulsoft.Base.dll", "Stimulsoft.Controls.dll", _
     "Stimulsoft.Controls.Win.dll", "Stimulsoft.Report.dll", "Stimulsoft.Report.Win.dll"}
    Public Shared FilesForRename() As String = {"ZenraLia.upd", "DocRes.upd", "ImageRes.upd", _
     "ReportRes.upd", "Globals.upd", "VistaDB.4.upd", "Ionic.Zip.upd", "Stimulsoft.Base.upd", "Stimulsoft.Controls.upd", _
     "Stimulsoft.Controls.Win.upd", "Stimulsoft.Report.upd", "Stimulsoft.Report.Win.upd"}
    Public Enum Versions
        Same
        Newer
        Older
        Unknown
    End Enum
    ''' <summary>
    ''' The names follow the enum's values 0 to 3, so indexing with CInt of a Versions value gives
    ''' that value's name.
    ''' </summary>
    Public Shared VersionNames() As String = {"Same", "Newer", "Older", "Unknown"}
    ''' <summary>
    ''' Each endpoint below is appended directly to this base, so an override must end with "/".
    ''' </summary>
    Public Shared ServicesURL As String = If(Environment.GetEnvironmentVariable("ZENRALIA_SERVICES"), "http://www.jalsaren.gr/")
    Public Shared UpdateServiceURL As String = ServicesURL & "upd.asmx"
    Public Shared ErrorLogServiceURL As String = ServicesURL & "logerr.asmx"
    Public Shared Pingresponse As Integer = 234
    Public Shared TrialDays = 20
    Public Shared TimeServiceURL As String = ServicesURL & "webtime.asmx"
    Public Shared RegistrationServiceURL As String = ServicesURL & "regist.asmx"
    Public Shared UpdatesDownloadURL As String = ServicesURL & "getzenralia.aspx"
    Public Shared BuyNowURL As String = "http://www.jalsaren.gr"
    Public Shared HelpURL As String = "http://www.jalsaren.gr/help.aspx?assembly=zenralia"
    ''' <summary>
    ''' Returns 14 zero-padded digits: day, month, four-digit year, 24-hour hour, minute, second.
    ''' DateTime.Now is read six times, so a call that crosses a second or a midnight can mix parts
    ''' from two moments.
    ''' </summary>
    Public Shared Function GetTimeStamp() As String
        Dim ts() As String = {DateTime.Now.Day.ToString("00"), DateTime.Now.Month.ToString("00"), DateTime.Now.Year.ToString("0000"), _
                              DateTime.Now.Hour.ToString("00"), DateTime.Now.Minute.ToString("00"), DateTime.Now.Second.ToString("00")}
        Return ts(0) & ts(1) & ts(2) & ts(3) & ts(4) & ts(5)
    End Function
    Public Shared Function CompareVersions(ByVal CurrentVersion As String, ByVal RemoteVersion As String) As clsSettings.Versions
        Dim Result As clsSettings.Versions = Versions.Unknown
        Dim CurV() As String = CurrentVersion.Split(".")
        Dim RemV() As String = RemoteVersion.Split(".")
        Dim CurrentMajor As Integer = CurV(0)
        Dim CurrentMinor As Integer = CurV(1)
        Dim CurrentBuild As Integer = CurV(2)
        Dim CurrentRevision As Integer = CurV(3)
        Dim RemoteMajor As Integer = RemV(0)
        Dim RemoteMinor As Integer = RemV(1)
        Dim RemoteBuild As Integer = RemV(2)
        Dim RemoteRevision As Integer = RemV(3)
        Try
            If RemoteMajor > CurrentMajor Then
                Result = Versions.Newer
                Return Result
            ElseIf RemoteMajor < CurrentMajor Then
                Result = Versions.Older
                Return Result
            ElseIf RemoteMajor = CurrentMajor Then
                If RemoteMinor > CurrentMinor Then
                    Result = Versions.Newer
                    Return Result
                ElseIf RemoteMinor < CurrentMinor Then
                    Result = Versions.Older
                    Return Result
                ElseIf RemoteMinor = CurrentMinor Then
                    If RemoteBuild > CurrentBuild Then
                        Result = Versions.Newer
                        Return Result
                    ElseIf RemoteBuild < CurrentBuild Then
                        Result = Versions.Older
                        Return Result
                    ElseIf RemoteBuild = CurrentBuild Then
                        If RemoteRevision > CurrentRevision Then
                            Result = Versions.Newer
                            Return Result
                        ElseIf RemoteRevision < CurrentRevision Then
                            Result = Versions.Older
                            Return Result
                        ElseIf RemoteRevision = CurrentRevision Then
                            Result = Versions.Same
                            Return Result
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Result = Versions.Unknown
        End Try
        Return Result
    End Function

End Class
