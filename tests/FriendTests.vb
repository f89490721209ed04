''' <summary>The friends list: the members' forms opened for friends from the main window's friends menu.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FriendTests
    ''' <summary>
    ''' FriendFee creates an income reason with this title and then picks the price item's
    ''' cboIncomeType entry whose text equals it exactly, so both uses must keep the same text.
    ''' </summary>
    Const Reason As String = "Εισφορά φίλων"

    <SetUp>
    Public Sub Start()
        ' The counts the tests assert, such as exactly one FriendPrices row or two Charges rows,
        ' assume that the data file connected here holds none of those rows yet.
        StartProgram()
        Reset()
        ' Tests of the fees need a financial year with budget codes.
        If TestContext.CurrentContext.Test.Properties("Category").Contains("Year") Then NewDataFileWithYear() Else Connect(NewDataFile())
    End Sub

    <TearDown>
    Public Sub Stop_()
        ' NUnit runs TearDown after a test whose SetUp succeeded, even if the test failed, so the
        ' next SetUp always starts with this connection closed.
        Disconnect()
    End Sub

    ''' <summary>The friends list as the main window's menu opens it.</summary>
    Private Function OpenIndex() As frmMembersIndex
        Menu("mnuFriends")
        ' This waits only until the form exists, not until it is Visible as other waits do.
        WaitFor(Function() fFriendsIndex IsNot Nothing, 10, "friends index")
        Return fFriendsIndex
    End Function

    ''' <summary>New friend from the list's own New, filled by Fill and saved with the toolbar.</summary>
    Private Sub NewFriend(ByVal Index As frmMembersIndex, ByVal Last As String, Optional ByVal Fill As Action(Of frmMember) = Nothing)
        ' The fields below are set on fFriend, the form that the list's New is expected to open,
        ' and Pump lets it show before they are filled.
        Index.CreateNew()
        Pump()
        Ctl(Of TextBox)(fFriend, "txtFirstName").Text = "Φίλος"
        Ctl(Of TextBox)(fFriend, "txtLastName").Text = Last
        ' Fill runs after the names are set and before the save, so fees it ticks or a photo it
        ' attaches are stored by that save.
        If Fill IsNot Nothing Then Fill(fFriend)
        Toolbar(fFriend, "btnSave")
    End Sub

    ''' <summary>Searches the list with its own button and selects this friend's row (if given); returns the grid.</summary>
    Private Function Search(ByVal Index As frmMembersIndex, Optional ByVal LastName As String = Nothing) As DataGridView
        ' Every search uses the same keyword, and the wanted friend is then chosen by LastName in
        ' the grid, not by the search itself.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = "*"
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        Dim Grid As DataGridView = Ctl(Of DataGridView)(Index, "grdMembers")
        If LastName IsNot Nothing Then
            ' Only the named row is left selected, because menu actions such as mnuRecord, mnuEdit
            ' and mnuPaste act on the selection; First throws if no row has that last name, which
            ' fails the test at this point.
            Grid.ClearSelection()
            Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("LastName").Value) = LastName).Selected = True
        End If
        Return Grid
    End Function

    ''' <summary>
    ''' A friends' fee: first the income reason that requires the friends list (Διαχείριση → Αιτιολογιών
    ''' ενταλμάτων είσπραξης → New, under "Δωρεές"), then the fee on it in Τιμοκαταλόγου εισφορών.
    ''' </summary>
    Private Sub FriendFee(ByVal Title As String, ByVal Amount As Decimal, Optional ByVal Unpredict As Boolean = False)
        Menu("mnuIncomeTypes")
        ' The lookups window is taken to be the newest frmLookups open, which is the one the menu
        ' just opened.
        Dim L As frmLookups = Application.OpenForms.OfType(Of frmLookups).Last()
        ' The handler is registered before the toolbar New below shows the dialog, so it is ready
        ' when frmIncomeReason appears.
        WhenShown(Of frmIncomeReason)(Sub(D)
                                          Dim Codes As ComboBox = Ctl(Of ComboBox)(D, "cboBudgetCodes"), Child As ComboBox = Ctl(Of ComboBox)(D, "cboChild")
                                          ' The loop starts at index 1, skipping the first entry,
                                          ' and selects each heading in turn; Pump(20) lets
                                          ' cboChild refill. It stops at the first sub-chapter
                                          ' containing "Δωρεές", or at a heading with no
                                          ' sub-chapters whose own text contains it. If neither is
                                          ' found, the last heading stays selected.
                                          For i As Integer = 1 To Codes.Items.Count - 1
                                              Codes.SelectedIndex = i
                                              Pump(20)
                                              Dim Found As Object = If(Child.Enabled, Child.Items.Cast(Of Object).Skip(1).FirstOrDefault(Function(C) C.ToString().Contains("Δωρεές")), Nothing)
                                              If Found IsNot Nothing Then Child.SelectedItem = Found
                                              If Found IsNot Nothing OrElse (Not Child.Enabled AndAlso Codes.Text.Contains("Δωρεές")) Then Exit For
                                          Next
                                          Ctl(Of TextBox)(D, "txtTitle").Text = Reason
                                          Ctl(Of CheckBox)(D, "chkReqFriendID").Checked = True
                                          Ctl(Of Button)(D, "btnSave").PerformClick()
                                      End Sub)
        Toolbar(L, "btnNew")
        L.Close()
        Dim Code As Integer = CInt(Query("SELECT idDrawingBudget FROM LookupIncomeTypes WHERE ReqFriendID=1").Rows(0)(0))
        Menu("mnuPriceList")
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Ctl(Of TextBox)(P, "txtTitle").Text = Title
                                       Dim Codes As ComboBox = Ctl(Of ComboBox)(P, "cboBudgetCodes"), Types As ComboBox = Ctl(Of ComboBox)(P, "cboIncomeType")
                                       ' The budget code is matched by the cComboItem ID read back
                                       ' from the database, not by its text.
                                       Codes.SelectedItem = Codes.Items.Cast(Of cComboItem).First(Function(I) I.ID = Code)
                                       Types.SelectedItem = Types.Items.Cast(Of Object).First(Function(I) I.ToString() = Reason)
                                       Ctl(Of CheckBox)(P, "chkUnpredictable").Checked = Unpredict
                                       ' Only a predictable fee gets a 12-month span; an
                                       ' unpredictable one leaves NumMonths as it is.
                                       If Not Unpredict Then Ctl(Of NumericUpDown)(P, "NumMonths").Value = 12
                                       ' Decimal.ToString uses the current culture, so 20 becomes
                                       ' "20" and 0 becomes "0".
                                       Ctl(Of TextBox)(P, "txtAmount").Text = Amount.ToString()
                                       ' The fee starts on 1 January of the budget year;
                                       ' FriendFeeWithStartDate then sets its own start of 1 March
                                       ' for the friend.
                                       Ctl(Of DateTimePicker)(P, "DateStart").Value = New Date(Organization.Budget.BudgetYear, 1, 1)
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                   End Sub)
        Toolbar(fPriceList, "btnNew")
        ' The title is placed in the SQL text, and the count must be exactly 1, so calling
        ' FriendFee twice with one title in a test would fail here.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM PriceList WHERE Title='" & Title & "'").Rows(0)(0))
    End Sub

    ''' <summary>Ticks the friend form's first fee on its "Εισφορές" tab.</summary>
    Private Function TickFee(ByVal F As frmMember) As ListViewItem
        Dim Fees As ListView = Ctl(Of ListView)(F, "lstIncomes")
        ' The list is expected to sit inside a TabPage. The walk goes up the parents to the
        ' nearest one, and that tab is selected before an item is ticked.
        Dim Tab As Control = Fees.Parent
        While Not TypeOf Tab Is TabPage
            Tab = Tab.Parent
        End While
        CType(Tab.Parent, TabControl).SelectedTab = CType(Tab, TabPage)
        Pump()
        ' Items(0) is the first fee offered, which is the one FriendFee created when the file has
        ' no other fees.
        Fees.Items(0).Checked = True
        Return Fees.Items(0)
    End Function

    ''' <summary>A manual charge from the card's toolbar New (frmCharge) with the first offered fee.</summary>
    Private Sub Charge(ByVal Amount As String)
        WhenShown(Of frmCharge)(Sub(C)
                                    ' Index 1 is chosen, skipping the combo's first entry.
                                    Ctl(Of ComboBox)(C, "cboPriceItems").SelectedIndex = 1
                                    Ctl(Of TextBox)(C, "txtAmount").Text = Amount
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                End Sub)
        ' fFriendRecord is the card that mnuRecord opened in ChargedFriend; the frmCharge handler
        ' registered just above fills the dialog this New shows.
        Toolbar(fFriendRecord, "btnNew")
    End Sub

    ''' <summary>A friend with an unpredictable friends' fee charged once on the card; the list left open.</summary>
    Private Function ChargedFriend(ByVal LastName As String, ByVal Amount As String) As frmMembersIndex
        ' The fee is unpredictable and has amount 0, so the amount charged comes only from Charge.
        FriendFee("Έκτακτη εισφορά φίλων", 0, True)
        Dim Index As frmMembersIndex = OpenIndex()
        NewFriend(Index, LastName, Sub(F) TickFee(F))
        ' The friend form stays open after saving; it is closed so the list's menu acts on the
        ' list again.
        fFriend.Close()
        Search(Index, LastName)
        Click(Index, "mnuRecord")
        Charge(Amount)
        Return Index
    End Function

    ''' <summary>A photo chosen in the friend's photo window is stored as frn_&lt;id&gt;.jpg on save, and removed.</summary>
    <Test>
    Public Sub FriendPhoto()
        ' The file has a fixed name in the temp folder, so each run overwrites the previous file.
        Dim Jpg As String = Path.Combine(Path.GetTempPath(), "zr-friend.jpg")
        Using B As New Drawing.Bitmap(300, 200)
            B.Save(Jpg, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        NewFriend(OpenIndex(), "Φωτογράφου", Sub(F)
                                                  Invoke(F, "lnkPhoto_LinkClicked", Nothing, Nothing)
                                                  Pump()
                                                  ChooseFile(Jpg)
                                                  Invoke(fFriendPhoto, "lnkInsertPhoto_LinkClicked", Nothing, Nothing)
                                                  Pump()
                                              End Sub)
        ' Rows(0) works because this test's data file holds only this friend; the path is built
        ' with a backslash separator after ClientPhotosPath.
        Dim Stored As String = ClientPhotosPath & "\frn_" & CInt(Query("SELECT idMember FROM tblFriends").Rows(0)(0)) & ".jpg"
        Assert.IsTrue(File.Exists(Stored))
        ' The photo file is removed at once, with no further save before the check.
        Invoke(fFriendPhoto, "lnkRemovePhoto_LinkClicked", Nothing, Nothing)
        Assert.IsFalse(File.Exists(Stored))
    End Sub

    ''' <summary>A document kept on a friend is listed when the friend is loaded (stored as frmDocument stores it; Mono's file dialog hangs now and then).</summary>
    <Test>
    Public Sub FriendDocumentListed()
        Dim Index As frmMembersIndex = OpenIndex()
        NewFriend(Index, "Εγγράφων")
        ' MAX(idMember) is the friend just saved.
        Dim Id As Integer = Query("SELECT MAX(idMember) FROM tblFriends").Rows(0)(0)
        Directory.CreateDirectory(ClientDocumentsPath)
        ' The file holds only a PDF header line; the row inserted next refers to it by the name
        ' 1.pdf, and the trailing SELECT 1 gives the batch a result row to return.
        File.WriteAllText(ClientDocumentsPath & "\1.pdf", "%PDF-1.4")
        Query("INSERT INTO MembersDocuments (idMember, forMember, Title, FileName) VALUES (" & Id & ", 0, 'Αίτηση', '1.pdf'); SELECT 1")
        Search(Index, "Εγγράφων")
        Click(Index, "mnuEdit")
        Dim Docs As ListView = Ctl(Of ListView)(fFriend, "lstDocuments")
        Assert.AreEqual(1, Docs.Items.Count)
        Assert.AreEqual("Αίτηση", Docs.Items(0).Text)
    End Sub

    ''' <summary>A friends' fee ticked on the friend's form with its own start date is kept in FriendPrices.</summary>
    <Test, Category("Year")>
    Public Sub FriendFeeWithStartDate()
        FriendFee("Ετήσια εισφορά φίλων", 20)
        Dim Start As New Date(Organization.Budget.BudgetYear, 3, 1)
        NewFriend(OpenIndex(), "Εισφοράς", Sub(F)
                                                ' The ticked fee is also selected so that mnuEdit
                                                ' opens its settings; the handler sets the start to
                                                ' 1 March of the budget year.
                                                TickFee(F).Selected = True
                                                WhenShown(Of frmMemberPriceSttings)(Sub(S)
                                                                                        Ctl(Of DateTimePicker)(S, "DateStart").Value = Start
                                                                                        Ctl(Of Button)(S, "btnAccept").PerformClick()
                                                                                    End Sub)
                                                Click(F, "mnuEdit")
                                            End Sub)
        Dim Row As DataRow = Query("SELECT DateStart, idBudget FROM FriendPrices").Rows(0)
        ' Only the date part is compared, so a time stored with the date does not matter.
        Assert.AreEqual(Start, CDate(Row("DateStart")).Date)
        Assert.AreEqual(Organization.Budget.IdBudget, CInt(Row("idBudget")))
        ' The fee must be stored only for the friend, and none in the members' table.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>The friends list report shows the friends of the last search.</summary>
    <Test>
    Public Sub FriendsReport()
        Dim Index As frmMembersIndex = OpenIndex()
        NewFriend(Index, "Αναφοράς")
        ' With no last name, no row is picked, and the report covers the rows of this search.
        Search(Index)
        Click(Index, "mnuView")
        WaitFor(Function() fFriendsReport IsNot Nothing AndAlso fFriendsReport.ReportRendered, 10, "friends report")
        StringAssert.Contains("Αναφοράς", ReportText(fFriendsReport))
    End Sub

    ''' <summary>Labels for the friends of the last search.</summary>
    <Test>
    Public Sub FriendLabels()
        Dim Index As frmMembersIndex = OpenIndex()
        NewFriend(Index, "Ετικέτας", Sub(F) Ctl(Of TextBox)(F, "txtAddress").Text = "Οδός Φίλων 7")
        Search(Index)
        Click(Index, "mnuLabels")
        WaitFor(Function() fLabels IsNot Nothing AndAlso fLabels.ReportRendered, 10, "labels")
        StringAssert.Contains("Οδός Φίλων 7", ReportText(fLabels))
    End Sub

    ''' <summary>The friend's card shows manual charges (usp_SaveCharge, isMember=0) in the due amount; one is edited, one deleted.</summary>
    <Test, Category("Year")>
    Public Sub ChargesOnFriendRecord()
        ChargedFriend("Χρεώσεων", "10")
        ' A second charge of 20 on the same card after 10 gives the due total of 30, which the
        ' label shows with a comma as "30,00".
        Charge("20")
        StringAssert.Contains("φίλου", fFriendRecord.Text)
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM Charges WHERE isMember=0").Rows(0)(0))
        StringAssert.Contains("30,00", Ctl(Of Label)(fFriendRecord, "lblDue").Text)
        Dim Charges As DataGridView = Ctl(Of DataGridView)(fFriendRecord, "grdCharges")
        Dim SelectCharge As Action = Sub()
                                         Charges.ClearSelection()
                                         ' Rows whose idCharge is DBNull or not positive are
                                         ' skipped, so the first real charge is the one selected.
                                         Charges.Rows.Cast(Of DataGridViewRow).First(Function(R) Not IsDBNull(R.Cells("idCharge").Value) AndAlso CInt(R.Cells("idCharge").Value) > 0).Selected = True
                                     End Sub
        SelectCharge()
        WhenShown(Of frmCharge)(Sub(C)
                                    Ctl(Of TextBox)(C, "txtAmount").Text = "15"
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                End Sub)
        Click(fFriendRecord, "mnuEdit")
        ' The edited charge now has amount 15, and exactly one row has that amount.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Charges WHERE Amount=15").Rows(0)(0))
        SelectCharge()
        Toolbar(fFriendRecord, "btnDelete")
        ' Deleting one of the two charges leaves one, and no charge was recorded as a member's.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Charges").Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM Charges WHERE isMember=1").Rows(0)(0))
    End Sub

    ''' <summary>The ledger of the listed friends shows each friend's charges.</summary>
    <Test, Category("Year")>
    Public Sub LedgerOfListedFriends()
        Dim Index As frmMembersIndex = ChargedFriend("Καθολικού", "15")
        Click(Index, "mnuAllRecords")
        WaitFor(Function() fAllMembersRecordsReport IsNot Nothing AndAlso fAllMembersRecordsReport.ReportRendered, 10, "ledger")
        Dim Text As String = ReportText(fAllMembersRecordsReport, "vwStatement")
        StringAssert.Contains("Καθολικού", Text)
        StringAssert.Contains("15", Text)
    End Sub

    ''' <summary>The summary of friend charges for a period.</summary>
    <Test, Category("Year")>
    Public Sub FriendChargesSummary()
        Dim Index As frmMembersIndex = ChargedFriend("Συγκεντρωτικής", "25")
        Click(Index, "mnuChargesSum")
        ' The report is run with the window's default period.
        Ctl(Of Button)(fChargesReport, "btnRunRep").PerformClick()
        WaitFor(Function() fChargesReport.ReportRendered, 10, "charges report")
        StringAssert.Contains("Συγκεντρωτικής", ReportText(fChargesReport, "vwStatement"))
    End Sub

    ''' <summary>Friends' fees copied in the price list are pasted onto the selected friends (FriendPrices).</summary>
    <Test, Category("Year")>
    Public Sub PasteFeesOntoFriends()
        Dim Index As frmMembersIndex = OpenIndex()
        ' The friends are created before the fee exists, so none gets it when saved; the fee
        ' reaches only the pasted friend.
        NewFriend(Index, "Πρώτος")
        NewFriend(Index, "Δεύτερος")
        fFriend.Close()
        FriendFee("Ετήσια εισφορά φίλων", 20)
        Dim Fees As DataGridView = Ctl(Of DataGridView)(fPriceList, "grdMoneyFields")
        Fees.ClearSelection()
        ' Row 0 is the only fee in this data file, the one FriendFee just created.
        Fees.Rows(0).Selected = True
        Click(fPriceList, "mnuCopy")
        Index.Activate()
        Pump()
        ' Only the friend "Δεύτερος" is selected, so the paste gives exactly one FriendPrices row.
        Search(Index, "Δεύτερος")
        Click(Index, "mnuPaste")
        Assert.AreEqual("Η επικόλληση των εισφορών ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM FriendPrices").Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>Unticking a column in the friends list's settings hides it in the grid.</summary>
    <Test>
    Public Sub ChooseFriendsColumns()
        Dim Index As frmMembersIndex = OpenIndex()
        NewFriend(Index, "Στηλών")
        Dim Grid As DataGridView = Search(Index)
        Assert.IsTrue(Grid.Columns("Phone").Visible)
        WhenShown(Of frmMemberSettings)(Sub(S)
                                            ' The settings list's items are tagged with column
                                            ' names; unticking "Phone" and closing the window is
                                            ' expected to hide that grid column once Click
                                            ' returns.
                                            S.Controls.OfType(Of ListView).First().Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = "Phone").Checked = False
                                            Pump()
                                            S.Close()
                                        End Sub)
        Click(Index, "mnuSettings")
        Assert.IsFalse(Grid.Columns("Phone").Visible)
    End Sub
End Class
