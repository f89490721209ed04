''' <summary>Members and friends registers and the fees price list.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MemberTests
    ''' <summary>
    ''' Runs before each test. It makes sure the main window exists and restores the Greek culture.
    ''' It then clears the harness state and connects to a brand new data file with its own ΑΦΜ from
    ''' NewAFM, so every test starts on an empty file and queries see only what that test wrote.
    ''' </summary>
    <SetUp>
    Public Sub Start()
        StartProgram()
        ' NUnit gives each test the runner's culture back; the program sets Greek once at start.
        GreekCulture()
        ' Clears Messages and Errors, so Messages.Last() and the joined texts hold only this
        ' test's message boxes. It also restarts the watchdog clock and drops any queued answers
        ' or WhenShown handlers left over from the previous test.
        Reset()
        ' Tests of the fees need a financial year with budget codes.
        If TestContext.CurrentContext.Test.Properties("Category").Contains("Year") Then NewDataFileWithYear() Else Connect(NewDataFile())
    End Sub

    ''' <summary>
    ''' Runs after each test. Disconnect closes the session but keeps the main window, so the next
    ''' test's StartProgram returns early instead of building a new frmMain.
    ''' </summary>
    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>The register (or the friends list) as the main window's menu opens it.</summary>
    Private Function OpenIndex(Optional ByVal Friends As Boolean = False) As frmMembersIndex
        ' The friends list and the members register are the same form type; only the menu item and
        ' the global that holds the open form differ.
        Menu(If(Friends, "mnuFriends", "mnuMembers"))
        ' WaitFor fails the test after 10 seconds, or at once if an exception has reached the
        ' message loop.
        WaitFor(Function() If(Friends, fFriendsIndex, fMembersIndex) IsNot Nothing, 10, "members index")
        Return If(Friends, fFriendsIndex, fMembersIndex)
    End Function

    ''' <summary>New entry from the index's own New, filled by Fill and saved with the toolbar.</summary>
    Private Sub NewPerson(ByVal Index As frmMembersIndex, ByVal First As String, ByVal Last As String, Optional ByVal Fill As Action(Of frmMember) = Nothing)
        ' The index's own New opens the entry form. That form is not returned, so it is taken from
        ' the global that matches the index.
        Index.CreateNew()
        Pump()
        ' Only the register's index gives fMember; any other index is treated as the friends list
        ' and gives fFriend.
        Dim F As frmMember = If(Index Is fMembersIndex, fMember, fFriend)
        Ctl(Of TextBox)(F, "txtFirstName").Text = First
        Ctl(Of TextBox)(F, "txtLastName").Text = Last
        ' Fill runs before the save, so the values it sets go through the form's checks. A refused
        ' save leaves the form open, and tests then correct the field on fMember or fFriend and
        ' save again.
        If Fill IsNot Nothing Then Fill(F)
        ' Toolbar activates the form and sets ActivatedForm before clicking, so the main toolbar's
        ' Save acts on this form and not on the index.
        Toolbar(F, "btnSave")
    End Sub

    ''' <summary>Search in the index with its own button; returns the grid.</summary>
    Private Function Search(ByVal Index As frmMembersIndex, Optional ByVal Keyword As String = "") As DataGridView
        ' Tests pass "*" for everyone or a prefix ending in "*"; the empty default is passed as it
        ' stands.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = Keyword
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        ' Returns the grid control itself, so a caller keeps seeing the rows after later deletes
        ' or refreshes.
        Return Ctl(Of DataGridView)(Index, "grdMembers")
    End Function

    ''' <summary>Selects the grid row of this person in the index.</summary>
    Private Sub SelectRow(ByVal Grid As DataGridView, ByVal LastName As String)
        ' Clearing first leaves exactly one selected row. First throws when no row has that
        ' surname, which fails the test.
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("LastName").Value) = LastName).Selected = True
    End Sub

    ''' <summary>Designs the register's (or list's) own fields with Διαχείριση → Σχεδίαση…, saved with the toolbar.</summary>
    Private Sub DesignFields(ByVal Friends As Boolean, ByVal Design As Action(Of frmPersonFields))
        ' Menu has already pumped events, so the design form is expected in its global when the
        ' next line reads it.
        Menu(If(Friends, "mnuFriendFields", "mnuMemberFields"))
        Dim F As frmPersonFields = If(Friends, fFriendFields, fMemberFields)
        Design(F)
        Toolbar(F, "btnSave")
        ' Closing makes the next DesignFields call open a fresh design form.
        F.Close()
    End Sub

    ''' <summary>A text field of the design: label, validation (ValidateTextFieldAs) and required.</summary>
    Private Sub TextField(ByVal F As frmPersonFields, ByVal Name As String, ByVal Label As String, Optional ByVal ValidateAs As Integer = 0, Optional ByVal Required As Boolean = False)
        ' Control names are a prefix plus the field's number: for "001" these are TXT001 for the
        ' label, VAS001 for the validation and REQTXT001 for the required tick.
        Ctl(Of TextBox)(F, "TXT" & Name).Text = Label
        Dim Vas As ComboBox = Ctl(Of ComboBox)(F, "VAS" & Name)
        ' The validation is matched by cComboItem.ID. These tests use 1 with an ΑΦΜ label, 2 with
        ' an e-mail label and 5 with an IBAN label, and 0 by default. First throws when no item
        ' carries that ID.
        Vas.SelectedItem = Vas.Items.Cast(Of cComboItem).First(Function(I) I.ID = ValidateAs)
        Ctl(Of CheckBox)(F, "REQTXT" & Name).Checked = Required
    End Sub

    ''' <summary>A new member is saved from the register's New, found by its surname, edited from the grid.</summary>
    <Test>
    Public Sub CreateSearchAndEditMember()
        ' Creates a member, checks the success message, finds the member by prefix, edits the
        ' phone through the grid's edit item and checks the stored value.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Γιώργος", "Δοκιμάκης", Sub(F) Ctl(Of TextBox)(F, "txtEmail").Text = "g@example.gr")
        ' All messages since Reset are joined, so the test still passes when other boxes follow
        ' the success text.
        StringAssert.Contains("Η καταχώρηση νέου μέλους ολοκληρώθηκε με επιτυχία.", String.Join("|", Messages))
        Dim Grid As DataGridView = Search(Index, "Δοκιμάκ*")
        Assert.AreEqual(1, Grid.Rows.Count)
        SelectRow(Grid, "Δοκιμάκης")
        ' The index's context item is clicked directly, not through Click, so the Pump that
        ' follows lets the member form open.
        CType(Field(Index, "mnuEdit"), ToolStripMenuItem).PerformClick()
        Pump()
        Assert.AreEqual("g@example.gr", Ctl(Of TextBox)(fMember, "txtEmail").Text)
        Ctl(Of TextBox)(fMember, "txtPhone").Text = "2101234567"
        Toolbar(fMember, "btnSave")
        StringAssert.Contains("Η ενημέρωση των στοιχείων του επιλεγμένου μέλους ολοκληρώθηκε", Messages.Last())
        ' Query reads the data file itself, so the check does not rely on what the form shows.
        Assert.AreEqual("2101234567", Query("SELECT Phone FROM tblMembers WHERE LastName='Δοκιμάκης'").Rows(0)(0))
    End Sub

    ''' <summary>Only the member with the highest number can be deleted.</summary>
    <Test>
    Public Sub DeleteOnlyTheLastMember()
        ' The two members get consecutive numbers in creation order, so Δεύτερη holds the highest
        ' one.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Άννα", "Πρώτη")
        NewPerson(Index, "Άννα", "Δεύτερη")
        ' The second NewPerson leaves its member form open; closing it keeps the edit form out of
        ' the delete steps.
        fMember.Close()
        Dim Grid As DataGridView = Search(Index, "*")
        SelectRow(Grid, "Πρώτη")
        ' Deleting the lower number is refused with a message box. The harness answers that box
        ' with OK because no answer is queued.
        CType(Field(Index, "mnuDelete"), ToolStripMenuItem).PerformClick()
        StringAssert.Contains("Δεν είναι το τελευταίο κατά αύξοντα αριθμό", Messages.Last())
        SelectRow(Grid, "Δεύτερη")
        ' Any Yes/No confirmation is answered Yes, since no answers were queued, so the delete
        ' goes ahead.
        CType(Field(Index, "mnuDelete"), ToolStripMenuItem).PerformClick()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblMembers WHERE LastName='Δεύτερη'").Rows(0)(0))
        ' The same grid object drops to one row, showing that the index refreshes after a delete.
        Assert.AreEqual(1, Grid.Rows.Count)
    End Sub

    ''' <summary>A photo chosen in the photo window is stored as mem_&lt;id&gt;.jpg on save, and removed with its link.</summary>
    <Test>
    Public Sub MemberPhoto()
        ' A blank 300×200 bitmap saved as JPEG in the temp folder serves as the photo; its size is
        ' what the message must report.
        Dim Jpg As String = Path.Combine(Path.GetTempPath(), "zr-photo.jpg")
        Using B As New Drawing.Bitmap(300, 200)
            B.Save(Jpg, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Νίκος", "Φωτογράφος", Sub(F)
                                                       ' Event handlers are invoked by name with null
                                                       ' sender and arguments, as the link click would run
                                                       ' them.
                                                       Invoke(F, "lnkPhoto_LinkClicked", Nothing, Nothing)
                                                       Pump()
                                                       ' ChooseFile arms its own timer before the modal
                                                       ' file dialog opens. It waits 20 ticks of 50 ms
                                                       ' after the dialog appears, then types the path and
                                                       ' presses Open.
                                                       ChooseFile(Jpg)
                                                       Invoke(fMemberPhoto, "lnkInsertPhoto_LinkClicked", Nothing, Nothing)
                                                       Pump()
                                                   End Sub)
        ' The photo window reports the chosen image's size in pixels.
        StringAssert.Contains("300 X 200", String.Join("|", Messages))
        Dim Id As Integer = CInt(Query("SELECT idMember FROM tblMembers WHERE LastName='Φωτογράφος'").Rows(0)(0))
        ' The stored copy is named from the member's number in the photos folder, so the number is
        ' read from tblMembers first.
        Dim Stored As String = ClientPhotosPath & "\mem_" & Id & ".jpg"
        Assert.IsTrue(File.Exists(Stored))
        ' Reopened from the register, the photo window shows the stored photo.
        SelectRow(Search(Index, "*"), "Φωτογράφος")
        CType(Field(Index, "mnuEdit"), ToolStripMenuItem).PerformClick()
        Pump()
        ' Reopening through the edit item must show the stored photo, so the remove link is
        ' enabled.
        Assert.IsTrue(Ctl(Of LinkLabel)(fMemberPhoto, "lnkRemovePhoto").Enabled)
        Dim Box As PictureBox = Ctl(Of PictureBox)(fMemberPhoto, "memPhoto")
        ' Worked value: for a picture box 120 pixels wide, the expected image width is CInt(300 ×
        ' 120 / 200) = 180.
        Assert.AreEqual(CInt(300 * Box.Width / 200), Box.Image.Width)
        Invoke(fMemberPhoto, "lnkRemovePhoto_LinkClicked", Nothing, Nothing)
        ' Removing the photo deletes the stored file at once, not on a later save.
        Assert.IsFalse(File.Exists(Stored))
    End Sub

    ''' <summary>The register's report shows the members of the last search.</summary>
    <Test>
    Public Sub MembersReport()
        ' The report uses the members of the last search, so Search must run before mnuView.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Κώστας", "Αναφοράς")
        Search(Index, "*")
        CType(Field(Index, "mnuView"), ToolStripMenuItem).PerformClick()
        WaitFor(Function() fMembersReport IsNot Nothing AndAlso fMembersReport.ReportRendered, 10, "members report")
        ' ReportText reads the first text box inside the viewer control VW1.
        StringAssert.Contains("Αναφοράς", ReportText(fMembersReport))
    End Sub

    ''' <summary>Labels for the members of the last search.</summary>
    <Test>
    Public Sub MemberLabels()
        ' The address is filled so the label report has something to find.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Μαρία", "Ετικέτας", Sub(F) Ctl(Of TextBox)(F, "txtAddress").Text = "Οδός Ετικετών 5")
        Search(Index, "*")
        ' Runs the labels item for the last search; WaitFor polls until the labels window reports
        ' it has rendered.
        CType(Field(Index, "mnuLabels"), ToolStripMenuItem).PerformClick()
        WaitFor(Function() fLabels IsNot Nothing AndAlso fLabels.ReportRendered, 10, "labels")
        StringAssert.Contains("Οδός Ετικετών 5", ReportText(fLabels))
    End Sub

    ''' <summary>Unticking a column in the settings hides it in the grid.</summary>
    <Test>
    Public Sub ChooseRegisterColumns()
        ' The member must exist and be searched first so the grid has its columns, with Email
        ' shown by default.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Πέτρος", "Στηλών")
        Dim Grid As DataGridView = Search(Index, "*")
        Assert.IsTrue(Grid.Columns("Email").Visible)
        ' The handler is registered before the click, because the settings form may be modal and
        ' would block the click until it closes. The harness runs the handler after its tick, once
        ' the form is visible.
        WhenShown(Of frmMemberSettings)(Sub(S)
                                            ' The settings form's first ListView holds one item
                                            ' per column, tagged with the column name.
                                            Dim L As ListView = S.Controls.OfType(Of ListView).First()
                                            L.Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = "Email").Checked = False
                                            Pump()
                                            S.Close()
                                        End Sub)
        ' The click returns once the settings form has closed, and the check then reads the same
        ' grid.
        CType(Field(Index, "mnuSettings"), ToolStripMenuItem).PerformClick()
        Assert.IsFalse(Grid.Columns("Email").Visible)
    End Sub

    ''' <summary>A designed field with ΑΦΜ validation appears on the member form; an invalid ΑΦΜ is refused, a valid one stored.</summary>
    <Test>
    Public Sub DesignMemberFields()
        ' Makes field 001 with ΑΦΜ validation (1), not required.
        DesignFields(False, Sub(F) TextField(F, "001", "Α.Φ.Μ.", 1))
        Assert.AreEqual("Α.Φ.Μ.", Query("SELECT Label FROM MemberFields WHERE FieldName='TXT001'").Rows(0)(0))
        Dim Index As frmMembersIndex = OpenIndex()
        ' Traced through the check NewAFM computes: digits 1–8 weighted 256, 128, … 2 sum to 1004;
        ' 1004 mod 11 = 3, so the ninth digit should be 3, not 9, and the save is refused.
        NewPerson(Index, "Σοφία", "Πεδίων", Sub(F) Ctl(Of TextBox)(F, "TXT001").Text = "123456789")
        StringAssert.Contains("Η τιμή στο πεδίο Α.Φ.Μ. δεν είναι έγκυρη.", Messages.Last())
        ' The refused form stays open, and the same fMember is corrected with a valid ΑΦΜ and
        ' saved again.
        Ctl(Of TextBox)(fMember, "TXT001").Text = NewAFM()
        Toolbar(fMember, "btnSave")
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblMembers WHERE LastName='Πεδίων'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A fee through Διαχείριση → Τιμοκαταλόγου εισφορών and the toolbar's New: the Code-th budget code
    ''' that has member income types, its first reason, every 12 months (or unpredictable).
    ''' </summary>
    Private Sub NewFee(ByVal Title As String, ByVal Amount As Decimal, Optional ByVal Code As Integer = 1, Optional ByVal Unpredict As Boolean = False)
        ' The price list opens only once per test, and later calls reuse it. The global must be
        ' set before Toolbar, which needs it.
        If fPriceList Is Nothing Then Menu("mnuPriceList")
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Ctl(Of TextBox)(P, "txtTitle").Text = Title
                                       ' Code is a list index; ChargedMember passes 2, and the
                                       ' default 1 is the entry right after index 0.
                                       Ctl(Of ComboBox)(P, "cboBudgetCodes").SelectedIndex = Code
                                       Ctl(Of ComboBox)(P, "cboIncomeType").SelectedIndex = 1
                                       Ctl(Of CheckBox)(P, "chkUnpredictable").Checked = Unpredict
                                       ' The number of months is set only for a predictable fee;
                                       ' an unpredictable one leaves it alone.
                                       If Not Unpredict Then Ctl(Of NumericUpDown)(P, "NumMonths").Value = 12
                                       Ctl(Of TextBox)(P, "txtAmount").Text = Amount.ToString()
                                       ' The start is 1 January of the connected financial year,
                                       ' so the fee falls inside it.
                                       Ctl(Of DateTimePicker)(P, "DateStart").Value = New Date(Organization.Budget.BudgetYear, 1, 1)
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                   End Sub)
        ' Clicking New opens frmPriceItem; the handler registered above fills it in and saves.
        Toolbar(fPriceList, "btnNew")
    End Sub

    ''' <summary>Selects the price-list rows (all when no title is given).</summary>
    Private Function SelectFees(ByVal ParamArray Titles() As String) As DataGridView
        ' Reads the price list's grid; fPriceList must already be open, for example by NewFee.
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fPriceList, "grdMoneyFields")
        Grid.ClearSelection()
        For Each R As DataGridViewRow In Grid.Rows
            ' Each row is selected when no titles were given or its title is one of them.
            ' SelectFees() therefore selects all rows and is also used just to get the grid.
            R.Selected = Titles.Length = 0 OrElse Titles.Contains(CStr(R.Cells("Title").Value))
        Next
        Return Grid
    End Function

    ''' <summary>A manual charge from the card's toolbar New (frmCharge) with the first offered fee.</summary>
    Private Sub Charge(ByVal Card As frmMemberRecord, ByVal Amount As String, Optional ByVal Times As Integer = 1)
        ' Index 1 of cboPriceItems is the first fee offered; RepeatCharges makes Times charges of
        ' Amount each.
        WhenShown(Of frmCharge)(Sub(C)
                                    Ctl(Of ComboBox)(C, "cboPriceItems").SelectedIndex = 1
                                    Ctl(Of TextBox)(C, "txtAmount").Text = Amount
                                    Ctl(Of NumericUpDown)(C, "RepeatCharges").Value = Times
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                End Sub)
        ' The card's toolbar New opens frmCharge, which the handler fills in and submits.
        Toolbar(Card, "btnNew")
    End Sub

    ''' <summary>Opens the charges–credits card of this member from the register.</summary>
    Private Function OpenRecord(ByVal Index As frmMembersIndex, ByVal LastName As String) As frmMemberRecord
        ' The charges–credits card opens from the register's context item on the selected member,
        ' and its global is returned.
        SelectRow(Search(Index, "*"), LastName)
        Click(Index, "mnuRecord")
        Return fMemberRecord
    End Function

    ''' <summary>Ticks the member form's first fee on its "Εισφορές" tab.</summary>
    Private Function TickFee(ByVal F As frmMember) As ListViewItem
        ' The fee list sits on a tab. The loop climbs to the first TabPage above it and selects
        ' that tab, so the list is on screen as when the user ticks it.
        Dim Fees As ListView = Ctl(Of ListView)(F, "lstIncomes")
        Dim Tab As Control = Fees.Parent
        ' If lstIncomes were on no TabPage, the climb would reach Nothing and Tab.Parent would
        ' throw.
        While Not TypeOf Tab Is TabPage
            Tab = Tab.Parent
        End While
        CType(Tab.Parent, TabControl).SelectedTab = CType(Tab, TabPage)
        Pump()
        ' Items(0) is the first fee offered; it throws when the file has no fee yet.
        Fees.Items(0).Checked = True
        Return Fees.Items(0)
    End Function

    ''' <summary>A member with an unpredictable fee charged once, the register left open.</summary>
    Private Function ChargedMember(ByVal LastName As String, ByVal Amount As String) As frmMembersIndex
        ' An unpredictable fee with amount 0 on the second budget code; the charge itself gives
        ' the amount.
        NewFee("Έκτακτη εισφορά", 0, 2, True)
        Dim Index As frmMembersIndex = OpenIndex()
        ' The fee is ticked on the new member's form before the save, linking it to the member.
        NewPerson(Index, "Μέλος", LastName, Sub(F) TickFee(F))
        fMember.Close()
        ' The charge is made on the member's card; that card stays open in fMemberRecord for the
        ' caller.
        Charge(OpenRecord(Index, LastName), Amount)
        Return Index
    End Function

    ''' <summary>A fee is created and edited in the price list.</summary>
    <Test, Category("Year")>
    Public Sub CreateAndEditFee()
        ' Creates the fee, checks the stored row and then edits its amount through the price
        ' list's edit item.
        NewFee("Ετήσια συνδρομή", 30)
        StringAssert.Contains("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", Messages.Last())
        ' The file is new, so the only PriceList row is this fee.
        Dim Fee As DataRow = Query("SELECT Title, Amount, Period, isUnpredict, idBudget FROM PriceList").Rows(0)
        Assert.AreEqual(30D, CDec(Fee("Amount")))
        Assert.AreEqual(12, CInt(Fee("Period")))
        ' The fee is tied to the budget of the financial year chosen at connect time.
        Assert.AreEqual(Organization.Budget.IdBudget, CInt(Fee("idBudget")))
        Assert.AreEqual(1, SelectFees("Ετήσια συνδρομή").SelectedRows.Count)
        ' The edit form must open with the stored title before the amount is changed to 40.
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Assert.AreEqual("Ετήσια συνδρομή", Ctl(Of TextBox)(P, "txtTitle").Text)
                                       Ctl(Of TextBox)(P, "txtAmount").Text = "40"
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                   End Sub)
        Click(fPriceList, "mnuEdit")
        Assert.AreEqual(40D, CDec(Query("SELECT Amount FROM PriceList").Rows(0)(0)))
        ' No message box may mention "already open" while editing the fee.
        StringAssert.DoesNotContain("already open", String.Join("|", Messages))
    End Sub

    ''' <summary>A selected fee is deleted with the toolbar's Delete.</summary>
    <Test, Category("Year")>
    Public Sub DeleteFee()
        NewFee("Εγγραφή", 10)
        SelectFees("Εγγραφή")
        ' The toolbar's Delete acts on the selected fee; a Yes/No confirmation gets the default
        ' Yes.
        Toolbar(fPriceList, "btnDelete")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM PriceList").Rows(0)(0))
        ' The grid must be empty as well as the table.
        Assert.AreEqual(0, SelectFees().Rows.Count)
    End Sub

    ''' <summary>A fee assigned to all members shows ticked on an active member's form; removed from all again.</summary>
    <Test, Category("Year")>
    Public Sub AssignFeeToAllMembers()
        ' An inactive member needs a deactivation reason, or the save is refused.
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
        ' Exactly one MemberPrices row means the fee went only to the active member.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
        SelectRow(Search(Index, "Ενεργή"), "Ενεργή")
        Click(Index, "mnuEdit")
        ' Single throws unless the form offers exactly one fee, and that fee must be ticked.
        Assert.IsTrue(Ctl(Of ListView)(fMember, "lstIncomes").Items.Cast(Of ListViewItem).Single().Checked)
        SelectFees("Ετήσια συνδρομή")
        ' Unassigning through the price list removes the link rows again.
        Click(fPriceList, "mnuUnAssignFromMems")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>Fees copied in the price list are pasted onto the selected members.</summary>
    <Test, Category("Year")>
    Public Sub CopyAndPasteFees()
        ' Three members are created so that pasting onto two of them can be told apart from
        ' pasting onto all.
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Άρης", "Πρώτος")
        NewPerson(Index, "Άρης", "Δεύτερος")
        NewPerson(Index, "Άρης", "Τρίτος")
        fMember.Close()
        NewFee("Ετήσια συνδρομή", 30)
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuCopy")
        Dim Grid As DataGridView = Search(Index, "*")
        ' The register is activated after the price list so that the paste item works on this
        ' window.
        Index.Activate()
        Pump()
        ' Without multi-select, choosing the second row would drop the first and only one member
        ' would get the fee.
        Assert.IsTrue(Grid.MultiSelect)
        Grid.ClearSelection()
        For Each R As DataGridViewRow In Grid.Rows
            ' Selects every member but Τρίτος, so the expected count of link rows is 2.
            R.Selected = CStr(R.Cells("LastName").Value) <> "Τρίτος"
        Next
        Click(Index, "mnuPaste")
        Assert.AreEqual("Η επικόλληση των εισφορών ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM MemberPrices").Rows(0)(0))
    End Sub

    ''' <summary>The price-list report lists the fees.</summary>
    <Test, Category("Year")>
    Public Sub PriceListReport()
        ' One fee is enough for the report to list it by title.
        NewFee("Ετήσια συνδρομή", 30)
        Click(fPriceList, "mnuPrint")
        WaitFor(Function() fPriceListReport IsNot Nothing AndAlso fPriceListReport.ReportRendered, 10, "price list report")
        StringAssert.Contains("Ετήσια συνδρομή", ReportText(fPriceListReport))
    End Sub

    ''' <summary>A fee ticked on the member's form with its own start date is kept in MemberPrices.</summary>
    <Test, Category("Year")>
    Public Sub MemberFeeWithStartDate()
        NewFee("Ετήσια συνδρομή", 30)
        ' 1 March of the budget year, a start later than the fee's own 1 January.
        Dim Start As New Date(Organization.Budget.BudgetYear, 3, 1)
        NewPerson(OpenIndex(), "Λίνα", "Εισφοράς", Sub(F)
                                                       Dim Fee As ListViewItem = TickFee(F)
                                                       ' The ticked fee is also selected, because the
                                                       ' form's edit item works on the selected item.
                                                       Fee.Selected = True
                                                       ' The handler for the settings dialog is registered
                                                       ' inside Fill, before the click that opens it.
                                                       WhenShown(Of frmMemberPriceSttings)(Sub(S)
                                                                                               Ctl(Of DateTimePicker)(S, "DateStart").Value = Start
                                                                                               Ctl(Of Button)(S, "btnAccept").PerformClick()
                                                                                           End Sub)
                                                       Click(F, "mnuEdit")
                                                   End Sub)
        Dim Row As DataRow = Query("SELECT DateStart, idBudget FROM MemberPrices").Rows(0)
        ' Only the date part is compared, in case the stored value carries a time.
        Assert.AreEqual(Start, CDate(Row("DateStart")).Date)
        Assert.AreEqual(Organization.Budget.IdBudget, CInt(Row("idBudget")))
    End Sub

    ''' <summary>Charges of an unpredictable fee (once, then twice) show on the card and raise the due amount; one is deleted, one edited; the card prints.</summary>
    <Test, Category("Year")>
    Public Sub ChargesOnMemberRecord()
        ' ChargedMember leaves one charge of 10; two more of 10 make three rows and a due amount
        ' of 30,00. The decimal comma comes from the Greek culture.
        ChargedMember("Χρεώσεων", "10")
        Dim Card As frmMemberRecord = fMemberRecord
        Charge(Card, "10", 2)
        Assert.AreEqual(3, Query("SELECT COUNT(*) FROM Charges WHERE isMember=1 AND Amount=10").Rows(0)(0))
        StringAssert.Contains("30,00", Ctl(Of Label)(Card, "lblDue").Text)
        Dim Charges As DataGridView = Ctl(Of DataGridView)(Card, "grdCharges")
        Dim SelectCharge As Action = Sub()
                                         Charges.ClearSelection()
                                         ' Picks the first row with a positive idCharge, skipping
                                         ' rows whose id is DBNull or not positive.
                                         Charges.Rows.Cast(Of DataGridViewRow).First(Function(R) Not IsDBNull(R.Cells("idCharge").Value) AndAlso CInt(R.Cells("idCharge").Value) > 0).Selected = True
                                     End Sub
        SelectCharge()
        ' Deleting one of the three charges leaves 2 rows and a due amount of 20,00.
        Toolbar(Card, "btnDelete")
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM Charges").Rows(0)(0))
        StringAssert.Contains("20,00", Ctl(Of Label)(Card, "lblDue").Text)
        SelectCharge()
        ' The edit reopens frmCharge on the selected charge; changing 10 to 15 gives 10 + 15 =
        ' 25,00.
        WhenShown(Of frmCharge)(Sub(C)
                                    Ctl(Of TextBox)(C, "txtAmount").Text = "15"
                                    Ctl(Of Button)(C, "btnCharge").PerformClick()
                                End Sub)
        Click(Card, "mnuEdit")
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Charges WHERE Amount=15").Rows(0)(0))
        StringAssert.Contains("25,00", Ctl(Of Label)(Card, "lblDue").Text)
        ' The card's print goes through the main toolbar and renders the statement in the
        ' vwStatement viewer.
        Toolbar(Card, "btnPrint")
        WaitFor(Function() fMemberRecordReport IsNot Nothing AndAlso fMemberRecordReport.ReportRendered, 10, "member record report")
        StringAssert.Contains("Έκτακτη εισφορά", ReportText(fMemberRecordReport, "vwStatement"))
    End Sub

    ''' <summary>The ledger of the listed members shows each member's charges.</summary>
    <Test, Category("Year")>
    Public Sub LedgerOfListedMembers()
        ' The ledger item works on the members of the register's last search, which OpenRecord
        ' made with "*".
        Dim Index As frmMembersIndex = ChargedMember("Καθολικού", "15")
        Click(Index, "mnuAllRecords")
        WaitFor(Function() fAllMembersRecordsReport IsNot Nothing AndAlso fAllMembersRecordsReport.ReportRendered, 10, "ledger")
        Dim Text As String = ReportText(fAllMembersRecordsReport, "vwStatement")
        StringAssert.Contains("Καθολικού", Text)
        StringAssert.Contains("15", Text)
    End Sub

    ''' <summary>The summary of charges for a period.</summary>
    <Test, Category("Year")>
    Public Sub ChargesSummary()
        ' The summary window opens from the register, and its report runs only when its button is
        ' pressed.
        Dim Index As frmMembersIndex = ChargedMember("Συγκεντρωτικής", "25")
        Click(Index, "mnuChargesSum")
        Ctl(Of Button)(fChargesReport, "btnRunRep").PerformClick()
        WaitFor(Function() fChargesReport.ReportRendered, 10, "charges report")
        StringAssert.Contains("Συγκεντρωτικής", ReportText(fChargesReport, "vwStatement"))
    End Sub

    ''' <summary>The contributions index lists a member with a fee.</summary>
    <Test, Category("Year")>
    Public Sub ContributionsIndex()
        ' The fee has to be assigned to the member before the contributions index can show it.
        NewFee("Ετήσια συνδρομή", 30)
        NewPerson(OpenIndex(), "Δήμητρα", "Εισφορών")
        SelectFees("Ετήσια συνδρομή")
        Click(fPriceList, "mnuAssignToMems")
        Menu("mnuCashMems")
        Ctl(Of Button)(fCashReportMems, "btnRunReport").PerformClick()
        WaitFor(Function() fCashReportMems.ReportRendered, 10, "contributions")
        ' The member's obligation line for the fee of the year.
        Dim Text As String = ReportText(fCashReportMems)
        ' The heading carries the financial year, so the expected text is built from the connected
        ' budget's year.
        StringAssert.Contains("ΓΙΑ ΤΟ ΟΙΚ. ΕΤΟΣ " & Organization.Budget.BudgetYear, Text)
        StringAssert.Contains("| Ετήσια συνδρομή", Text)
    End Sub

    ''' <summary>Rules of a fee (code, reason, amount, dates; a reason serves one fee) and of a charge (a fee and an amount).</summary>
    <Test, Category("Year")>
    Public Sub FeeAndChargeRefusals()
        ' The first save has no code or reason, a zero amount and an end date before the start, so
        ' it is refused for all four. The second save picks the first code and reason, which the
        ' existing fee already uses, and is refused for that too.
        NewFee("Ετήσια συνδρομή", 30)
        WhenShown(Of frmPriceItem)(Sub(P)
                                       Ctl(Of TextBox)(P, "txtAmount").Text = "0"
                                       Ctl(Of DateTimePicker)(P, "DateEnd").Checked = True
                                       Ctl(Of DateTimePicker)(P, "DateEnd").Value = Ctl(Of DateTimePicker)(P, "DateStart").Value.AddDays(-1)
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                       Ctl(Of ComboBox)(P, "cboBudgetCodes").SelectedIndex = 1
                                       Ctl(Of ComboBox)(P, "cboIncomeType").SelectedIndex = 1
                                       Ctl(Of Button)(P, "btnSave").PerformClick()
                                       ' Neither save succeeded, so the form is closed by hand.
                                       P.Close()
                                   End Sub)
        Toolbar(fPriceList, "btnNew")
        Dim Refusals As String = String.Join("|", Messages)
        For Each Reason As String In {"Δεν επιλέξατε κεφάλαιο προϋπολογισμού.", "Δεν επιλέξατε αιτιολογία.", "Το ποσό πρέπει να είναι μεγαλύτερο από μηδέν.",
                                      "Η ημερομηνία λήξης είναι προγενέστερη της ημερομηνίας έναρξης.", "Η αιτιολογία χρησιμοποιείται ήδη από άλλη εισφορά."}
            StringAssert.Contains(Reason, Refusals)
        Next
        ' Only the fee from NewFee was stored.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM PriceList").Rows(0)(0))
        ' ChargedMember adds its own fee and one charge to test the charge form's rules.
        Dim Index As frmMembersIndex = ChargedMember("Αρνήσεων", "5")
        ' Pressing Charge with no fee chosen is refused first. Then a fee with amount 0 is
        ' refused, and that refusal is the last message.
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
        ' Only ChargedMember's charge exists, so both refusals stored nothing.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Charges").Rows(0)(0))
    End Sub

    ''' <summary>Rules of the member form: names, e-mail, date, deactivation reason, and the designed fields' required, IBAN and unique checks.</summary>
    <Test>
    Public Sub MemberFieldRulesRefuse()
        ' Field 001 is a required IBAN field (validation 5). Field 002 is plain, and its value
        ' must be unique among members, set through the tag of the unique-field combo.
        DesignFields(False, Sub(F)
                                TextField(F, "001", "IBAN", 5, True)
                                TextField(F, "002", "Κάρτα")
                                Dim Unique As ComboBox = Ctl(Of ComboBox)(F, "cboUniqueField")
                                Unique.SelectedItem = Unique.Items.Cast(Of cComboItem).First(Function(I) CStr(I.Tag) = "TXT002")
                            End Sub)
        Dim Index As frmMembersIndex = OpenIndex()
        ' Empty names, a bad e-mail, tomorrow as the entry date and an inactive member with no
        ' reason. All six refusals are expected in the one last message.
        NewPerson(Index, "", "", Sub(F)
                                     Ctl(Of TextBox)(F, "txtEmail").Text = "όχι-email"
                                     Ctl(Of DateTimePicker)(F, "DateInsert").Value = Date.Today.AddDays(1)
                                     Ctl(Of CheckBox)(F, "chkIsActive").Checked = False
                                 End Sub)
        For Each Reason As String In {"Το όνομα είναι κενό.", "Το επώνυμο είναι κενό.", "Το Email δεν είναι έγκυρο.", "Η ημερομηνία εγγραφής είναι μεταγενέστερη της σημερινής.",
                                      "Δεν ορίσατε την αιτιολογία απενεργοποίησης.", "Το πεδίο IBAN είναι κενό."}
            StringAssert.Contains(Reason, Messages.Last())
        Next
        ' The form stays open after the refusal and is cleared, so the next New starts empty.
        fMember.ClearFields()
        NewPerson(Index, "Ηλίας", "Πρώτος", Sub(F)
                                                Ctl(Of TextBox)(F, "TXT001").Text = "GR00 1234"
                                                Ctl(Of TextBox)(F, "TXT002").Text = "Κ-1"
                                            End Sub)
        StringAssert.Contains("Η τιμή στο πεδίο IBAN δεν είναι έγκυρη.", Messages.Last())
        ' A correctly formed IBAN is accepted, and this member is saved with card Κ-1.
        Ctl(Of TextBox)(fMember, "TXT001").Text = "GR1601101250000000012300695"
        Toolbar(fMember, "btnSave")
        ' A second member reusing card Κ-1 is refused because field 002 must be unique.
        NewPerson(Index, "Ηλίας", "Δεύτερος", Sub(F)
                                                  Ctl(Of TextBox)(F, "TXT001").Text = "GR1601101250000000012300695"
                                                  Ctl(Of TextBox)(F, "TXT002").Text = "Κ-1"
                                              End Sub)
        StringAssert.Contains("Η τιμή στο πεδίο Κάρτα έχει ήδη χρησιμοποιηθεί.", Messages.Last())
        ' Only the first valid member was stored.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblMembers").Rows(0)(0))
    End Sub

    ''' <summary>Numbering: the first member takes the organisation's start number (Στοιχεία οργανισμού), the next one +1.</summary>
    <Test>
    Public Sub MemberNumbersFromStart()
        Menu("mnuOrganization")
        ' The organisation's start number is set to 100 and saved before any member exists.
        Ctl(Of NumericUpDown)(fOrganization, "IdMember").Value = 100
        Toolbar(fOrganization, "btnSave")
        fOrganization.Close()
        Dim Index As frmMembersIndex = OpenIndex()
        NewPerson(Index, "Άλφα", "Εκατό")
        NewPerson(Index, "Βήτα", "Εκατόν Ένα")
        ' The first member takes 100 and the next 101, in creation order.
        Assert.AreEqual({100, 101}, Query("SELECT idMember FROM tblMembers ORDER BY idMember").Rows.Cast(Of DataRow).Select(Function(R) CInt(R(0))).ToArray())
    End Sub

    ''' <summary>A friend is saved from the friends list's New (usp_CreateFriend), found and edited.</summary>
    <Test>
    Public Sub CreateSearchAndEditFriend()
        ' OpenIndex(True) gives the friends index, so NewPerson fills fFriend.
        Dim Index As frmMembersIndex = OpenIndex(True)
        NewPerson(Index, "Ρένα", "Φιλική")
        StringAssert.Contains("Η καταχώρηση νέου φίλου ολοκληρώθηκε με επιτυχία.", Messages.Last())
        SelectRow(Search(Index, "Φιλ*"), "Φιλική")
        Click(Index, "mnuEdit")
        Ctl(Of TextBox)(fFriend, "txtPhone").Text = "2107654321"
        Toolbar(fFriend, "btnSave")
        StringAssert.Contains("Η ενημέρωση των στοιχείων του επιλεγμένου φίλου ολοκληρώθηκε", Messages.Last())
        Assert.AreEqual("2107654321", Query("SELECT Phone FROM tblFriends WHERE LastName='Φιλική'").Rows(0)(0))
        ' Friends are kept only in tblFriends; no member row is made.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblMembers").Rows(0)(0))
    End Sub

    ''' <summary>Any friend without payments can be deleted (no last-number rule).</summary>
    <Test>
    Public Sub DeleteFriend()
        ' Two friends are made so that deleting the lower-numbered one can be checked.
        Dim Index As frmMembersIndex = OpenIndex(True)
        NewPerson(Index, "Άννα", "Πρώτη")
        NewPerson(Index, "Άννα", "Δεύτερη")
        fFriend.Close()
        Dim Grid As DataGridView = Search(Index, "*")
        SelectRow(Grid, "Πρώτη")
        ' Unlike members, the lower-numbered friend is deleted, with the default Yes for any
        ' confirmation.
        Click(Index, "mnuDelete")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblFriends WHERE LastName='Πρώτη'").Rows(0)(0))
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblFriends").Rows(0)(0))
        ' The grid refreshes to the one remaining friend.
        Assert.AreEqual("Δεύτερη", Grid.Rows.Cast(Of DataGridViewRow).Single().Cells("LastName").Value)
    End Sub

    ''' <summary>The friends list's own fields (FriendFields) with e-mail validation on the friend form.</summary>
    <Test>
    Public Sub DesignFriendFields()
        ' Field 003 on the friends' design with e-mail validation (2).
        DesignFields(True, Sub(F) TextField(F, "003", "Δεύτερο email", 2))
        ' The friends' design must not write to MemberFields.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM MemberFields").Rows(0)(0))
        NewPerson(OpenIndex(True), "Ζωή", "Πεδίων", Sub(F) Ctl(Of TextBox)(F, "TXT003").Text = "λάθος")
        StringAssert.Contains("Η τιμή στο πεδίο Δεύτερο email δεν είναι έγκυρη.", Messages.Last())
        Ctl(Of TextBox)(fFriend, "TXT003").Text = "zoi@example.gr"
        Toolbar(fFriend, "btnSave")
        ' The designed field's value is stored in a column of the same name in tblFriends.
        Assert.AreEqual("zoi@example.gr", Query("SELECT TXT003 FROM tblFriends").Rows(0)(0))
    End Sub

    ''' <summary>Charges–credits balance: a member's income voucher for the fee (Ταμείο → Ένταλμα είσπραξης, payer from the register) is a credit that lowers the due amount on the card.</summary>
    <Test, Category("Year")>
    Public Sub IncomeVoucherCreditsTheCard()
        ' The member has one charge of 10; the register is closed so that the payer search opens
        ' it again.
        Dim Index As frmMembersIndex = ChargedMember("Πιστώσεων", "10")
        Index.Close()
        ' Reads the titles of the fee's budget code and reason, which are the texts the income
        ' form shows.
        Dim Fee As DataRow = Query("SELECT D.Title AS Code, T.Title AS Reason FROM PriceList P JOIN tblBudgetDrawing D ON D.idDrawingBudget=P.idDrawingBudget JOIN LookupIncomeTypes T ON T.ID=P.idIncomeType").Rows(0)
        Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        Dim Codes As ComboBox = Ctl(Of ComboBox)(fIncome, "cboBudgetCodes"), Child As ComboBox = Ctl(Of ComboBox)(fIncome, "cboChild")
        ' Goes through the budget codes from index 1. After each choice, a short pump lets the
        ' sub-code list update. The loop stops at the sub-code containing the fee's code title, or
        ' at a code without sub-codes whose own text contains it. With no match, the last code
        ' stays selected.
        For i As Integer = 1 To Codes.Items.Count - 1
            Codes.SelectedIndex = i
            Pump(20)
            Dim Found As Object = If(Child.Enabled, Child.Items.Cast(Of Object).FirstOrDefault(Function(C) C.ToString().Contains(CStr(Fee("Code")))), Nothing)
            If Found IsNot Nothing Then Child.SelectedItem = Found
            If Found IsNot Nothing OrElse (Not Child.Enabled AndAlso Codes.Text.Contains(CStr(Fee("Code")))) Then Exit For
        Next
        Pump()
        Dim Reasons As ComboBox = Ctl(Of ComboBox)(fIncome, "cboIncomeType")
        ' The reason must match the fee's reason title exactly; First throws otherwise.
        Reasons.SelectedItem = Reasons.Items.Cast(Of Object).First(Function(I) I.ToString() = CStr(Fee("Reason")))
        Pump()
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = "4"
        ' The payer button opens the register. Double-clicking the member's row, through its
        ' handler, chooses that member as the payer.
        Ctl(Of Button)(fIncome, "btnPayer").PerformClick()
        Pump()
        Dim Grid As DataGridView = Search(fMembersIndex, "*")
        SelectRow(Grid, "Πιστώσεων")
        Invoke(fMembersIndex, "grdMembers_DoubleClick", Grid, EventArgs.Empty)
        Pump()
        ' The next two message boxes get Yes and then No, ahead of the harness defaults.
        Answer(DialogResult.Yes, DialogResult.No)
        fIncome.Save()
        Pump()
        ' The test takes the only member's number to be 1.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblIncomes WHERE idMember=1").Rows(0)(0))
        ' Recalculating makes the card show the new income as a credit.
        Ctl(Of Button)(fMemberRecord, "btnCalculate").PerformClick()
        ' Adds the amounts of the credit rows that have a positive idIncome; the one voucher gives
        ' 4.
        Assert.AreEqual(4D, Ctl(Of DataGridView)(fMemberRecord, "grdCredits").Rows.Cast(Of DataGridViewRow).Where(Function(R) Not IsDBNull(R.Cells("idIncome").Value) AndAlso CLng(R.Cells("idIncome").Value) > 0).Sum(Function(R) CDec(R.Cells("Amount").Value)))
        ' Due amount: the charge of 10 minus the credit of 4 gives 6,00.
        StringAssert.Contains("6,00", Ctl(Of Label)(fMemberRecord, "lblDue").Text)
    End Sub

    ''' <summary>The friends' contributions index runs for the friends (Εργαλεία → Ευρετήριο → Εισφορών φίλων).</summary>
    <Test, Category("Year")>
    Public Sub FriendsContributionsIndex()
        ' One friend is enough for the friends' index to run; no fee is needed.
        NewPerson(OpenIndex(True), "Ρένα", "Φιλική")
        Menu("mnuCashFriends")
        Ctl(Of Button)(fCashReportFriends, "btnRunReport").PerformClick()
        WaitFor(Function() fCashReportFriends.ReportRendered, 10, "friends' contributions")
        ' Checks the report for the heading text expected on the friends' contributions report.
        StringAssert.Contains("ΕΙΣΦΟΡΕΣ ΦΙΛΩΝ", ReportText(fCashReportFriends))
    End Sub
End Class
