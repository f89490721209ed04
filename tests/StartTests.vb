Imports System.Runtime.InteropServices

''' <summary>
''' Start-up, licence, data folder, data files and the session, organisation, users and logs,
''' document templates, updates and help, behind the licence check.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests
    <SetUp>
    Public Sub Start()
        StartProgram()
        ' The program keeps fClientsList after the list window closes (a new one opens each time).
        If fClientsList IsNot Nothing AndAlso fClientsList.IsDisposed Then fClientsList = Nothing
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>The main window opens disconnected, with the title and version.</summary>
    <Test>
    Public Sub MainWindowOpensDisconnected()
        StringAssert.Contains("(Έκδοση ", fMain.Text)
        Assert.IsTrue(Item("mnuConnect").Enabled)
        Assert.IsFalse(Item("mnuDisconnect").Enabled)
    End Sub

    ''' <summary>
    ''' The licence gate: the handler the program hooks to the main window's Shown shows frmRegister
    ''' over a disabled main window; it reports the licence service's refusal, offers no trial, and
    ''' closing it asks first (No keeps it open and the main window blocked).
    ''' </summary>
    <Test>
    Public Sub UnregisteredStartShowsRegisterOverBlockedMainWindow()
        Assert.IsFalse(IsRegistered)
        Dim App As Object = Activator.CreateInstance(GetType(frmMain).Assembly.GetType("ZenraLia.My.MyApplication"), True)
        Invoke(App, "MainForm_Shown", fMain, EventArgs.Empty)
        Dim Register As frmRegister = fRegister
        Try
            WaitFor(Function() Ctl(Of Label)(Register, "lblInfo").Text.Contains("ΣΦΑΛΜΑ"), 30, "the licence service's answer")
            StringAssert.Contains("απέτυχε", Ctl(Of Label)(Register, "lblInfo").Text)
            Assert.IsFalse(fMain.Enabled)
            Assert.IsFalse(Ctl(Of LinkLabel)(Register, "lnkTrial").Enabled)
            Answer(DialogResult.No)
            Register.Close()
            Pump()
            StringAssert.Contains("θα τερματιστεί", Messages.Last())
            Assert.IsTrue(Register.Visible)
            Assert.IsFalse(fMain.Enabled)
        Finally
            Register.Dispose()
            fRegister = Nothing
            IsRegistrationFormOpen = False
            fMain.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' ZenraLia.exe started as a program shows frmRegister with the refusal; closing it
    ''' (the window manager's close) and confirming ends the program.
    ''' </summary>
    <Test>
    Public Sub ProgramEndsWhenRegisterWindowIsClosed()
        Dim Info As New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """") With {.UseShellExecute = False}
        Info.EnvironmentVariables("ZENRALIA_ROOT") = Path.Combine(Path.GetTempPath(), "zr-gate-" & Guid.NewGuid().ToString("N")) & "/"
        Using Program As Process = Process.Start(Info)
            Try
                Dim Refusal As String = Nothing
                WaitFor(Function() X11.Find("ΣΦΑΛΜΑ") IsNot Nothing, 60, "frmRegister with the refusal")
                Dim Register As String = X11.Find("Λογισμικό χωρίς άδεια χρήσης")
                Threading.Thread.Sleep(1000)
                Assert.IsFalse(Program.HasExited)
                X11.Close(Register)
                WaitFor(Function() X11.Find("Yes") IsNot Nothing, 20, "the confirmation")
                X11.Click(X11.Find("Yes"))
                Assert.IsTrue(Program.WaitForExit(20000), "the program still runs")
            Finally
                If Not Program.HasExited Then Program.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>Help → Άδεια χρήσης shows the unlicensed state.</summary>
    <Test>
    Public Sub LicenceInformationShowsUnlicensed()
        Menu("mnuLicense")
        WaitFor(Function() fRegistrationInfo IsNot Nothing AndAlso fRegistrationInfo.Visible, 10, "frmRegistrationInfo")
        StringAssert.Contains("ΧΩΡΙΣ ΑΔΕΙΑ ΧΡΗΣΗΣ", Ctl(Of Label)(fRegistrationInfo, "lblInfo").Text)
        fRegistrationInfo.Close()
    End Sub

    ''' <summary>Help → Θέση αρχείων δεδομένων refuses a missing folder (naming it) and saves the chosen folder in dsParams.xsd.</summary>
    <Test>
    Public Sub DataFolderIsSaved()
        Dim Folder As String = ClientsPath, Missing As String = Folder & "missing\"
        WhenShown(Of frmClientsPath)(Sub(F)
                                         ' What the folder dialog leaves after the user picks a folder.
                                         Ctl(Of Label)(F, "lblFolder").Tag = Missing
                                         Invoke(F, "lnkSave_LinkClicked", F, Nothing)
                                         Ctl(Of Label)(F, "lblFolder").Tag = Folder
                                         Ctl(Of LinkLabel)(F, "lnkSave").Enabled = True
                                         Invoke(F, "lnkSave_LinkClicked", F, Nothing)
                                     End Sub)
        Menu("mnuClientsPath")
        WaitFor(Function() fClientsPath Is Nothing, 10, "frmClientsPath closing")
        StringAssert.Contains(Missing, Messages.First(Function(M) M.Contains("δεν ήταν δυνατό να βρεθεί")))
        StringAssert.Contains("ολοκληρώθηκε με επιτυχία", Messages.Last())
        Dim Params As New dsParams
        Params.ReadXml(Globals.clsSettings.AppDataPath & "\dsParams.xsd")
        Assert.AreEqual(Folder, Params.Tables("tblParams").Rows(0)("ClientsPath"))
        Assert.AreEqual(Folder, ClientsPath)
    End Sub

    ''' <summary>The clients list narrows to the title searched.</summary>
    <Test>
    Public Sub ClientsListSearchesByTitle()
        Dim AFM As String = NewDataFile(Title:="Σύλλογος Αναζήτησης")
        NewDataFile()
        Ctl(Of TextBox)(fClientsList, "txtTitle").Text = "Αναζήτησης"
        Ctl(Of Button)(fClientsList, "btnApply").PerformClick()
        Dim Items = Ctl(Of ListView)(fClientsList, "lstClients").Items.Cast(Of ListViewItem).ToList()
        Assert.AreEqual(1, Items.Count)
        Assert.AreEqual(AFM, CStr(Items(0).Tag))
    End Sub

    ''' <summary>A new data file from the empty template, connected with no users (administrator).</summary>
    <Test>
    Public Sub NewDataFileFromEmptyTemplateConnects()
        Dim AFM As String = NewDataFile()
        Reset()
        Connect(AFM)
        Assert.IsNotNull(Organization)
        Assert.AreEqual(AFM, Organization.AFM)
        Assert.IsTrue(LoggedUser.IsAdmin)
        Dim Org As DataRow = Query("SELECT Title, DOY, Address, TaxPercent, StampPercent FROM tblOrganization").Rows(0)
        Assert.AreEqual({"Σύλλογος Δοκιμής", "Α' Αθηνών", "Οδός Δοκιμής 1", 20D, 1.2D}, {Org(0), Org(1), Org(2), CDec(Org(3)), CDec(Org(4))})
        Assert.AreEqual(19, Query("SELECT COUNT(*) FROM LookupInOutGroups").Rows(0)(0))
        Assert.IsTrue(Item("mnuDisconnect").Enabled)
        Assert.IsEmpty(Messages)
    End Sub

    ''' <summary>A new data file from a built-in chart (Εμπορικός σύλλογος) holds its rows.</summary>
    <Test>
    Public Sub NewDataFileFromBuiltInTemplateHasItsChart()
        Connect(NewDataFile("empsyllog"))
        Assert.AreEqual(14, Query("SELECT COUNT(*) FROM tblBudgetDrawing").Rows(0)(0))
        Assert.AreEqual(8, Query("SELECT COUNT(*) FROM LookupOutcomeTypes").Rows(0)(0))
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblOrganization").Rows(0)(0))
    End Sub

    ''' <summary>A data file saved as a user template (without its suppliers) makes a new file with its chart.</summary>
    <Test>
    Public Sub UserTemplateMakesNewDataFile()
        Dim AFM As String = NewDataFile("empsyllog")
        ' A file in use: opened once (which brings it up to date).
        Connect(AFM)
        Disconnect()
        fClientsList = Nothing
        Dim Name As String = "Υπόδειγμα " & AFM
        SelectClient(AFM)
        WhenShown(Of frmTemplate)(Sub(F)
                                      Ctl(Of TextBox)(F, "txtTemplate").Text = Name
                                      Ctl(Of TextBox)(F, "txtDescription").Text = "Από δοκιμή"
                                      Ctl(Of Button)(F, "btnSave").PerformClick()
                                      If Not F.IsDisposed Then F.Close()
                                  End Sub)
        CType(Field(fClientsList, "mnuCreateTemplate"), ToolStripItem).PerformClick()
        StringAssert.Contains("δημιουργήθηκε με επιτυχία", Messages.Last())
        Dim FileName As String = CStr(DataTemplates.Tables("tblTemplates").Select("Title='" & Name & "'")(0)("FileName"))
        Connect(NewDataFile(FileName))
        Assert.AreEqual(14, Query("SELECT COUNT(*) FROM tblBudgetDrawing").Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM LookupSuppliers").Rows(0)(0))
    End Sub

    ''' <summary>Editing a data file's title writes it into the file and the list.</summary>
    <Test>
    Public Sub EditClientUpdatesFileAndList()
        Dim AFM As String = NewDataFile()
        SelectClient(AFM)
        WhenShown(Of frmEditClient)(Sub(F)
                                        Ctl(Of TextBox)(F, "txtTitle").Text = "Νέα Επωνυμία"
                                        Ctl(Of Button)(F, "btnSave").PerformClick()
                                    End Sub)
        CType(Field(fClientsList, "mnuEdit"), ToolStripItem).PerformClick()
        StringAssert.Contains("Η ενημέρωση ολοκληρώθηκε", Messages.Last())
        Assert.AreEqual("Νέα Επωνυμία", ClientsList.Tables("tblClients").Select("AFM='" & AFM & "'")(0)("Title"))
        Connect(AFM)
        Assert.AreEqual("Νέα Επωνυμία", Organization.Title)
    End Sub

    ''' <summary>Deleting a data file removes the file and its list row.</summary>
    <Test>
    Public Sub DeleteClientRemovesFileAndRow()
        Dim AFM As String = NewDataFile()
        SelectClient(AFM)
        CType(Field(fClientsList, "mnuDelete"), ToolStripItem).PerformClick()
        Assert.IsFalse(File.Exists(ClientsPath & AFM & ".vdb4"))
        Assert.AreEqual(0, ClientsList.Tables("tblClients").Select("AFM='" & AFM & "'").Length)
    End Sub

    ''' <summary>Importing a .vdb4 from elsewhere lists it under its ΑΦΜ and copies it in.</summary>
    <Test>
    Public Sub ImportDataFileAddsIt()
        Dim AFM As String = NewDataFile(Title:="Εισαγόμενος")
        Dim Outside As String = Path.Combine(Path.GetTempPath(), AFM & "-copy.vdb4")
        File.Copy(ClientsPath & AFM & ".vdb4", Outside, True)
        SelectClient(AFM)
        fClientsList.Delete()
        ' What the open-file dialog leaves after the user picks the file.
        CType(Field(fClientsList, "OFL"), OpenFileDialog).FileName = Outside
        Invoke(fClientsList, "ImportDataFile")
        StringAssert.Contains("Η εισαγωγή του αρχείου δεδομένων ολοκληρώθηκε", Messages.Last())
        Assert.IsTrue(File.Exists(ClientsPath & AFM & ".vdb4"))
        Assert.AreEqual("Εισαγόμενος", ClientsList.Tables("tblClients").Select("AFM='" & AFM & "'")(0)("Title"))
    End Sub

    ''' <summary>
    ''' Bringing a file up to date: an older file lacking a table, a column and with an old
    ''' procedure gets them back when it is opened.
    ''' </summary>
    <Test>
    Public Sub OpeningOlderFileBringsItUpToDate()
        Dim AFM As String = NewDataFile()
        Connect(AFM)
        Disconnect()
        Conn.ConnectionString = "Data Source='" & ClientsPath & AFM & ".vdb4'"
        Conn.Open()
        For Each Sql As String In {"DROP TABLE Translations", "ALTER TABLE tblUsers DROP COLUMN designers", "DROP PROCEDURE usp_GetOrganizationDetails",
                                   "CREATE PROCEDURE usp_GetOrganizationDetails AS SELECT 'old' AS Title"}
            Dim Cmd As New VistaDB.Provider.VistaDBCommand(Sql, Conn)
            Cmd.ExecuteNonQuery()
        Next
        Conn.Close()
        Connect(AFM)
        Assert.AreEqual("Σύλλογος Δοκιμής", Organization.Title)
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM Translations").Rows(0)(0))
        Assert.IsTrue(Query("SELECT * FROM tblUsers WHERE 1=0").Columns.Contains("designers"))
    End Sub

    ''' <summary>A user added in frmUsers must log in: a wrong password is refused, the right one enters.</summary>
    <Test>
    Public Sub UserLogsInWithPassword()
        Dim AFM As String = NewDataFile()
        Connect(AFM)
        AddUser("Δοκιμαστής Χρήστης", "abcdef1", True)
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblUsers WHERE FullName='Δοκιμαστής Χρήστης' AND isAdmin=1").Rows(0)(0))
        Disconnect()
        Reset()
        WhenShown(Of frmPassword)(Sub(F)
                                      Ctl(Of TextBox)(F, "txtPSW").Text = "λάθος"
                                      Ctl(Of Button)(F, "btnLogin").PerformClick()
                                      Ctl(Of TextBox)(F, "txtPSW").Text = "abcdef1"
                                      Ctl(Of Button)(F, "btnLogin").PerformClick()
                                  End Sub)
        Connect(AFM)
        StringAssert.Contains("δεν βρέθηκε χρήστης με αυτό το συνθηματικό", Messages.First())
        Assert.AreEqual("Δοκιμαστής Χρήστης", LoggedUser.Fullname)
        StringAssert.Contains("Δοκιμαστής Χρήστης", Item("stUser").Text)
    End Sub

    ''' <summary>frmUsers refuses a short password, and deletes a user (not oneself).</summary>
    <Test>
    Public Sub UsersRulesAndDelete()
        Connect(NewDataFile())
        AddUser("Σύντομος", "abc", True)
        StringAssert.Contains("λιγότερους από έξι", Messages.Last())
        AddUser("Πρώτος Διαχειριστής", "admin12", True)
        AddUser("Απλός Χρήστης", "simple1", False)
        Dim Users As ListView = Ctl(Of ListView)(fUsers, "lstUsers")
        Users.Items.Cast(Of ListViewItem).First(Function(I) I.Text = "Απλός Χρήστης").Selected = True
        Pump()
        Item("btnDelete").PerformClick()
        Pump()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblUsers WHERE FullName='Απλός Χρήστης'").Rows(0)(0))
        Assert.AreEqual(1, Users.Items.Count)
        fUsers.Close()
    End Sub

    ''' <summary>Choosing the financial year in frmLogin sets the session's year and the menus.</summary>
    <Test>
    Public Sub ChoosingYearOpensIt()
        Dim AFM As String = NewDataFileWithYear()
        Disconnect()
        Connect(AFM, False)
        Dim Years As ComboBox = Ctl(Of ComboBox)(fLogin, "cboBudgetYear")
        Assert.AreEqual(1, Years.Items.Count)
        Ctl(Of Button)(fLogin, "btnEnter").PerformClick()
        WaitFor(Function() fLogin Is Nothing, 10, "frmLogin closing")
        Assert.AreEqual(Now.Year, Organization.Budget.BudgetYear)
        StringAssert.Contains(Now.Year & " (Ενεργό)", Item("stBudgetYear").Text)
        Assert.IsTrue(Item("mnuCashDesk").Enabled)
    End Sub

    ''' <summary>File → Αποσύνδεση closes the windows and ends the session.</summary>
    <Test>
    Public Sub DisconnectEndsSession()
        Connect(NewDataFile())
        Menu("mnuUsers")
        Menu("mnuDisconnect")
        Assert.IsNull(Organization)
        Assert.IsNull(fUsers)
        Assert.AreEqual(0, fMain.MdiChildren.Length)
        Assert.IsFalse(Item("mnuDisconnect").Enabled)
        Assert.AreEqual("Χωρίς σύνδεση", Item("stUser").Text)
    End Sub

    ''' <summary>The organisation's phone saved in frmOrganization is kept in the data file.</summary>
    <Test>
    Public Sub OrganizationDetailsAreSaved()
        Connect(NewDataFile())
        Menu("mnuOrganization")
        WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
        Ctl(Of TextBox)(fOrganization, "txtPhone").Text = "2101234567"
        Item("btnSave").PerformClick()
        Pump()
        Assert.AreEqual("2101234567", Query("SELECT Phone FROM tblOrganization").Rows(0)(0))
        Assert.AreEqual("2101234567", Organization.Phone)
    End Sub

    ''' <summary>A renamed signature title is saved in Translations.</summary>
    <Test>
    Public Sub TranslationsAreSaved()
        Connect(NewDataFile())
        WhenShown(Of frmTranslations)(Sub(F)
                                          Ctl(Of TextBox)(F, "txtSignPresident").Text = "Η ΠΡΟΕΔΡΟΣ"
                                          Ctl(Of Button)(F, "btnSave").PerformClick()
                                          F.Close()
                                      End Sub)
        Menu("mnuChangeNames")
        StringAssert.Contains("Η αποθήκευση ολοκληρώθηκε", Messages.Last())
        Assert.AreEqual("Η ΠΡΟΕΔΡΟΣ", Query("SELECT SignPresident FROM Translations").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Logging turned on in frmUsers records actions in tblLog; frmLogger
    ''' lists them, deletes one entry and empties the log.
    ''' </summary>
    <Test>
    Public Sub ActionLogIsKeptListedAndDeleted()
        Connect(NewDataFile())
        Menu("mnuUsers")
        Ctl(Of Button)(fUsers, "btnLogging").PerformClick()
        StringAssert.Contains("ενεργοποίηση καταγραφής ενεργειών ολοκληρώθηκε", Messages.Last())
        Assert.IsTrue(EnableLogging)
        AddUser("Καταγεγραμμένος", "logged1", True)
        LogUserAction(UserActions.UpdateOrganzation, "δοκιμή")
        fUsers.Close()
        Menu("mnuLog")
        Ctl(Of Button)(fLogger, "btnSearch").PerformClick()
        Dim Log As ListView = Ctl(Of ListView)(fLogger, "lstLog")
        Dim Before As Integer = Log.Items.Count
        Assert.AreEqual(CInt(Query("SELECT COUNT(*) FROM tblLog").Rows(0)(0)), Before)
        Assert.IsTrue(Log.Items.Cast(Of ListViewItem).Any(Function(I) I.SubItems(3).Text = "δοκιμή"))
        Log.Items(0).Selected = True
        Pump()
        CType(Field(fLogger, "mnuDelete"), ToolStripItem).PerformClick()
        ' The deleted entry goes; its deletion is logged in its place.
        Assert.AreEqual(Before, CInt(Query("SELECT COUNT(*) FROM tblLog").Rows(0)(0)))
        Assert.AreEqual(Before - 1, Log.Items.Count)
        CType(Field(fLogger, "mnuDeleteAll"), ToolStripItem).PerformClick()
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblLog").Rows(0)(0))
        Assert.AreEqual(0, Log.Items.Count)
        Assert.IsEmpty(Errors)
    End Sub

    ''' <summary>Logged errors are listed, one is deleted, the rest sent to the support service.</summary>
    <Test>
    Public Sub ErrorLogListsDeletesAndSends()
        Connect(NewDataFile())
        Dim Mark As String = "Σφάλμα δοκιμής " & Guid.NewGuid().ToString("N")
        For i As Integer = 1 To 2
            LogError(New StackTrace, "StartTests", Mark & " " & i)
        Next
        Menu("mnuErrorLog")
        Dim Items As ListView = Ctl(Of ListView)(fErrorLog, "lstItems")
        Dim Mine = Items.Items.Cast(Of ListViewItem).Where(Function(I) I.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(S) S.Text.StartsWith(Mark))).ToList()
        Assert.AreEqual(2, Mine.Count)
        Dim Count As Integer = Items.Items.Count
        Mine(0).Selected = True
        Invoke(fErrorLog, "DeleteEntries")
        Assert.AreEqual(Count - 1, Items.Items.Count)
        Ctl(Of LinkLabel)(fErrorLog, "lnkSendErrors").Enabled = True
        Invoke(fErrorLog, "lnkSendErrors_LinkClicked", Nothing, Nothing)
        StringAssert.Contains("στάλθηκαν με επιτυχία", Messages.Last())
        Dim Kept As New dsErrors
        Kept.ReadXml(Globals.clsSettings.AppDataPath & "\ErrorLog.xsd", XmlReadMode.ReadSchema)
        Assert.AreEqual(0, Kept.Tables("tblErrors").Select("ErrorSent=false").Length)
        Assert.AreEqual(1, Kept.Tables("tblErrors").Select("MSG LIKE '" & Mark & "*'").Length)
        ' The support service's stand-in keeps the one sent.
        Assert.AreEqual(1, Text.RegularExpressions.Regex.Matches(File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("ZENRALIA_SERVICES_DATA"), "errors.xml")), Mark).Count)
        fErrorLog.Close()
    End Sub

    ''' <summary>Εργαλεία → Υποδείγματα εγγράφων saves the chosen template as a readable .rtf.</summary>
    <Test>
    Public Sub DocumentTemplateIsSavedAsRtf()
        Dim Doc As ToolStripItem = CType(Item("mnuDocTemplates"), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).First(Function(I) I.Text = "Πρακτικό λήψης αποφάσεων")
        Dim Saved As String = Globals.clsSettings.TempPath & "\PraktLipsApof.rtf"
        If File.Exists(Saved) Then File.Delete(Saved)
        Doc.PerformClick()
        Pump()
        Dim Box As New RichTextBox
        Box.LoadFile(Saved)
        StringAssert.Contains("Πρακτικό", Box.Text)
    End Sub

    ''' <summary>Help → Έλεγχος για νέες εκδόσεις reports no download for this unlicensed copy.</summary>
    <Test>
    Public Sub UpdateCheckOffersNothingToUnlicensedCopy()
        Menu("mnuCheckForUpdates")
        WaitFor(Function() Field(fUpdates, "UpdateAction").ToString() = "FetchUpdatesInfo" AndAlso Not CType(Field(fUpdates, "BWG"), ComponentModel.BackgroundWorker).IsBusy, 30, "the update service's answer")
        Assert.AreEqual("", Exc)
        ' No service error or closed service is reported (Mono's WebBrowser keeps no page to read).
        Assert.AreEqual("", Ctl(Of Label)(fUpdates, "lblExpiration").Text)
        Assert.IsFalse(Ctl(Of Button)(fUpdates, "btnCheckNow").Enabled)
        fUpdates.Close()
    End Sub

    ''' <summary>Help → Πληροφορίες λογισμικού shows the program's title and version.</summary>
    <Test>
    Public Sub AboutShowsTitleAndVersion()
        Menu("mnuAbout")
        WaitFor(Function() fInfo IsNot Nothing AndAlso fInfo.Visible, 10, "frmInfo")
        StringAssert.Contains(GetType(frmMain).Assembly.GetName().Version.ToString(), Ctl(Of Label)(fInfo, "lblVersion").Text)
        Assert.IsNotEmpty(Ctl(Of Label)(fInfo, "lblTitle").Text)
        Ctl(Of Button)(fInfo, "btnClose").PerformClick()
        Pump()
        Assert.IsNull(fInfo)
    End Sub

    ''' <summary>Rules: ΑΦΜ check digit, 1/0 for bits, Greek capitals to Latin, card numbers (Luhn).</summary>
    <Test>
    Public Sub ValidationRules()
        Assert.IsTrue(CheckAFM("094014201"))
        Assert.IsFalse(CheckAFM("094014202"))
        Assert.IsFalse(CheckAFM("12345678"))
        Assert.IsFalse(CheckAFM("000000000"))
        Assert.AreEqual({CByte(1), CByte(0)}, {ToByte(True), ToByte(False)})
        Assert.AreEqual("ABK-12", GreekCharToASCII("ΑΒΚ-12"))
        Assert.IsTrue(CreditCardUtility.IsValidNumber("4111 1111 1111 1111"))
        Assert.IsFalse(CreditCardUtility.IsValidNumber("4111111111111112"))
    End Sub

    ''' <summary>Rules: a date must lie between the previous and the next document's dates.</summary>
    <Test>
    Public Sub CompareDatesKeepsOrder()
        Dim Prev As Date = New Date(2024, 3, 10), [Next] As Date = New Date(2024, 3, 20)
        Assert.IsFalse(CompareDates(New Date(2024, 3, 9), Prev, [Next], FormStates.Edit, Purposes.INCOME).Result)
        Assert.IsFalse(CompareDates(New Date(2024, 3, 21), Prev, [Next], FormStates.Edit, Purposes.INCOME).Result)
        Assert.IsTrue(CompareDates(New Date(2024, 3, 15), Prev, [Next], FormStates.Edit, Purposes.INCOME).Result)
        GreekCulture()
    End Sub

    ''' <summary>Rules (SortListItems): a column click in the clients list sorts ascending, a second click descending.</summary>
    <Test>
    Public Sub ColumnClickSortsList()
        NewDataFile(Title:="Β Σύλλογος")
        NewDataFile(Title:="Α Σύλλογος")
        Dim List As ListView = Ctl(Of ListView)(fClientsList, "lstClients")
        Dim Titles As Func(Of String()) = Function() List.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).Where(Function(T) T.EndsWith(" Σύλλογος")).ToArray()
        Invoke(fClientsList, "lstClients_ColumnClick", List, New ColumnClickEventArgs(0))
        Assert.AreEqual({"Α Σύλλογος", "Β Σύλλογος"}, Titles())
        Invoke(fClientsList, "lstClients_ColumnClick", List, New ColumnClickEventArgs(0))
        Assert.AreEqual({"Β Σύλλογος", "Α Σύλλογος"}, Titles())
    End Sub

    ''' <summary>A report window's Αποθήκευση (myMod.SaveReportAs) writes the file the user names.</summary>
    <Test>
    Public Sub SaveReportAsWritesFile()
        Dim Target As String = Path.Combine(Path.GetTempPath(), "report-" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim Dialog As New SaveFileDialog
        Dim Report As New Stimulsoft.Report.StiReport
        Report.Load(ReportRes.clsReports.LogReport)
        Report.Render(False)
        X11.AnswerFileDialog(Dialog, Target)
        SaveReportAs(Report, Dialog, "Αναφορά")
        Assert.IsTrue(File.Exists(Target))
        Assert.Greater(New FileInfo(Target).Length, 0)
    End Sub

    Private Function Item(ByVal Name As String) As ToolStripItem
        Return CType(Field(fMain, Name), ToolStripItem)
    End Function

    Private Sub SelectClient(ByVal AFM As String)
        OpenClientsList()
        Ctl(Of ListView)(fClientsList, "lstClients").Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = AFM).Selected = True
        Pump()
    End Sub

    ''' <summary>Διαχείριση → Χρηστών, a new user saved from the toolbar.</summary>
    Private Sub AddUser(ByVal Name As String, ByVal Password As String, ByVal Admin As Boolean)
        If fUsers Is Nothing Then Menu("mnuUsers")
        fUsers.CreateNew()
        Ctl(Of TextBox)(fUsers, "txtFullName").Text = Name
        Ctl(Of TextBox)(fUsers, "txtPSW").Text = Password
        Ctl(Of CheckBox)(fUsers, "chkIsActive").Checked = True
        Ctl(Of CheckBox)(fUsers, "chkIsAdmin").Checked = Admin
        fUsers.Activate()
        Pump()
        Item("btnSave").PerformClick()
        Pump()
    End Sub

    ''' <summary>The X windows of this display: find by name, close as a window manager does, click.</summary>
    Friend NotInheritable Class X11
        <StructLayout(LayoutKind.Explicit, Size:=192)>
        Private Structure ClientMessage
            <FieldOffset(0)> Public Type As Integer
            <FieldOffset(32)> Public Window As IntPtr
            <FieldOffset(40)> Public MessageType As IntPtr
            <FieldOffset(48)> Public Format As Integer
            <FieldOffset(56)> Public Data0 As IntPtr
        End Structure
        Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal Name As IntPtr) As IntPtr
        Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Name As String, ByVal OnlyIfExists As Boolean) As IntPtr
        Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Propagate As Boolean, ByVal Mask As IntPtr, ByRef E As ClientMessage) As Integer
        Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal Display As IntPtr) As Integer

        Private Shared Function Run(ByVal Args As String) As String
            Using P As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                Dim Output As String = P.StandardOutput.ReadToEnd()
                P.WaitForExit()
                Return Output
            End Using
        End Function

        ''' <summary>The first window whose name contains Text (Mono names each control's window by its text).</summary>
        Public Shared Function Find(ByVal Text As String) As String
            For Each Id As String In Run("search --name .").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                If Run("getwindowname " & Id).Contains(Text) Then Return Id
            Next
            Return Nothing
        End Function

        Public Shared Sub Close(ByVal Id As String)
            Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
            Dim Message As New ClientMessage With {.Type = 33, .Window = New IntPtr(Long.Parse(Id)), .MessageType = XInternAtom(Display, "WM_PROTOCOLS", False), .Format = 32, .Data0 = XInternAtom(Display, "WM_DELETE_WINDOW", False)}
            XSendEvent(Display, Message.Window, False, IntPtr.Zero, Message)
            XCloseDisplay(Display)
        End Sub

        Public Shared Sub Click(ByVal Id As String)
            Run("mousemove --window " & Id & " 5 5 click 1")
        End Sub

        ''' <summary>
        ''' Answers the file dialog when it shows (Mono shows a form of its own): the name typed in
        ''' and its Save button clicked.
        ''' </summary>
        Public Shared Sub AnswerFileDialog(ByVal Dialog As FileDialog, ByVal FileName As String)
            Dim T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   Dim Shown As Form = TryCast(Field(Dialog, "form"), Form)
                                   If Shown Is Nothing OrElse Not Shown.Visible Then Exit Sub
                                   T.Stop()
                                   CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = FileName
                                   CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                               End Sub
            T.Start()
        End Sub
    End Class
End Class
