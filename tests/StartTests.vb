''' <summary>Start-up, data files and the session (jobs J01–J18), behind the licence check.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests
    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>J01: the main window opens disconnected, with the title and version.</summary>
    <Test>
    Public Sub MainWindowOpensDisconnected()
        StringAssert.Contains("(Έκδοση ", fMain.Text)
        Assert.IsTrue(CType(Field(fMain, "mnuConnect"), ToolStripMenuItem).Enabled)
        Assert.IsFalse(CType(Field(fMain, "mnuDisconnect"), ToolStripMenuItem).Enabled)
    End Sub

    ''' <summary>J05/J10: a new data file from the empty template, connected with no users (administrator).</summary>
    <Test>
    Public Sub NewDataFileFromEmptyTemplateConnects()
        Dim AFM As String = NewDataFile()
        Connect(AFM)
        Assert.IsNotNull(Organization)
        Assert.AreEqual(AFM, Organization.AFM)
        Assert.IsTrue(LoggedUser.IsAdmin)
        Assert.AreEqual(1, Query("SELECT COUNT(*) AS N FROM tblOrganization").Rows(0)(0))
        Assert.IsTrue(CType(Field(fMain, "mnuDisconnect"), ToolStripMenuItem).Enabled)
    End Sub
End Class
