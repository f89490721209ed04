<TestFixture>
Public Class GlobalsTests
    ''' <summary>The update check's rule: a remote version compares part by part with the running one.</summary>
    <Test>
    Public Sub CompareVersionsTellsNewerOlderSameAndMalformed()
        Assert.AreEqual(Globals.clsSettings.Versions.Newer, Globals.clsSettings.CompareVersions("1.2.3.4", "1.2.4.0"))
        Assert.AreEqual(Globals.clsSettings.Versions.Older, Globals.clsSettings.CompareVersions("2.0.0.0", "1.9.9.9"))
        Assert.AreEqual(Globals.clsSettings.Versions.Same, Globals.clsSettings.CompareVersions("1.2.3.4", "1.2.3.4"))
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Globals.clsSettings.CompareVersions("1.2", "1.2.3.4"))
    End Sub
End Class
