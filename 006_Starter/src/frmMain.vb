''' <summary>
''' Launches the main program: on load it counts running processes named ZenraLia, and if there are
''' none it replaces each staged .upd file with its matching binary in the application folder, then
''' starts ZenraLia.exe; otherwise it warns. The starter exits after every outcome.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Used when ZENRALIA_ROOT is unset: the parent of Program Files.
    ''' </summary>
    Dim WindowsVolume As String = If(Environment.GetEnvironmentVariable("ZENRALIA_ROOT"), IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)))
    ''' <summary>
    ''' Paired by index with FilesForUpdate, so both arrays must keep the same length and order; for
    ''' example, DocRes.upd replaces DocRes.dll.
    ''' </summary>
    Dim FilesForRename() As String = {"ZenraLia.upd", "DocRes.upd", "ImageRes.upd", "ReportRes.upd", "Globals.upd", "VistaDB.4.upd"}
    Dim FilesForUpdate() As String = {"ZenraLia.exe", "DocRes.dll", "ImageRes.dll", "ReportRes.dll", "Globals.dll", "VistaDB.4.dll"}
    ''' <summary>
    ''' Appended to the root with no separator added.
    ''' </summary>
    Dim AppDataPath As String = WindowsVolume + "jalsaren.gr\Passe-Partout"
    Dim MainFile As String = "ZenraLia.exe"

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        pMod.fMain = Nothing
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Starting up"
        CheckForUpdates()
    End Sub

    Public Sub CheckForUpdates()
        Dim icntr As Integer
        Dim iAppCounter As Integer = 0

        Try
            For Each Proc As Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                If Proc.ProcessName = "ZenraLia" Then iAppCounter = iAppCounter + 1
            Next
            If iAppCounter = 0 Then
                'Check For updates

                For icntr = 0 To FilesForRename.Length - 1
                    If (IO.File.Exists(AppDataPath + "\" + FilesForRename(icntr))) Then
                        ' Overwrites the existing binary. The staged file is then deleted, so the
                        ' next start does not apply it again.
                        IO.File.Copy(AppDataPath + "\" + FilesForRename(icntr), AppDataPath + "\" + FilesForUpdate(icntr), True)
                        IO.File.Delete(AppDataPath + "\" + FilesForRename(icntr))
                    End If
                Next icntr
                ' Mono takes the folder of the started program from the path: its separators, not backslashes.
                System.Diagnostics.Process.Start((AppDataPath + "\" + MainFile).Replace("\", IO.Path.DirectorySeparatorChar))
            Else
                MsgBox("Το πρόγραμμα " + My.Application.Info.Title + " βρίσκεται ήδη σε λειτουργία.", MsgBoxStyle.Exclamation, "Προειδοποίηση")

            End If
        Catch ex As Exception
            MsgBox(ex.StackTrace)
        End Try
        ' Reached after launching, refusing or failing, so the starter never stays open.
        Application.Exit()
    End Sub

End Class
