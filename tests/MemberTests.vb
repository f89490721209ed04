''' <summary>Members and friends registers (jobs J33–J68) and the fees price list (J146–J150).</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MemberTests
    <SetUp>
    Public Sub Start()
        StartProgram()
        ' NUnit gives each test the runner's culture back; the program sets Greek once at start.
        GreekCulture()
        Reset()
        ' Tests of the fees need a financial year with budget codes.
        If TestContext.CurrentContext.Test.Properties("Category").Contains("Year") Then NewDataFileWithYear() Else Connect(NewDataFile())
    End Sub

    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>The register (or the friends list) as the main window's menu opens it.</summary>
    Private Function OpenIndex(Optional ByVal Friends As Boolean = False) As frmMembersIndex
        Menu(If(Friends, "mnuFriends", "mnuMembers"))
        WaitFor(Function() If(Friends, fFriendsIndex, fMembersIndex) IsNot Nothing, 10, "members index")
        Return If(Friends, fFriendsIndex, fMembersIndex)
    End Function

    ''' <summary>Activates a child window and clicks a button of the main toolbar for it.</summary>
    Private Sub Toolbar(ByVal F As Form, ByVal Button As String)
        F.Activate()
        Pump()
        ActivatedForm = F
        Menu(Button)
    End Sub

    ''' <summary>New entry from the index's own New, filled by Fill and saved with the toolbar.</summary>
    Private Sub NewPerson(ByVal Index As frmMembersIndex, ByVal First As String, ByVal Last As String, Optional ByVal Fill As Action(Of frmMember) = Nothing)
        Index.CreateNew()
        Pump()
        Dim F As frmMember = If(Index Is fMembersIndex, fMember, fFriend)
        Ctl(Of TextBox)(F, "txtFirstName").Text = First
        Ctl(Of TextBox)(F, "txtLastName").Text = Last
        If Fill IsNot Nothing Then Fill(F)
        Toolbar(F, "btnSave")
    End Sub

    ''' <summary>Search in the index with its own button; returns the grid.</summary>
    Private Function Search(ByVal Index As frmMembersIndex, Optional ByVal Keyword As String = "") As DataGridView
        Ctl(Of TextBox)(Index, "txtKeyword").Text = Keyword
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(Index, "grdMembers")
    End Function

    ''' <summary>Selects the grid row of this person in the index.</summary>
    Private Sub SelectRow(ByVal Grid As DataGridView, ByVal LastName As String)
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("LastName").Value) = LastName).Selected = True
    End Sub

    ''' <summary>Answers the next file dialog (Mono's own dialog form) with this file.</summary>
    Private Sub ChooseFile(ByVal FileName As String)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               Dim D As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(X) X.GetType().Name = "DialogForm" AndAlso X.Visible)
                               If D Is Nothing Then Return
                               T.Stop()
                               Dim Dialog As Object = Field(D, "owner")
                               CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = FileName
                               CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                           End Sub
        T.Start()
    End Sub

    ''' <summary>The text a report window's viewer shows.</summary>
    Private Function ReportText(ByVal F As Form, Optional ByVal Viewer As String = "VW1") As String
        Return Ctl(Of Control)(F, Viewer).Controls.OfType(Of TextBoxBase).First().Text
    End Function

    ''' <summary>Designs the register's (or list's) own fields with Διαχείριση → Σχεδίαση…, saved with the toolbar.</summary>
    Private Sub DesignFields(ByVal Friends As Boolean, ByVal Design As Action(Of frmPersonFields))
        Menu(If(Friends, "mnuFriendFields", "mnuMemberFields"))
        Dim F As frmPersonFields = If(Friends, fFriendFields, fMemberFields)
        Design(F)
        Toolbar(F, "btnSave")
        F.Close()
    End Sub

    ''' <summary>A text field of the design: label, validation (ValidateTextFieldAs) and required.</summary>
    Private Sub TextField(ByVal F As frmPersonFields, ByVal Name As String, ByVal Label As String, Optional ByVal ValidateAs As Integer = 0, Optional ByVal Required As Boolean = False)
        Ctl(Of TextBox)(F, "TXT" & Name).Text = Label
        Dim Vas As ComboBox = Ctl(Of ComboBox)(F, "VAS" & Name)
        Vas.SelectedItem = Vas.Items.Cast(Of cComboItem).First(Function(I) I.ID = ValidateAs)
        Ctl(Of CheckBox)(F, "REQTXT" & Name).Checked = Required
    End Sub

    ''' <summary>J33/J34: a new member is saved from the register's New, found by its surname, edited from the grid.</summary>
    <Test>
    Public Sub CreateSearchAndEditMember()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Γιώργος", "Δοκιμάκης", Sub(F) Ctl(Of TextBox)(F, "txtEmail").Text = "g@example.gr")
        StringAssert.Contains("Η καταχώρηση νέου μέλους ολοκληρώθηκε με επιτυχία.", String.Join("|", Messages))
        Dim Grid As DataGridView = Search(Index, "Δοκιμάκ*")
        Assert.AreEqual(1, Grid.Rows.Count)
        SelectRow(Grid, "Δοκιμάκης")
        CType(Field(Index, "mnuEdit"), ToolStripMenuItem).PerformClick()
        Pump()
        Assert.AreEqual("g@example.gr", Ctl(Of TextBox)(fMember, "txtEmail").Text)
        Ctl(Of TextBox)(fMember, "txtPhone").Text = "2101234567"
        Toolbar(fMember, "btnSave")
        StringAssert.Contains("Η ενημέρωση των στοιχείων του επιλεγμένου μέλους ολοκληρώθηκε", Messages.Last())
        Assert.AreEqual("2101234567", Query("SELECT Phone FROM tblMembers WHERE LastName='Δοκιμάκης'").Rows(0)(0))
    End Sub

    ''' <summary>J35: only the member with the highest number can be deleted.</summary>
    <Test>
    Public Sub DeleteOnlyTheLastMember()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Άννα", "Πρώτη")
        NewPerson(Index, "Άννα", "Δεύτερη")
        fMember.Close()
        Dim Grid As DataGridView = Search(Index, "*")
        SelectRow(Grid, "Πρώτη")
        CType(Field(Index, "mnuDelete"), ToolStripMenuItem).PerformClick()
        StringAssert.Contains("Δεν είναι το τελευταίο κατά αύξοντα αριθμό", Messages.Last())
        SelectRow(Grid, "Δεύτερη")
        CType(Field(Index, "mnuDelete"), ToolStripMenuItem).PerformClick()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblMembers WHERE LastName='Δεύτερη'").Rows(0)(0))
        Assert.AreEqual(1, Grid.Rows.Count)
    End Sub

    ''' <summary>J36: a photo chosen in the photo window is stored as mem_&lt;id&gt;.jpg on save, and removed with its link.</summary>
    <Test>
    Public Sub MemberPhoto()
        Dim Jpg As String = Path.Combine(Path.GetTempPath(), "zr-photo.jpg")
        Using B As New Drawing.Bitmap(300, 200)
            B.Save(Jpg, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Νίκος", "Φωτογράφος", Sub(F)
                                                       Invoke(F, "lnkPhoto_LinkClicked", Nothing, Nothing)
                                                       Pump()
                                                       ChooseFile(Jpg)
                                                       Invoke(fMemberPhoto, "lnkInsertPhoto_LinkClicked", Nothing, Nothing)
                                                       Pump()
                                                   End Sub)
        StringAssert.Contains("300 X 200", String.Join("|", Messages))
        Dim Id As Integer = CInt(Query("SELECT idMember FROM tblMembers WHERE LastName='Φωτογράφος'").Rows(0)(0))
        Dim Stored As String = ClientPhotosPath & "\mem_" & Id & ".jpg"
        Assert.IsTrue(File.Exists(Stored))
        ' Reopened from the register, the photo window shows the stored photo.
        SelectRow(Search(Index, "*"), "Φωτογράφος")
        CType(Field(Index, "mnuEdit"), ToolStripMenuItem).PerformClick()
        Pump()
        Assert.IsTrue(Ctl(Of LinkLabel)(fMemberPhoto, "lnkRemovePhoto").Enabled)
        Invoke(fMemberPhoto, "lnkRemovePhoto_LinkClicked", Nothing, Nothing)
        Assert.IsFalse(File.Exists(Stored))
    End Sub

    ''' <summary>J37: a document added to a saved member is stored under ClientDocumentsPath and listed in MembersDocuments.</summary>
    <Test>
    Public Sub MemberDocument()
        Dim Pdf As String = Path.Combine(Path.GetTempPath(), "zr-doc.pdf")
        File.WriteAllText(Pdf, "%PDF-1.4")
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Ελένη", "Εγγράφου")
        fMember.Close()
        SelectRow(Search(Index, "Εγγράφου"), "Εγγράφου")
        CType(Field(Index, "mnuEdit"), ToolStripMenuItem).PerformClick()
        Pump()
        WhenShown(Of frmDocument)(Sub(D)
                                      ChooseFile(Pdf)
                                      Ctl(Of Button)(D, "btnSelect").PerformClick()
                                      Ctl(Of TextBox)(D, "txtTitle").Text = "Αίτηση"
                                      Ctl(Of Button)(D, "btnSave").PerformClick()
                                  End Sub)
        Invoke(fMember, "mnuNew_Click", Nothing, Nothing)
        Dim Doc As DataRow = Query("SELECT Title, FileName, forMember FROM MembersDocuments").Rows(0)
        Assert.AreEqual("Αίτηση", Doc("Title"))
        Assert.IsTrue(CBool(Doc("forMember")))
        Assert.IsTrue(File.Exists(ClientDocumentsPath & "\" & CStr(Doc("FileName"))))
    End Sub

    ''' <summary>J41: the register's report shows the members of the last search.</summary>
    <Test>
    Public Sub MembersReport()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Κώστας", "Αναφοράς")
        Search(Index, "*")
        CType(Field(Index, "mnuView"), ToolStripMenuItem).PerformClick()
        WaitFor(Function() fMembersReport IsNot Nothing AndAlso fMembersReport.ReportRendered, 10, "members report")
        StringAssert.Contains("Αναφοράς", ReportText(fMembersReport))
    End Sub

    ''' <summary>J42: labels for the members of the last search.</summary>
    <Test>
    Public Sub MemberLabels()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Μαρία", "Ετικέτας", Sub(F) Ctl(Of TextBox)(F, "txtAddress").Text = "Οδός Ετικετών 5")
        Search(Index, "*")
        CType(Field(Index, "mnuLabels"), ToolStripMenuItem).PerformClick()
        WaitFor(Function() fLabels IsNot Nothing AndAlso fLabels.ReportRendered, 10, "labels")
        StringAssert.Contains("Οδός Ετικετών 5", ReportText(fLabels))
    End Sub

    ''' <summary>J48: unticking a column in the settings hides it in the grid.</summary>
    <Test>
    Public Sub ChooseRegisterColumns()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Πέτρος", "Στηλών")
        Dim Grid As DataGridView = Search(Index, "*")
        Assert.IsTrue(Grid.Columns("Email").Visible)
        WhenShown(Of frmMemberSettings)(Sub(S)
                                            Dim L As ListView = S.Controls.OfType(Of ListView).First()
                                            L.Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = "Email").Checked = False
                                            Pump()
                                            S.Close()
                                        End Sub)
        CType(Field(Index, "mnuSettings"), ToolStripMenuItem).PerformClick()
        Assert.IsFalse(Grid.Columns("Email").Visible)
    End Sub

    ''' <summary>J50: a designed field with ΑΦΜ validation appears on the member form; an invalid ΑΦΜ is refused, a valid one stored.</summary>
    <Test>
    Public Sub DesignMemberFields()
        DesignFields(False, Sub(F) TextField(F, "001", "Α.Φ.Μ.", 1))
        Assert.AreEqual("Α.Φ.Μ.", Query("SELECT Label FROM MemberFields WHERE FieldName='TXT001'").Rows(0)(0))
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Σοφία", "Πεδίων", Sub(F) Ctl(Of TextBox)(F, "TXT001").Text = "123456789")
        StringAssert.Contains("Η τιμή στο πεδίο Α.Φ.Μ. δεν είναι έγκυρη.", Messages.Last())
        Ctl(Of TextBox)(fMember, "TXT001").Text = NewAFM()
        Toolbar(fMember, "btnSave")
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblMembers WHERE LastName='Πεδίων'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A fee through Διαχείριση → Τιμοκαταλόγου εισφορών and the toolbar's New: the Code-th budget code
    ''' that has member income types, its first reason, every 12 months (or unpredictable).
    ''' </summary>
    Private Sub NewFee(ByVal Title As String, ByVal Amount As Decimal, Optional ByVal Code As Integer = 1, Optional ByVal Unpredict As Boolean = False)
        If fPriceList Is Nothing Then Menu("mnuPriceList")
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Ctl(Of TextBox)(P, "txtTitle").Text = Title
                                       Ctl(Of ComboBox)(P, "cboBudgetCodes").SelectedIndex = Code
                                       Ctl(Of ComboBox)(P, "cboIncomeType").SelectedIndex = 1
                                       Ctl(Of CheckBox)(P, "chkUnpredictable").Checked = Unpredict
                                       If Not Unpredict Then Ctl(Of NumericUpDown)(P, "NumMonths").Value = 12
                                       Ctl(Of TextBox)(P, "txtAmount").Text = Amount.ToString()
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                   End Sub)
        Toolbar(fPriceList, "btnNew")
    End Sub

    ''' <summary>Selects the price-list rows (all when no title is given).</summary>
    Private Function SelectFees(ByVal ParamArray Titles() As String) As DataGridView
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fPriceList, "grdMoneyFields")
        Grid.ClearSelection()
        For Each R As DataGridViewRow In Grid.Rows
            R.Selected = Titles.Length = 0 OrElse Titles.Contains(CStr(R.Cells("Title").Value))
        Next
        Return Grid
    End Function

    ''' <summary>Clicks an item of a form's right-click menu.</summary>
    Private Sub Click(ByVal F As Form, ByVal Item As String)
        CType(Field(F, Item), ToolStripMenuItem).PerformClick()
        Pump()
    End Sub

    ''' <summary>A manual charge from the card's toolbar New (frmCharge) with the first offered fee.</summary>
    Private Sub Charge(ByVal Card As frmMemberRecord, ByVal Amount As String, Optional ByVal Times As Integer = 1)
        WhenShown(Of frmCharge)(Sub(C)
                                    Ctl(Of ComboBox)(C, "cboPriceItems").SelectedIndex = 1
                                    Ctl(Of TextBox)(C, "txtAmount").Text = Amount
                                    Ctl(Of NumericUpDown)(C, "RepeatCharges").Value = Times
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                End Sub)
        Toolbar(Card, "btnNew")
    End Sub

    ''' <summary>Opens the charges–credits card of this member from the register.</summary>
    Private Function OpenRecord(ByVal Index As frmMembersIndex, ByVal LastName As String) As frmMemberRecord
        SelectRow(Search(Index, "*"), LastName)
        Click(Index, "mnuRecord")
        Return fMemberRecord
    End Function

    ''' <summary>A member with an unpredictable fee charged once, the register left open.</summary>
    Private Function ChargedMember(ByVal LastName As String, ByVal Amount As String) As frmMembersIndex
        NewFee("Έκτακτη εισφορά", 0, 2, True)
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Μέλος", LastName)
        fMember.Close()
        Charge(OpenRecord(Index, LastName), Amount)
        Return Index
    End Function

    ''' <summary>J146: a fee is created and edited in the price list.</summary>
    <Test, Category("Year")>
    Public Sub CreateAndEditFee()
        NewFee("Ετήσια συνδρομή", 30)
        StringAssert.Contains("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Dim Fee As DataRow = Query("SELECT Title, Amount, Period, isUnpredict, idBudget FROM PriceList").Rows(0)
        Assert.AreEqual(30D, CDec(Fee("Amount")))
        Assert.AreEqual(12, CInt(Fee("Period")))
        Assert.AreEqual(Organization.Budget.IdBudget, CInt(Fee("idBudget")))
        Assert.AreEqual(1, SelectFees("Ετήσια συνδρομή").SelectedRows.Count)
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Assert.AreEqual("Ετήσια συνδρομή", Ctl(Of TextBox)(P, "txtTitle").Text)
                                       Ctl(Of TextBox)(P, "txtAmount").Text = "40"
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                   End Sub)
        Click(fPriceList, "mnuEdit")
        Assert.AreEqual(40D, CDec(Query("SELECT Amount FROM PriceList").Rows(0)(0)))
    End Sub

    ''' <summary>J147: a selected fee is deleted with the toolbar's Delete.</summary>
    <Test, Category("Year")>
    Public Sub DeleteFee()
        NewFee("Εγγραφή", 10)
        SelectFees("Εγγραφή")
        Toolbar(fPriceList, "btnDelete")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM PriceList").Rows(0)(0))
        Assert.AreEqual(0, SelectFees().Rows.Count)
    End Sub

    ''' <summary>J148/J38: a fee assigned to all members shows ticked on an active member's form; removed from all again.</summary>
    <Test, Category("Year")>
    Public Sub AssignFeeToAllMembers()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Ιωάννα", "Ενεργή")
        NewPerson(Index, "Ιάκωβος", "Ανενεργός", Sub(F)
                                                     Ctl(Of CheckBox)(F, "chkIsActive").Checked = False
                                                     Ctl(Of TextBox)(F, "txtDeactivateReason").Text = "Αποχώρηση"
                                                 End Sub)
        fMember.Close()
        NewFee("Ετήσια συνδρομή", 30)
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuAssignToMems")
        Assert.AreEqual("Η αντιστοίχηση των εισφορών ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
        SelectRow(Search(Index, "Ενεργή"), "Ενεργή")
        Click(Index, "mnuEdit")
        Assert.IsTrue(Ctl(Of ListView)(fMember, "lstIncomes").Items.Cast(Of ListViewItem).Single().Checked)
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuUnAssignFromMems")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>J149/J47: fees copied in the price list are pasted onto the selected members.</summary>
    <Test, Category("Year")>
    Public Sub CopyAndPasteFees()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Άρης", "Πρώτος")
        NewPerson(Index, "Άρης", "Δεύτερος")
        NewPerson(Index, "Άρης", "Τρίτος")
        fMember.Close()
        NewFee("Ετήσια συνδρομή", 30)
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuCopy")
        Dim Grid As DataGridView = Search(Index, "*")
        Index.Activate()
        Pump()
        Assert.IsTrue(Grid.MultiSelect)
        Grid.ClearSelection()
        For Each R As DataGridViewRow In Grid.Rows
            R.Selected = CStr(R.Cells("LastName").Value) <> "Τρίτος"
        Next
        Click(Index, "mnuPaste")
        Assert.AreEqual("Η επικόλληση των εισφορών ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>J150: the price-list report lists the fees.</summary>
    <Test, Category("Year")>
    Public Sub PriceListReport()
        NewFee("Ετήσια συνδρομή", 30)
        Click(fPriceList, "mnuPrint")
        WaitFor(Function() fPriceListReport IsNot Nothing AndAlso fPriceListReport.ReportRendered, 10, "price list report")
        StringAssert.Contains("Ετήσια συνδρομή", ReportText(fPriceListReport))
    End Sub

    ''' <summary>J38: a fee ticked on the member's form with its own start date is kept in MemberPrices.</summary>
    <Test, Category("Year")>
    Public Sub MemberFeeWithStartDate()
        NewFee("Ετήσια συνδρομή", 30)
        Dim Start As New Date(Organization.Budget.BudgetYear, 3, 1)
        NewPerson(OpenIndex(), "Λίνα", "Εισφοράς", Sub(F)
                                                       Dim Fee As ListViewItem = Ctl(Of ListView)(F, "lstIncomes").Items(0)
                                                       Fee.Checked = True
                                                       Fee.Selected = True
                                                       WhenShown(Of frmMemberPriceSttings)(Sub(S)
                                                                                               Ctl(Of DateTimePicker)(S, "DateStart").Value = Start
                                                                                               Ctl(Of Button)(S, "btnAccept").PerformClick()
                                                                                           End Sub)
                                                       Click(F, "mnuEdit")
                                                   End Sub)
        Dim Row As DataRow = Query("SELECT DateStart, idBudget FROM MemberPrices").Rows(0)
        Assert.AreEqual(Start, CDate(Row("DateStart")).Date)
        Assert.AreEqual(Organization.Budget.IdBudget, CInt(Row("idBudget")))
    End Sub

    ''' <summary>J43/J44: charges of an unpredictable fee (twice) show on the card and raise the due amount; one is deleted; the card prints.</summary>
    <Test, Category("Year")>
    Public Sub ChargesOnMemberRecord()
        Dim Index As frmMembersIndex = ChargedMember("Χρεώσεων", "10")
        Dim Card As frmMemberRecord = fMemberRecord
        Charge(Card, "10", 2)
        Assert.AreEqual(3, Query("SELECT COUNT(*) FROM Charges WHERE isMember=1 AND Amount=10").Rows(0)(0))
        StringAssert.Contains("30,00", Ctl(Of Label)(Card, "lblDue").Text)
        Dim Charges As DataGridView = Ctl(Of DataGridView)(Card, "grdCharges")
        Charges.ClearSelection()
        Charges.Rows.Cast(Of DataGridViewRow).First(Function(R) Not IsDBNull(R.Cells("idCharge").Value) AndAlso CInt(R.Cells("idCharge").Value) > 0).Selected = True
        Toolbar(Card, "btnDelete")
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM Charges").Rows(0)(0))
        StringAssert.Contains("20,00", Ctl(Of Label)(Card, "lblDue").Text)
        Toolbar(Card, "btnPrint")
        WaitFor(Function() fMemberRecordReport IsNot Nothing AndAlso fMemberRecordReport.ReportRendered, 10, "member record report")
        StringAssert.Contains("Έκτακτη εισφορά", ReportText(fMemberRecordReport, "vwStatement"))
    End Sub

    ''' <summary>J45: the ledger of the listed members shows each member's charges.</summary>
    <Test, Category("Year")>
    Public Sub LedgerOfListedMembers()
        Dim Index As frmMembersIndex = ChargedMember("Καθολικού", "15")
        Click(Index, "mnuAllRecords")
        WaitFor(Function() fAllMembersRecordsReport IsNot Nothing AndAlso fAllMembersRecordsReport.ReportRendered, 10, "ledger")
        Dim Text As String = ReportText(fAllMembersRecordsReport, "vwStatement")
        StringAssert.Contains("Καθολικού", Text)
        StringAssert.Contains("15", Text)
    End Sub

    ''' <summary>J46: the summary of charges for a period.</summary>
    <Test, Category("Year")>
    Public Sub ChargesSummary()
        Dim Index As frmMembersIndex = ChargedMember("Συγκεντρωτικής", "25")
        Click(Index, "mnuChargesSum")
        Ctl(Of Button)(fChargesReport, "btnRunRep").PerformClick()
        WaitFor(Function() fChargesReport.ReportRendered, 10, "charges report")
        StringAssert.Contains("Συγκεντρωτικής", ReportText(fChargesReport, "vwStatement"))
    End Sub

    ''' <summary>J49: the contributions index lists a member with a fee.</summary>
    <Test, Category("Year")>
    Public Sub ContributionsIndex()
        NewFee("Ετήσια συνδρομή", 30)
        NewPerson(OpenIndex(), "Δήμητρα", "Εισφορών")
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuAssignToMems")
        Menu("mnuCashMems")
        Ctl(Of Button)(fCashReportMems, "btnRunReport").PerformClick()
        WaitFor(Function() fCashReportMems.ReportRendered, 10, "contributions")
        Dim Text As String = ReportText(fCashReportMems)
        StringAssert.Contains("Εισφορών", Text)
        StringAssert.Contains("Ετήσια συνδρομή", Text)
    End Sub

    ''' <summary>Rules of a fee (code, reason, amount, dates; a reason serves one fee) and of a charge (a fee and an amount).</summary>
    <Test, Category("Year")>
    Public Sub FeeAndChargeRefusals()
        NewFee("Ετήσια συνδρομή", 30)
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Ctl(Of TextBox)(P, "txtAmount").Text = "0"
                                       Ctl(Of DateTimePicker)(P, "DateEnd").Checked = True
                                       Ctl(Of DateTimePicker)(P, "DateEnd").Value = Ctl(Of DateTimePicker)(P, "DateStart").Value.AddDays(-1)
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                       Ctl(Of ComboBox)(P, "cboBudgetCodes").SelectedIndex = 1
                                       Ctl(Of ComboBox)(P, "cboIncomeType").SelectedIndex = 1
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                       P.Close()
                                   End Sub)
        Toolbar(fPriceList, "btnNew")
        Dim Refusals As String = String.Join("|", Messages)
        For Each Reason As String In {"Δεν επιλέξατε κεφάλαιο προϋπολογισμού.", "Δεν επιλέξατε αιτιολογία.", "Το ποσό πρέπει να είναι μεγαλύτερο από μηδέν.",
                                      "Η ημερομηνία λήξης είναι προγενέστερη της ημερομηνίας έναρξης.", "Η αιτιολογία χρησιμοποιείται ήδη από άλλη εισφορά."}
            StringAssert.Contains(Reason, Refusals)
        Next
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM PriceList").Rows(0)(0))
        Dim Index As frmMembersIndex = ChargedMember("Αρνήσεων", "5")
        WhenShown(Of frmCharge)(Sub(C)
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                    Ctl(Of ComboBox)(C, "cboPriceItems").SelectedIndex = 1
                                    Ctl(Of TextBox)(C, "txtAmount").Text = "0"
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                    C.Close()
                                End Sub)
        Toolbar(fMemberRecord, "btnNew")
        StringAssert.Contains("Δεν έχετε επιλέξει εισφορά.", String.Join("|", Messages))
        Assert.AreEqual("Το ποσό πρέπει να είναι μεγαλύτερο του μηδενός.", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Charges").Rows(0)(0))
    End Sub
End Class
