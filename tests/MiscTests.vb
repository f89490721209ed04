''' <summary>
''' Switching years and windows, the organisation logo, SQL scripts, the action-log report and the
''' updates window from the tray, behind the licence check.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MiscTests
    <SetUp>
    Public Sub Start()
        StartProgram()
        If fClientsList IsNot Nothing AndAlso fClientsList.IsDisposed Then fClientsList = Nothing
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>Choosing the other year in the toolbar combo closes the open windows and opens that year.</summary>
    <Test>
    Public Sub ToolbarComboSwitchesYear()
        Dim AFM As String = NewDataFile()
        Connect(AFM)
        AddYear(2025, False)
        AddYear(2026, False)
        Disconnect()
        ConnectYear(AFM, 2025)
        Menu("mnuUsers")
        Dim Years As ToolStripComboBox = CType(Field(fMain, "cboBudgetYears"), ToolStripComboBox)
        Assert.IsTrue(Years.Visible)
        Years.SelectedItem = Years.Items.Cast(Of cComboItem).First(Function(I) I.ID = 2026)
        WaitFor(Function() fLogin Is Nothing, 10, "frmLogin closing")
        Assert.IsTrue(Messages.Any(Function(M) M.StartsWith("Έχετε επιλέξει την αλλαγή οικονομικης χρήσης")))
        Assert.AreEqual(2026, Organization.Budget.BudgetYear)
        Assert.IsNull(fUsers)
        StringAssert.Contains("2026", CType(Field(fMain, "stBudgetYear"), ToolStripItem).Text)
    End Sub

    ''' <summary>The Παράθυρο menu lists the open windows; choosing one activates it.</summary>
    <Test>
    Public Sub WindowMenuActivatesWindow()
        Connect(NewDataFile())
        Menu("mnuUsers")
        Menu("mnuLog")
        Dim Window As ToolStripMenuItem = CType(Field(fMain, "mnuWindow"), ToolStripMenuItem)
        Window.ShowDropDown()
        Pump()
        Dim Items = Window.DropDownItems.Cast(Of ToolStripItem).ToList()
        Assert.IsTrue(Items.Any(Function(I) I.Text.Contains(fLogger.Text)))
        Items.First(Function(I) I.Text.Contains(fUsers.Text)).PerformClick()
        Window.HideDropDown()
        Pump()
        Assert.AreSame(fUsers, fMain.ActiveMdiChild)
    End Sub

    ''' <summary>
    ''' A chosen logo is copied beside the data file and saved in frmOrganization; removing it
    ''' and saving clears it. An image above 160×160 is refused.
    ''' </summary>
    <Test>
    Public Sub OrganizationLogoSetAndRemoved()
        Connect(NewDataFile())
        Menu("mnuOrganization")
        WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
        ChooseLogo(200)
        StringAssert.Contains("υπερβαίνει τις διαστάσεις 160 Χ 160", Messages.Last())
        ChooseLogo(64)
        Save()
        Dim Logo As String = Organization.AFM & ".png"
        Assert.AreEqual(Logo, Query("SELECT LogoImage FROM tblOrganization").Rows(0)(0))
        Assert.IsTrue(File.Exists(ClientsPath & Logo))
        Assert.IsTrue(Ctl(Of PictureBox)(fOrganization, "PicLogo").Visible)
        Invoke(fOrganization, "mnuRemoveLogo_Click", Nothing, EventArgs.Empty)
        Save()
        Assert.AreEqual("", Query("SELECT LogoImage FROM tblOrganization").Rows(0)(0))
        Assert.AreEqual("", Organization.LogoImage)
    End Sub

    ''' <summary>An image above 160×160 chosen over a stored logo is refused, and the stored logo stays on save.</summary>
    <Test>
    Public Sub OversizedLogoKeepsStoredLogo()
        Connect(NewDataFile())
        Menu("mnuOrganization")
        WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
        ChooseLogo(64)
        Save()
        ChooseLogo(200)
        Save()
        Assert.AreEqual(Organization.AFM & ".png", Query("SELECT LogoImage FROM tblOrganization").Rows(0)(0))
    End Sub

    ''' <summary>Διαχείριση → Εκτέλεση SQL Script runs the script after the warning.</summary>
    <Test>
    Public Sub SqlScriptIsRun()
        Connect(NewDataFile())
        Menu("mnuExecSQL")
        Dim F As frmSQLScript = Application.OpenForms.OfType(Of frmSQLScript).Single()
        Ctl(Of TextBox)(F, "txtScript").Text = "UPDATE tblConfig SET enableLog=1"
        Ctl(Of Button)(F, "btnExecute").PerformClick()
        Pump()
        Assert.AreEqual("Το Script εκτελέστηκε με επιτυχία.", Messages.Last())
        Assert.IsTrue(CBool(Query("SELECT enableLog FROM tblConfig").Rows(0)(0)))
        F.Close()
    End Sub

    ''' <summary>frmLogger's Επισκόπηση shows the report of the entries found.</summary>
    <Test>
    Public Sub ActionLogReportShowsEntries()
        Connect(NewDataFile())
        LogUserAction(UserActions.UpdateOrganzation, "Σχόλιο αναφοράς", True)
        Menu("mnuLog")
        Ctl(Of Button)(fLogger, "btnSearch").PerformClick()
        CType(Field(fLogger, "mnuView"), ToolStripItem).PerformClick()
        WaitFor(Function() fLogReport IsNot Nothing AndAlso fLogReport.Visible, 10, "frmLogReport")
        Pump()
        StringAssert.Contains("Σχόλιο αναφοράς", Ctl(Of TextBox)(Ctl(Of Control)(fLogReport, "VW1"), "txtPage").Text)
        Assert.IsTrue(CType(Field(fMain, "btnPrint"), ToolStripItem).Enabled)
    End Sub

    ''' <summary>A click on the tray balloon opens the updates window.</summary>
    <Test>
    Public Sub TrayBalloonOpensUpdates()
        fMain.Notify("Η οικονομική χρήση δεν έχει κλείσει", "Υπενθύμιση", frmMain.InfoTypes.Warning)
        Invoke(fMain, "NOTIF_BalloonTipClicked", Field(fMain, "NOTIF"), EventArgs.Empty)
        WaitFor(Function() fUpdates IsNot Nothing AndAlso fUpdates.Visible, 10, "frmUpdates")
        WaitFor(Function() Not CType(Field(fUpdates, "BWG"), ComponentModel.BackgroundWorker).IsBusy, 30, "the update check")
        fUpdates.Close()
        Pump()
    End Sub

    ''' <summary>Picks a Size×Size PNG in frmOrganization's image dialog (the hint's click).</summary>
    Private Sub ChooseLogo(ByVal Size As Integer)
        Dim Png As String = Path.Combine(Path.GetTempPath(), "logo-" & Guid.NewGuid().ToString("N") & ".png")
        Using B As New Drawing.Bitmap(Size, Size)
            B.Save(Png, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim Dialog As FileDialog = CType(Field(fOrganization, "OFL"), FileDialog)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim Shown As Form = TryCast(Field(Dialog, "form"), Form)
                               If Shown Is Nothing OrElse Not Shown.Visible Then Exit Sub
                               T.Stop()
                               CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = Png
                               CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                           End Sub
        T.Start()
        Invoke(fOrganization, "lblLogoHint_Click", Nothing, EventArgs.Empty)
        Pump()
    End Sub

    Private Sub Save()
        fOrganization.Activate()
        CType(Field(fMain, "btnSave"), ToolStripItem).PerformClick()
        Pump()
        Assert.AreEqual("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", Messages.Last())
    End Sub
End Class
