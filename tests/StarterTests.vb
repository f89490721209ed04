''' <summary>
''' Stands in for the program the Starter launches: when the test's copy of this assembly is started
''' as ZenraLia.exe, it writes "started" into the data root.
''' </summary>
Module Launched
    Sub Main()
        File.WriteAllText(Environment.GetEnvironmentVariable("ZENRALIA_ROOT") & "started.txt", "started")
    End Sub
End Module

<TestFixture>
Public Class StarterTests
    ''' <summary>J234: the Starter swaps each .upd into place and starts ZenraLia.exe from the data folder.</summary>
    <Test>
    Public Sub SwapsUpdatesAndStartsTheProgram()
        Dim Root As String = Path.Combine(Path.GetTempPath(), "zr-starter-" & Guid.NewGuid.ToString("N")) & "/"
        Dim AppData As String = Root & "jalsaren.gr/Passe-Partout/"
        Directory.CreateDirectory(AppData)
        File.WriteAllText(AppData & "DocRes.dll", "old")
        File.WriteAllText(AppData & "DocRes.upd", "new")
        File.Copy(GetType(StarterTests).Assembly.Location, AppData & "ZenraLia.upd")
        Dim Starter As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../006_Starter/src/bin/Debug/Starter.exe")
        Dim Info As New ProcessStartInfo("mono", """" & Path.GetFullPath(Starter) & """") With {.UseShellExecute = False}
        Info.EnvironmentVariables("ZENRALIA_ROOT") = Root
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using P As Process = Process.Start(Info)
            Assert.IsTrue(P.WaitForExit(60000), "the Starter did not end")
        End Using
        Dim Deadline As Date = Now.AddSeconds(30)
        While Not File.Exists(Root & "started.txt") AndAlso Now < Deadline
            Threading.Thread.Sleep(200)
        End While
        Assert.AreEqual("new", File.ReadAllText(AppData & "DocRes.dll"))
        Assert.IsFalse(File.Exists(AppData & "DocRes.upd"))
        Assert.IsFalse(File.Exists(AppData & "ZenraLia.upd"))
        Assert.IsTrue(File.Exists(Root & "started.txt"), "ZenraLia.exe was not started")
    End Sub
End Class
