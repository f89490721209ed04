''' <summary>The entry point the test assembly needs as an .exe (the runner loads it; nothing runs it).</summary>
Module Launched
    Sub Main()
    End Sub
End Module

<TestFixture>
Public Class StarterTests
    ''' <summary>
    ''' On the installed program (install.sh), the Starter swaps each .upd into place and starts
    ''' ZenraLia.exe from the data folder, which shows its licence window.
    ''' </summary>
    <Test>
    Public Sub SwapsUpdatesAndStartsTheProgram()
        Dim Root As String = Path.Combine(Path.GetTempPath(), "zr-starter-" & Guid.NewGuid.ToString("N")) & "/"
        Dim AppData As String = Root & "jalsaren.gr/Passe-Partout/"
        Dim Repo As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../.."))
        Run(Root, "bash", Repo & "/install.sh")
        File.Copy(AppData & "Globals.dll", AppData & "Globals.upd")
        File.WriteAllText(AppData & "Globals.dll", "old")
        Run(Root, "mono", Repo & "/006_Starter/src/bin/Debug/Starter.exe")
        Try
            Assert.AreNotEqual("old", File.ReadAllText(AppData & "Globals.dll"))
            Assert.IsFalse(File.Exists(AppData & "Globals.upd"))
            WaitFor(Function() StartTests.X11.Find("Λογισμικό χωρίς άδεια χρήσης") IsNot Nothing, 60, "frmRegister of the started program")
        Finally
            Run(Root, "pkill", "-f " & AppData & "ZenraLia.exe")
        End Try
    End Sub

    ''' <summary>Runs a command with this data root and waits for its end.</summary>
    Private Shared Sub Run(ByVal Root As String, ByVal File As String, ByVal Args As String)
        Dim Info As New ProcessStartInfo(File, Args) With {.UseShellExecute = False}
        Info.EnvironmentVariables("ZENRALIA_ROOT") = Root
        Using P As Process = Process.Start(Info)
            Assert.IsTrue(P.WaitForExit(60000), File & " did not end")
        End Using
    End Sub
End Class
