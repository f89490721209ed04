''' <summary>
''' Deposits and withdrawals, fixed assets, the lending library and the workflow with external
''' units, behind the licence check.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class OtherTests
    ''' <summary>
    ''' Runs before every test: StartProgram then Reset, so each test starts with the program up. No
    ''' data file is opened here; each test opens its own through Connected or NewDataFileWithYear
    ''' as its first step.
    ''' </summary>
    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
    End Sub

    ''' <summary>
    ''' Runs after every test, including failed ones, so the next test's SetUp starts from a
    ''' disconnected program.
    ''' </summary>
    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    ''' <summary>Clicks a main-window menu item and waits for the window it opens.</summary>
    Private Function Open(Of T As Form)(ByVal MenuName As String) As T
        ' Open triggers the window itself through the main menu. Shown below only waits, so its
        ' caller must already have done what opens the window.
        Menu(MenuName)
        ' OpenForms is queried again on every poll, so a window created after the click is seen.
        ' The type name is passed to WaitFor to label the wait.
        WaitFor(Function() Application.OpenForms.OfType(Of T).Any(Function(F) F.Visible), 10, GetType(T).Name)
        ' Returns the first open form of type T, so a test that leaves an earlier instance open
        ' gets that instance back.
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    ''' <summary>Waits for a window of type T opened by the program and returns it.</summary>
    Private Function Shown(Of T As Form)() As T
        ' The same wait as Open, but with no action of its own. It works for windows opened by a
        ' button, a menu handler or CreateNew that the caller has already run.
        WaitFor(Function() Application.OpenForms.OfType(Of T).Any(Function(F) F.Visible), 10, GetType(T).Name)
        ' Pump runs after the window is visible and before it is returned, so queued work for it
        ' runs before the caller fills or reads its controls.
        Pump()
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    ''' <summary>The text a report window's viewer shows.</summary>
    Private Function ViewerText(ByVal F As Form) As String
        ' Walks every nested control of the window through AllControls, because the viewer can sit
        ' inside panels or other containers.
        For Each C As Control In AllControls(F)
            ' The first viewer control found decides the result. Its non-public txtPage box is
            ' read through Field, and its Text is what the report assertions search.
            If TypeOf C Is Stimulsoft.Report.Viewer.StiViewerControl Then Return CType(Field(C, "txtPage"), TextBox).Text
        Next
        ' A window with no viewer gives an empty string, so a StringAssert.Contains on it fails
        ' instead of throwing.
        Return ""
    End Function

    ''' <summary>
    ''' Recursive pre-order walk: each control is yielded before its children, and the recursion
    ''' goes as deep as the controls are nested.
    ''' </summary>
    Private Iterator Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        For Each C As Control In Parent.Controls
            Yield C
            For Each Child As Control In AllControls(C)
                Yield Child
            Next
        Next
    End Function

    ''' <summary>Selects the grid row whose Column holds Value, as a click on it does.</summary>
    Private Sub Pick(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As Object)
        ' First throws when no row matches. Equals compares boxed values, so Value must have the
        ' cell's own type: a Decimal cell holding 100 does not equal an Integer 100, which is why
        ' the callers pass 100D and 50D for Amount.
        Dim Row As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Column).Value.Equals(Value))
        ' Clearing first leaves this row as the only selected one, so handlers that act on the
        ' selected rows see just it.
        Grid.ClearSelection()
        ' Setting CurrentCell moves the grid's current row as a click would, for handlers that
        ' read the current row instead of the selection.
        Grid.CurrentCell = Row.Cells(Column)
        Row.Selected = True
    End Sub

    Private Sub Connected()
        ' The lending-library tests open their data this way. The other regions call
        ' NewDataFileWithYear instead.
        Connect(NewDataFile())
    End Sub

#Region "Y. Lending library"

    ''' <summary>Adds a book through frmBooksIndex's New path (frmBook), with one author and one tag.</summary>
    Private Function NewBook(ByVal Index As frmBooksIndex, ByVal Title As String, ByVal Author As String) As Integer
        ' CreateNew opens frmBook. Shown waits for it, so fields are filled only once the window
        ' is visible.
        Index.CreateNew()
        Dim Book As frmBook = Shown(Of frmBook)()
        Ctl(Of TextBox)(Book, "txtTitle").Text = Title
        ' The publisher is typed as text into the combo rather than chosen from its list.
        Ctl(Of ComboBox)(Book, "cboPublisher").Text = "Εκδόσεις Δοκιμής"
        Ctl(Of DateTimePicker)(Book, "DatePublished").Value = New Date(2010, 5, 1)
        Ctl(Of TextBox)(Book, "txtISBN").Text = "9789600000001"
        Dim Authors As uBookMeta = Ctl(Of uBookMeta)(Book, "metAuthors")
        ' Text typed in the meta control's combo and then its Add button puts one author in its
        ' list. BookNewAndEdit later expects exactly one item there.
        Ctl(Of ComboBox)(Authors, "cboItems").Text = Author
        Ctl(Of Button)(Authors, "btnAdd").PerformClick()
        Dim Tags As uBookMeta = Ctl(Of uBookMeta)(Book, "metTags")
        Ctl(Of ComboBox)(Tags, "cboItems").Text = "Ιστορία"
        Ctl(Of Button)(Tags, "btnAdd").PerformClick()
        ' Save is called directly. The frmBook window is not closed here, which is why BookDelete
        ' closes fBook afterwards.
        Book.Save()
        Pump()
        ' The new id is taken as the largest idBook. This holds because each test starts on a new
        ' data file and only adds books.
        Return CInt(Query("SELECT MAX(idBook) AS N FROM tblBooks").Rows(0)(0))
    End Function

    Private Function Search(ByVal Index As frmBooksIndex) As DataGridView
        ' The index grid is refilled only by its Search button, so a row index is read only after
        ' this click and the Pump that follows it.
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        ' The grid is the same control on every call, so a reference kept by a test also shows
        ' later refreshes of the index.
        Return Ctl(Of DataGridView)(Index, "grdBooks")
    End Function

    ''' <summary>A new book with its author and tag, then edited through the index's Edit.</summary>
    <Test>
    Public Sub BookNewAndEdit()
        Connected()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        Dim Id As Integer = NewBook(Index, "Η Ιλιάδα", "Όμηρος")
        ' Messages.Last is the latest message the program showed. The text means "completed
        ' successfully".
        StringAssert.Contains("ολοκληρώθηκε με επιτυχία", Messages.Last())
        Assert.AreEqual("Η Ιλιάδα", Query("SELECT Title FROM tblBooks WHERE idBook=" & Id).Rows(0)(0))
        ' The author is checked through the link table joined to the authors lookup, which proves
        ' both the link and its label were stored.
        Assert.AreEqual("Όμηρος", Query("SELECT L.Label FROM BookAuthors B JOIN LookupAuthors L ON B.idAuthor=L.ID WHERE B.idBook=" & Id).Rows(0)(0))
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM BookTags WHERE idBook=" & Id).Rows(0)(0))
        Dim Grid As DataGridView = Search(Index)
        ' Only one book exists, so row 0 is the one just added.
        Grid.Rows(0).Selected = True
        ' The index's private Edit handler is invoked by name with no sender, in place of a menu
        ' click.
        Invoke(Index, "mnuEdit_Click", Nothing, EventArgs.Empty)
        Dim Book As frmBook = Shown(Of frmBook)()
        Assert.AreEqual("Η Ιλιάδα", Ctl(Of TextBox)(Book, "txtTitle").Text)
        ' The reopened window loads the saved author back into its meta list.
        Assert.AreEqual(1, Ctl(Of uBookMeta)(Book, "metAuthors").Items.Count)
        Ctl(Of TextBox)(Book, "txtTitle").Text = "Ιλιάς"
        Book.Save()
        Pump()
        ' Still one book: saving an opened book updates its row instead of inserting another.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblBooks").Rows(0)(0))
        Assert.AreEqual("Ιλιάς", Query("SELECT Title FROM tblBooks WHERE idBook=" & Id).Rows(0)(0))
        ' Editing only the title leaves the single author link as it was.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM BookAuthors WHERE idBook=" & Id).Rows(0)(0))
        ' The grid reference taken before the edit shows the new title without another search, so
        ' saving refreshes the index row.
        Assert.AreEqual("Ιλιάς", Grid.Rows(0).Cells("Title").Value)
    End Sub

    ''' <summary>Search by keyword in the title, in the title or the comments, and by author.</summary>
    <Test>
    Public Sub BookSearch()
        Connected()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        NewBook(Index, "Οδύσσεια", "Όμηρος")
        NewBook(Index, "Αντιγόνη", "Σοφοκλής")
        ' The index is closed and opened again, so the searches below run in a window opened after
        ' both books exist.
        Index.Close()
        Index = Open(Of frmBooksIndex)("mnuBooks")
        ' With no criteria set, the search returns both books.
        Assert.AreEqual(2, Search(Index).Rows.Count)
        ' The trailing asterisk matches any ending. Single also asserts that exactly one row is
        ' returned.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = "Οδύσ*"
        Assert.AreEqual("Οδύσσεια", Search(Index).Rows.Cast(Of DataGridViewRow).Single().Cells("Title").Value)
        ' The comment is written straight into the table, so the second book holds the keyword
        ' only in its comments.
        Exec("UPDATE tblBooks SET Comments='Οδύσσεια και Αντιγόνη' WHERE Title='Αντιγόνη'")
        ' With the comments box checked, the keyword matches the title of one book and the
        ' comments of the other, giving two rows.
        Ctl(Of CheckBox)(Index, "chkInComments").Checked = True
        Assert.AreEqual(2, Search(Index).Rows.Count)
        ' Both keyword criteria are cleared, so only the author chosen below filters the next
        ' search.
        Ctl(Of CheckBox)(Index, "chkInComments").Checked = False
        Ctl(Of TextBox)(Index, "txtKeyword").Text = ""
        ' Checking an author in the list view is the author criterion. First throws if that author
        ' is not listed.
        Ctl(Of ListView)(Index, "lstAuthors").Items.Cast(Of ListViewItem).First(Function(I) I.Text = "Σοφοκλής").Checked = True
        Assert.AreEqual("Αντιγόνη", Search(Index).Rows.Cast(Of DataGridViewRow).Single().Cells("Title").Value)
    End Sub

    ''' <summary>Deleting a book removes it and its author and tag links.</summary>
    <Test>
    Public Sub BookDelete()
        Connected()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        Dim Id As Integer = NewBook(Index, "Μήδεια", "Ευριπίδης")
        NewBook(Index, "Ορέστεια", "Αισχύλος")
        ' NewBook leaves the book window open, so it is closed before acting on the index.
        fBook.Close()
        ' This relies on row 0 being the first book added, the one whose id the assertions below
        ' check.
        Search(Index).Rows(0).Selected = True
        Index.Delete()
        Pump()
        ' The book row and its author and tag links must all be gone after the delete.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblBooks WHERE idBook=" & Id).Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM BookAuthors WHERE idBook=" & Id).Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM BookTags WHERE idBook=" & Id).Rows(0)(0))
        ' The index grid is refreshed by the delete itself and keeps only the other book.
        Assert.AreEqual("Ορέστεια", Ctl(Of DataGridView)(Index, "grdBooks").Rows.Cast(Of DataGridViewRow).Single().Cells("Title").Value)
    End Sub

    ''' <summary>Opens lend/return for the index's first book; when lending, picks member 1 in the members index.</summary>
    Private Function BorrowReturn(ByVal Index As frmBooksIndex, ByVal Lend As Boolean) As frmBorrowReturn
        ' A fresh search comes first so row 0 exists and is current. Callers have a single book,
        ' or want the first one.
        Search(Index).Rows(0).Selected = True
        ' The same menu handler opens the window for lending or for return, depending on whether
        ' the book is already lent. BookLendAndReturn checks both cases.
        Invoke(Index, "mnuBorrow_Click", Nothing, EventArgs.Empty)
        Dim F As frmBorrowReturn = Shown(Of frmBorrowReturn)()
        ' With Lend false no member is picked. Callers use that both for returns and for trying to
        ' lend with no member.
        If Lend Then
            PickMember(Ctl(Of Button)(F, "btnPerson"))
        End If
        Return F
    End Function

''' <summary>Clicks a "…." member button and chooses member 1 in the members index it opens (double click).</summary>
    Private Sub PickMember(ByVal Button As Button)
        ' The button opens the members index. Shown waits for it before searching.
        Button.PerformClick()
        Dim Members As frmMembersIndex = Shown(Of frmMembersIndex)()
        Ctl(Of Button)(Members, "btnSearch").PerformClick()
        Pump()
        ' Row 0 is member 1 because AddMember inserts the only member.
        Ctl(Of DataGridView)(Members, "grdMembers").Rows(0).Selected = True
        ' The double-click handler is what carries the member back to the calling window. Pump
        ' then lets that window update before the caller goes on.
        Invoke(Members, "grdMembers_DoubleClick", Nothing, EventArgs.Empty)
        Pump()
    End Sub

    Private Sub AddMember()
        ' The member is inserted straight into the table with id 1, and today's date is bound to
        ' @p0. PickMember and the idMember=1 assertions depend on that id.
        Exec("INSERT INTO tblMembers (idMember, FirstName, LastName, DateInsert) VALUES (1, 'Νίκος', 'Παππάς', @p0)", Date.Today)
    End Sub

    ''' <summary>A book lent to a member shows as lent; reopened, it offers its return with the borrower.</summary>
    <Test>
    Public Sub BookLendAndReturn()
        Connected()
        AddMember()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        Dim Id As Integer = NewBook(Index, "Ορέστεια", "Αισχύλος")
        Dim F As frmBorrowReturn = BorrowReturn(Index, True)
        ' The picked member's surname, as inserted by AddMember, must appear on the window's
        ' person label.
        StringAssert.Contains("Παππάς", Ctl(Of Label)(F, "lblPerson").Text)
        Ctl(Of Button)(F, "btnAccept").PerformClick()
        ' The window clears its global fBorrowReturn when it closes after accepting. Waiting on
        ' that makes sure the save has finished before the queries below.
        WaitFor(Function() fBorrowReturn Is Nothing, 10, "lending")
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM BookBorrows WHERE idMember=1 AND DateReturned IS NULL AND idBook=" & Id).Rows(0)(0))
        ' Only one book exists, so the query needs no WHERE.
        Assert.IsTrue(CBool(Query("SELECT isBorrowed FROM tblBooks").Rows(0)(0)))
        Assert.IsTrue(CBool(Ctl(Of DataGridView)(Index, "grdBooks").Rows(0).Cells("isBorrowed").Value))
        ' The book is lent now, so the same call opens the return window. Its title means "Book
        ' return", and it names the borrower from the open borrow record.
        F = BorrowReturn(Index, False)
        Assert.AreEqual("Επιστροφή βιβλίου", F.Text)
        StringAssert.Contains("Παππάς", Ctl(Of Label)(F, "lblPerson").Text)
        Ctl(Of Button)(F, "btnAccept").PerformClick()
        WaitFor(Function() fBorrowReturn Is Nothing, 10, "return")
        ' The return fills DateReturned, leaving no open borrow in the table.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM BookBorrows WHERE DateReturned IS NULL").Rows(0)(0))
        Assert.IsFalse(CBool(Query("SELECT isBorrowed FROM tblBooks").Rows(0)(0)))
    End Sub

    ''' <summary>A member picked in the members index after the radio was turned to friend is lent as a member.</summary>
    <Test>
    Public Sub BookLentToMemberPickedAfterFriendRadio()
        Connected()
        AddMember()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        Dim Id As Integer = NewBook(Index, "Ικέτιδες", "Αισχύλος")
        ' The window is opened without PickMember, so the radio change can be made while the
        ' members index is open.
        Dim F As frmBorrowReturn = BorrowReturn(Index, False)
        Ctl(Of Button)(F, "btnPerson").PerformClick()
        Dim Members As frmMembersIndex = Shown(Of frmMembersIndex)()
        ' The radio is switched to friend after the members index opened and before a member is
        ' picked from it.
        Ctl(Of RadioButton)(F, "rdoForFriend").Checked = True
        Ctl(Of Button)(Members, "btnSearch").PerformClick()
        Pump()
        Ctl(Of DataGridView)(Members, "grdMembers").Rows(0).Selected = True
        Invoke(Members, "grdMembers_DoubleClick", Nothing, EventArgs.Empty)
        Pump()
        Ctl(Of Button)(F, "btnAccept").PerformClick()
        WaitFor(Function() fBorrowReturn Is Nothing, 10, "lending")
        ' idFriend 0 with idMember 1 shows that the member picked last is what gets stored,
        ' despite the radio.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM BookBorrows WHERE idMember=1 AND idFriend=0 AND idBook=" & Id).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The library's refusals: a book with no title is not saved; lending with no member chosen is
    ''' refused; a lent book opens only for its return (it cannot be lent a second time).
    ''' </summary>
    <Test>
    Public Sub LibraryRefusals()
        Connected()
        AddMember()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        ' A new book is saved with every field empty.
        Index.CreateNew()
        Shown(Of frmBook)().Save()
        ' The message says the title is empty, and nothing is written to tblBooks.
        StringAssert.Contains("ο τίτλος είναι κενός", Messages.Last())
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblBooks").Rows(0)(0))
        NewBook(Index, "Πέρσαι", "Αισχύλος")
        ' The lend window is opened without picking a member.
        Dim F As frmBorrowReturn = BorrowReturn(Index, False)
        Ctl(Of Button)(F, "btnAccept").PerformClick()
        ' Accepting with no member is refused with a message that no member was chosen from the
        ' register. No borrow row is written.
        StringAssert.Contains("Δεν επιλέξατε μέλος από το μητρώο μελών.", Messages.Last())
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM BookBorrows").Rows(0)(0))
        ' A refused window stays open, so it is closed before the next BorrowReturn opens a new
        ' one.
        F.Close()
        F = BorrowReturn(Index, True)
        Ctl(Of Button)(F, "btnAccept").PerformClick()
        WaitFor(Function() fBorrowReturn Is Nothing, 10, "lending")
        ' Once the book is lent, the window opens only as a return, and its person button is
        ' hidden, so no second borrower can be chosen.
        F = BorrowReturn(Index, False)
        Assert.AreEqual("Επιστροφή βιβλίου", F.Text)
        Assert.IsFalse(Ctl(Of Button)(F, "btnPerson").Visible)
        ' Still exactly one borrow row: the return window opened here is never accepted.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM BookBorrows").Rows(0)(0))
    End Sub

    ''' <summary>The books report lists the searched books with their authors.</summary>
    <Test>
    Public Sub BooksReport()
        Connected()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        NewBook(Index, "Βάκχες", "Ευριπίδης")
        ' The report prints the books of the last search, so a search must run first.
        Search(Index)
        Invoke(Index, "mnuPrint_Click", Nothing, EventArgs.Empty)
        ' Shown waits for the report window, and ViewerText reads what its viewer shows.
        Dim Text As String = ViewerText(Shown(Of frmBooksReport)())
        StringAssert.Contains("Βάκχες", Text)
        StringAssert.Contains("Ευριπίδης", Text)
    End Sub

    ''' <summary>The borrowing history report shows who borrowed which book.</summary>
    <Test>
    Public Sub BorrowsReport()
        Connected()
        AddMember()
        Dim Index As frmBooksIndex = Open(Of frmBooksIndex)("mnuBooks")
        NewBook(Index, "Ηλέκτρα", "Σοφοκλής")
        ' Lends the only book to member 1 in one step.
        Ctl(Of Button)(BorrowReturn(Index, True), "btnAccept").PerformClick()
        WaitFor(Function() fBorrowReturn Is Nothing, 10, "lending")
        ' The handler opens the borrows report window, but the report is built only after its Run
        ' button is clicked.
        Invoke(Index, "mnuPrintBorrows_Click", Nothing, EventArgs.Empty)
        Dim Report As frmBorrowsReport = Shown(Of frmBorrowsReport)()
        Ctl(Of Button)(Report, "btnRunReport").PerformClick()
        Pump()
        Dim Text As String = ViewerText(Report)
        StringAssert.Contains("Ηλέκτρα", Text)
        StringAssert.Contains("Παππάς", Text)
    End Sub
#End Region
#Region "X. Fixed assets"

    ''' <summary>Fills frmAsset (as opened by the index's New) and saves; returns the new asset's number.</summary>
    Private Function NewAsset(ByVal Index As frmAssetsIndex, ByVal Descr As String, Optional ByVal State As String = "Καλή") As Integer
        ' CreateNew opens frmAsset. FillAsset waits for it and fills it.
        Index.CreateNew()
        Dim F As frmAsset = FillAsset(Descr, State)
        F.Save()
        Pump()
        ' The new number is taken as the largest idAsset, since numbers go up by one, as
        ' AssetNumberingAndRefusals checks.
        Return CInt(Query("SELECT MAX(idAsset) FROM tblAssets").Rows(0)(0))
    End Function

    Private Function FillAsset(ByVal Descr As String, ByVal State As String) As frmAsset
        ' Shown returns the first open frmAsset, so a window left open from an earlier asset is
        ' filled again. AssetDraftRegistered relies on this.
        Dim F As frmAsset = Shown(Of frmAsset)()
        ' The state, source and category combos are set by their text, not by index.
        Ctl(Of ComboBox)(F, "cboState").Text = State
        Ctl(Of ComboBox)(F, "cboSource").Text = "Αγορά"
        Ctl(Of ComboBox)(F, "cboCategory").Text = "Εξοπλισμός γραφείου"
        Ctl(Of TextBox)(F, "txtDescr").Text = Descr
        ' The window is returned unsaved, so callers can add comments, send it to the draft or
        ' save it.
        Return F
    End Function

    Private Function SearchAssets(ByVal Index As frmAssetsIndex) As DataGridView
        ' As with books, the grid is refilled only by the Search button.
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(Index, "grdAssets")
    End Function

    ''' <summary>A new asset is registered with its labels and history; an edit of its state updates the list row and adds history.</summary>
    <Test>
    Public Sub AssetNewAndEdit()
        ' The asset tests open a data file with a budget year. AssetEditRefusesDateBeforeYear
        ' checks dates against that year.
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        Dim Id As Integer = NewAsset(Index, "Φωτοτυπικό")
        Assert.AreEqual("Η καταχώρηση του παγίου ολοκληρώθηκε επιτυχώς.", Messages.Last())
        ' The state is read through the states lookup, proving the combo text was stored as the
        ' matching lookup id.
        Dim Row As DataRow = Query("SELECT A.Descr, S.Label FROM tblAssets A JOIN LookupAssetStates S ON A.idAssetState=S.ID WHERE idAsset=" & Id).Rows(0)
        Assert.AreEqual("Φωτοτυπικό", Row(0))
        Assert.AreEqual("Καλή", Row(1))
        ' The asset window keeps the labels it was opened with: the user reopens it to edit.
        fAsset.Close()
        Dim Grid As DataGridView = SearchAssets(Index)
        Grid.Rows(0).Selected = True
        Invoke(Index, "mnuEdit_Click", Nothing, EventArgs.Empty)
        Dim F As frmAsset = Shown(Of frmAsset)()
        Assert.AreEqual("Φωτοτυπικό", Ctl(Of TextBox)(F, "txtDescr").Text)
        Ctl(Of ComboBox)(F, "cboState").Text = "Χαλασμένο"
        Ctl(Of TextBox)(F, "txtComments").Text = "Στο αρχείο"
        F.Save()
        Pump()
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblAssets").Rows(0)(0))
        ' The grid reference taken before the edit shows the new state and comments, so saving
        ' updates the row in place.
        Assert.AreEqual("Χαλασμένο", Grid.Rows(0).Cells("State").Value)
        Assert.AreEqual("Στο αρχείο", Grid.Rows(0).Cells("Comments").Value)
        ' Two history rows for the asset: one from its creation and one from this edit of its
        ' state.
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM tblAssetHistory WHERE idAsset=" & Id).Rows(0)(0))
    End Sub

    ''' <summary>The only asset, edited to a date before the year's 1/1, is refused and keeps its date.</summary>
    <Test>
    Public Sub AssetEditRefusesDateBeforeYear()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        Dim Id As Integer = NewAsset(Index, "Φωτοτυπικό")
        ' The window left open by NewAsset is closed so the edit opens a window loaded from the
        ' saved asset.
        fAsset.Close()
        SearchAssets(Index).Rows(0).Selected = True
        Invoke(Index, "mnuEdit_Click", Nothing, EventArgs.Empty)
        Dim F As frmAsset = Shown(Of frmAsset)()
        ' With budget year Y, the date becomes June 1 of Y−1, which is before 1/1 of the year.
        Ctl(Of DateTimePicker)(F, "DateAcquisition").Value = New Date(Organization.Budget.BudgetYear - 1, 6, 1)
        F.Save()
        Pump()
        ' The refusal names a date earlier than 1/1.
        StringAssert.Contains("προγενέστερη από την 1/1", Messages.Last())
        ' Only the year is compared: the stored date stays within the budget year.
        Assert.AreEqual(Organization.Budget.BudgetYear, CDate(Query("SELECT DateAcquisition FROM tblAssets WHERE idAsset=" & Id).Rows(0)(0)).Year)
    End Sub

    ''' <summary>The register's search by keyword in the description and by state.</summary>
    <Test>
    Public Sub AssetSearch()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        NewAsset(Index, "Φωτοτυπικό")
        ' The second asset has a different state, so the state criterion below can tell the two
        ' apart.
        NewAsset(Index, "Γραφείο", "Μεταχειρισμένο")
        ' The asset window and the index are closed, and the index is reopened, so the searches
        ' start from a window opened after both assets exist.
        fAsset.Close()
        Index.Close()
        Index = Open(Of frmAssetsIndex)("mnuAssets")
        Assert.AreEqual(2, SearchAssets(Index).Rows.Count)
        ' The trailing asterisk matches descriptions that begin with the typed text.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = "Φωτο*"
        Assert.AreEqual("Φωτοτυπικό", SearchAssets(Index).Rows.Cast(Of DataGridViewRow).Single().Cells("Description").Value)
        ' The keyword is cleared so only the state criterion applies.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = ""
        Dim States As ComboBox = Ctl(Of ComboBox)(Index, "cboAssetStates")
        ' The combo holds cComboItem objects, so the matching item is selected, not text typed.
        ' First throws if that state is missing.
        States.SelectedItem = States.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Μεταχειρισμένο")
        Assert.AreEqual("Γραφείο", SearchAssets(Index).Rows.Cast(Of DataGridViewRow).Single().Cells("Description").Value)
    End Sub

    ''' <summary>A keyword searched in both the description and the comments finds an asset that has it in either, within the chosen state.</summary>
    <Test>
    Public Sub AssetSearchKeywordInEitherField()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        ' The first asset has the keyword in its description and the "used" state.
        NewAsset(Index, "Φωτοτυπικό", "Μεταχειρισμένο")
        Index.CreateNew()
        ' The second asset has the "good" state and the keyword only in its comments.
        Dim F As frmAsset = FillAsset("Καρέκλα", "Καλή")
        Ctl(Of TextBox)(F, "txtComments").Text = "Δίπλα στο Φωτοτυπικό"
        F.Save()
        Pump()
        fAsset.Close()
        Index.Close()
        Index = Open(Of frmAssetsIndex)("mnuAssets")
        ' Asterisks on both sides match the word anywhere, which is needed because it sits at the
        ' end of the comment text.
        Ctl(Of TextBox)(Index, "txtKeyword").Text = "*Φωτοτυπικό*"
        Ctl(Of CheckBox)(Index, "chkInComments").Checked = True
        ' With the comments box checked, the keyword finds both assets: one by description, one by
        ' comments.
        Assert.AreEqual(2, SearchAssets(Index).Rows.Count)
        Dim States As ComboBox = Ctl(Of ComboBox)(Index, "cboAssetStates")
        ' The state criterion combines with the keyword, leaving only the asset in the "good"
        ' state.
        States.SelectedItem = States.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Καλή")
        Assert.AreEqual("Καρέκλα", SearchAssets(Index).Rows.Cast(Of DataGridViewRow).Single().Cells("Description").Value)
    End Sub

    ''' <summary>Assets added to the draft, the draft saved, then all registered in one go.</summary>
    <Test>
    Public Sub AssetDraftRegistered()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        Index.CreateNew()
        Dim F As frmAsset = FillAsset("Καρέκλα", "Καλή")
        ' The button adds the filled asset to the window's draft grid instead of registering it.
        Ctl(Of Button)(F, "btnAddToTemp").PerformClick()
        ' FillAsset returns the same open window, so the second asset is typed into F, and F's
        ' button is clicked again.
        FillAsset("Τραπέζι", "Καλή")
        Ctl(Of Button)(F, "btnAddToTemp").PerformClick()
        Assert.AreEqual(2, Ctl(Of DataGridView)(F, "grdAssets").Rows.Count)
        ' The private Save handler writes the draft rows to AssetsTemp. Both are there before
        ' posting.
        Invoke(F, "mnuSave_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM AssetsTemp").Rows(0)(0))
        ' Posting the draft completes in the background. The test waits up to 30 for the message
        ' that all assets were registered.
        Invoke(F, "mnuCreateAssets_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Messages.Contains("Όλα τα πάγια καταχωρήθηκαν με επιτυχία."), 30, "posting the draft")
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM tblAssets").Rows(0)(0))
        ' Each draft row is registered once.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblAssets WHERE Descr='Τραπέζι'").Rows(0)(0))
    End Sub

    ''' <summary>The last asset is deleted with its history.</summary>
    <Test>
    Public Sub AssetDeleteLast()
        ' A single asset is created, so it is the last by number, and deleting it is allowed.
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        NewAsset(Index, "Φωτοτυπικό")
        fAsset.Close()
        SearchAssets(Index).Rows(0).Selected = True
        Index.Delete()
        Pump()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblAssets").Rows(0)(0))
        ' Its history rows are removed together with it.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblAssetHistory").Rows(0)(0))
        ' The index grid is emptied without another search.
        Assert.AreEqual(0, Ctl(Of DataGridView)(Index, "grdAssets").Rows.Count)
    End Sub

    ''' <summary>The register report and the change-history report show the searched assets.</summary>
    <Test>
    Public Sub AssetReports()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        NewAsset(Index, "Φωτοτυπικό")
        ' Both reports use the last search, so it runs before printing.
        SearchAssets(Index)
        Invoke(Index, "mnuPrint_Click", Nothing, EventArgs.Empty)
        StringAssert.Contains("Φωτοτυπικό", ViewerText(Shown(Of frmAssetsReport)()))
        Invoke(Index, "mnuPrintHistory_Click", Nothing, EventArgs.Empty)
        ' The history report shows the state from the creation history row.
        StringAssert.Contains("Καλή", ViewerText(Shown(Of frmAssetsHistoryReport)()))
    End Sub

    ''' <summary>With a date period set and the state left at all, the report names the chosen source, and then the chosen category.</summary>
    <Test>
    Public Sub AssetReportCriteria()
        NewDataFileWithYear()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        NewAsset(Index, "Φωτοτυπικό")
        fAsset.Close()
        Index.Close()
        Index = Open(Of frmAssetsIndex)("mnuAssets")
        ' Checking the date picker's box turns on the date-period criterion.
        Ctl(Of DateTimePicker)(Index, "DateFrom").Checked = True
        Dim Sources As ComboBox = Ctl(Of ComboBox)(Index, "cboAssetSources")
        ' The source criterion is set by selecting its cComboItem.
        Sources.SelectedItem = Sources.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Αγορά")
        SearchAssets(Index)
        Invoke(Index, "mnuPrint_Click", Nothing, EventArgs.Empty)
        ' The report header names the chosen source.
        StringAssert.Contains("ΠΡΟΕΛΕΥΣΗ: Αγορά", ViewerText(Shown(Of frmAssetsReport)()))
        ' The report window is closed, so the next Shown returns the new report window and not
        ' this one.
        fAssetsReport.Close()
        ' The source combo goes back to its first item before the category is chosen.
        Sources.SelectedIndex = 0
        Dim Categories As ComboBox = Ctl(Of ComboBox)(Index, "cboAssetCategories")
        Categories.SelectedItem = Categories.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Εξοπλισμός γραφείου")
        SearchAssets(Index)
        Invoke(Index, "mnuPrint_Click", Nothing, EventArgs.Empty)
        ' The header now names the chosen category.
        StringAssert.Contains("ΣΚΟΠΟΣ: Εξοπλισμός γραφείου", ViewerText(Shown(Of frmAssetsReport)()))
    End Sub

    ''' <summary>
    ''' Asset numbering and refusals: numbers start at the organisation's idAssetStart (set in
    ''' frmOrganization) and go up by one; an asset with no description is refused; an asset that is
    ''' not the last cannot be deleted.
    ''' </summary>
    <Test>
    Public Sub AssetNumberingAndRefusals()
        NewDataFileWithYear()
        Dim Org As frmOrganization = Open(Of frmOrganization)("mnuOrganization")
        ' The organisation's starting asset number is set to 100 and saved before any asset
        ' exists.
        Ctl(Of NumericUpDown)(Org, "IdAsset").Value = 100
        Org.Save()
        Pump()
        Org.Close()
        Dim Index As frmAssetsIndex = Open(Of frmAssetsIndex)("mnuAssets")
        ' The first asset gets the starting number, and the next one gets that number plus one.
        Assert.AreEqual(100, NewAsset(Index, "Φωτοτυπικό"))
        Assert.AreEqual(101, NewAsset(Index, "Γραφείο"))
        ' The asset window is still open after the last save. It is refilled with an empty
        ' description and saved.
        FillAsset("", "Καλή").Save()
        ' The refusal says no description was typed, and the count stays at 2.
        StringAssert.Contains("Δεν έχετε πληκτρολογήσει περιγραφή.", Messages.Last())
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM tblAssets").Rows(0)(0))
        fAsset.Close()
        ' Asset 100 is picked, which is not the last one, since 101 exists.
        Pick(SearchAssets(Index), "idAsset", 100)
        Index.Delete()
        ' The delete is refused because the asset is not the last by serial number. Both assets
        ' remain.
        StringAssert.Contains("Δεν είναι το τελευταίο κατά αύξοντα αριθμό", Messages.Last())
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM tblAssets").Rows(0)(0))
    End Sub
#End Region
#Region "P. Deposits and withdrawals"

    ''' <summary>Fills frmDeposit (as the index's New opens it) and saves.</summary>
    Private Sub NewDeposit(ByVal Index As frmDeposits, ByVal Account As String, ByVal Amount As String)
        ' Each call opens a new deposit through the index's New and waits for frmDeposit.
        Index.CreateNew()
        Dim F As frmDeposit = Shown(Of frmDeposit)()
        ' The account is typed as text. DepositsWithdrawalsPerAccount shows that the same text
        ' reuses one account.
        Ctl(Of ComboBox)(F, "cboAccount").Text = Account
        Ctl(Of ComboBox)(F, "cboDepositor").Text = "Ταμίας"
        Ctl(Of ComboBox)(F, "cboReason").Text = "Συνδρομές"
        ' Amounts are typed as text. "250,50" is read as 250.5, as DepositDelete asserts, so a
        ' comma is the decimal separator here.
        Ctl(Of TextBox)(F, "txtAmount").Text = Amount
        ' The window stays open after saving, and its amount box is emptied. Later tests reuse it
        ' through fDeposit.
        F.Save()
        Pump()
    End Sub

    ''' <summary>Fills frmWithdrawal, picking member 1 through its "…." button when Member is set, and saves.</summary>
    Private Sub NewWithdrawal(ByVal Index As frmWithdrawals, ByVal Account As String, ByVal Amount As String, Optional ByVal Member As Boolean = True)
        ' Same flow as NewDeposit, for withdrawals.
        Index.CreateNew()
        Dim F As frmWithdrawal = Shown(Of frmWithdrawal)()
        Ctl(Of ComboBox)(F, "cboAccount").Text = Account
        Ctl(Of ComboBox)(F, "cboReason").Text = "Έξοδα εκδρομής"
        Ctl(Of TextBox)(F, "txtAmount").Text = Amount
        ' A withdrawal's member comes only from the members index. Passing false leaves it unset,
        ' to test the refusal.
        If Member Then PickMember(Ctl(Of Button)(F, "btnMember"))
        F.Save()
        Pump()
    End Sub

    Private Function SearchGrid(ByVal Index As Form, ByVal Grid As String) As DataGridView
        ' Shared by the deposit and withdrawal indexes, which both have a Search button and differ
        ' only in the grid's name.
        Ctl(Of Button)(Index, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(Index, Grid)
    End Function

    ''' <summary>A deposit to a new account is saved and found by a search with its total; an edit refreshes its row.</summary>
    <Test>
    Public Sub DepositRecordAndSearch()
        NewDataFileWithYear()
        Dim Index As frmDeposits = Open(Of frmDeposits)("mnuDeposits")
        NewDeposit(Index, "Εθνική 123", "100")
        ' The exact success message for a deposit.
        Assert.AreEqual("Η καταχώρηση της κατάθεσης ολοκληρώθηκε επιτυχώς.", Messages.Last())
        ' The amount is found through the account joined by its text, proving the typed account
        ' was stored.
        Assert.AreEqual(100D, CDec(Query("SELECT D.Amount FROM Deposits D JOIN BankAccounts B ON D.idAccount=B.idAccount WHERE B.BankAccount='Εθνική 123'").Rows(0)(0)))
        ' After saving, the still-open deposit window has an empty amount box, ready for the next
        ' entry.
        Assert.AreEqual("", Ctl(Of TextBox)(fDeposit, "txtAmount").Text)
        Dim Grid As DataGridView = SearchGrid(Index, "grdDeposits")
        Assert.AreEqual(1, Grid.Rows.Count)
        ' The label starts with the count ("Deposits: 1 "), followed by the total.
        StringAssert.StartsWith("Καταθέσεις: 1 ", Ctl(Of Label)(Index, "lblDeposits").Text)
        ' The row's own Amount value is passed, so Pick's Equals compares like types.
        Pick(Grid, "Amount", Grid.Rows(0).Cells("Amount").Value)
        ' The edit loads the deposit into the open fDeposit window, whose amount is then changed.
        Invoke(Index, "mnuEdit_Click", Nothing, EventArgs.Empty)
        Ctl(Of TextBox)(fDeposit, "txtAmount").Text = "120"
        fDeposit.Save()
        Pump()
        ' The grid row shows the new amount without another search, and no extra deposit is
        ' inserted.
        Assert.AreEqual(120D, CDec(Grid.Rows(0).Cells("Amount").Value))
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM Deposits").Rows(0)(0))
    End Sub

    ''' <summary>The selected deposits are deleted; the rows left, count and total recalculated.</summary>
    <Test>
    Public Sub DepositDelete()
        NewDataFileWithYear()
        Dim Index As frmDeposits = Open(Of frmDeposits)("mnuDeposits")
        NewDeposit(Index, "Εθνική 123", "250,50")
        NewDeposit(Index, "Εθνική 123", "100")
        Dim Grid As DataGridView = SearchGrid(Index, "grdDeposits")
        ' 100D matches the Decimal amount cell. An Integer 100 would not match.
        Pick(Grid, "Amount", 100D)
        Invoke(Index, "mnuDelete_Click", Nothing, EventArgs.Empty)
        Pump()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM Deposits WHERE Amount=100").Rows(0)(0))
        ' Only the 250.5 deposit remains in the grid.
        Assert.AreEqual(250.5D, Grid.Rows.Cast(Of DataGridViewRow).Single().Cells("Amount").Value)
        StringAssert.StartsWith("Καταθέσεις: 1 ", Ctl(Of Label)(Index, "lblDeposits").Text)
        ' The label ends with the remaining total in the current culture's currency format,
        ' matching how the label formats it.
        StringAssert.EndsWith(250.5D.ToString("C"), Ctl(Of Label)(Index, "lblDeposits").Text)
    End Sub

    ''' <summary>The deposits report shows the last search.</summary>
    <Test>
    Public Sub DepositsReport()
        NewDataFileWithYear()
        Dim Index As frmDeposits = Open(Of frmDeposits)("mnuDeposits")
        NewDeposit(Index, "Εθνική 123", "100")
        SearchGrid(Index, "grdDeposits")
        ' The view handler opens the deposits report for the last search.
        Invoke(Index, "mnuView_Click", Nothing, EventArgs.Empty)
        StringAssert.Contains("Εθνική 123", ViewerText(Shown(Of frmDepositsReport)()))
    End Sub

    ''' <summary>A withdrawal by a member chosen in the members index, found by a search.</summary>
    <Test>
    Public Sub WithdrawalRecordAndSearch()
        NewDataFileWithYear()
        AddMember()
        Dim Index As frmWithdrawals = Open(Of frmWithdrawals)("mnuWithdraws")
        NewWithdrawal(Index, "Εθνική 123", "50")
        Assert.AreEqual("Η καταχώρηση της ανάληψης ολοκληρώθηκε επιτυχώς.", Messages.Last())
        ' The withdrawal stores member 1, picked through the members index.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM WithDrawals WHERE idMember=1 AND Amount=50").Rows(0)(0))
        Assert.AreEqual(1, SearchGrid(Index, "grdWithdraws").Rows.Count)
        ' The label starts with the count ("Withdrawals: 1 ").
        StringAssert.StartsWith("Αναλήψεις: 1 ", Ctl(Of Label)(Index, "lblWithdraws").Text)
    End Sub

    ''' <summary>The selected withdrawals are deleted; the rows left and the total recalculated.</summary>
    <Test>
    Public Sub WithdrawalDelete()
        NewDataFileWithYear()
        AddMember()
        Dim Index As frmWithdrawals = Open(Of frmWithdrawals)("mnuWithdraws")
        NewWithdrawal(Index, "Εθνική 123", "30")
        NewWithdrawal(Index, "Εθνική 123", "50")
        Dim Grid As DataGridView = SearchGrid(Index, "grdWithdraws")
        ' 50D matches the Decimal amount cell.
        Pick(Grid, "Amount", 50D)
        Invoke(Index, "mnuDelete_Click", Nothing, EventArgs.Empty)
        Pump()
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM WithDrawals WHERE Amount=50").Rows(0)(0))
        Assert.AreEqual(30D, Grid.Rows.Cast(Of DataGridViewRow).Single().Cells("Amount").Value)
        ' The label ends with the remaining total of 30 in currency format.
        StringAssert.EndsWith(30D.ToString("C"), Ctl(Of Label)(Index, "lblWithdraws").Text)
    End Sub

    ''' <summary>The withdrawals report shows the last search with the member.</summary>
    <Test>
    Public Sub WithdrawalsReport()
        NewDataFileWithYear()
        AddMember()
        Dim Index As frmWithdrawals = Open(Of frmWithdrawals)("mnuWithdraws")
        NewWithdrawal(Index, "Εθνική 123", "50")
        SearchGrid(Index, "grdWithdraws")
        Invoke(Index, "mnuView_Click", Nothing, EventArgs.Empty)
        ' The report names the member through the surname inserted by AddMember.
        StringAssert.Contains("Παππάς", ViewerText(Shown(Of frmWithdrawalsReport)()))
    End Sub

    ''' <summary>
    ''' Accounts and refusals: deposits and withdrawals typed on the same account text share one
    ''' account, and a search by account counts and totals only its own; a deposit dated outside the
    ''' year or of zero amount and a withdrawal with no member are refused.
    ''' </summary>
    <Test>
    Public Sub DepositsWithdrawalsPerAccount()
        NewDataFileWithYear()
        AddMember()
        Dim Deposits As frmDeposits = Open(Of frmDeposits)("mnuDeposits")
        ' Three deposits are saved: 100 and 50 on the first account, 30 on the second.
        NewDeposit(Deposits, "Εθνική 123", "100")
        NewDeposit(Deposits, "Εθνική 123", "50")
        NewDeposit(Deposits, "Πειραιώς 9", "30")
        ' A zero amount is refused with a message that the amount is zero or less.
        NewDeposit(Deposits, "Πειραιώς 9", "0")
        StringAssert.Contains("Το ποσό της κατάθεσης είναι ίσο ή μικρότερο του μηδενός.", Messages.Last())
        ' On the still-open window, the date is set to June 1 of the previous calendar year with a
        ' valid amount, and the save is refused as outside the financial year.
        Ctl(Of DateTimePicker)(fDeposit, "DateDeposit").Value = New Date(Date.Today.Year - 1, 6, 1)
        Ctl(Of TextBox)(fDeposit, "txtAmount").Text = "10"
        fDeposit.Save()
        StringAssert.Contains("Η ημερομηνία της κατάθεσης είναι εκτός οικονομικής χρήσης", Messages.Last())
        ' Only the three valid deposits were stored.
        Assert.AreEqual(3, Query("SELECT COUNT(*) FROM Deposits").Rows(0)(0))
        Dim Withdrawals As frmWithdrawals = Open(Of frmWithdrawals)("mnuWithdraws")
        NewWithdrawal(Withdrawals, "Εθνική 123", "40")
        ' The second withdrawal has no member and is refused.
        NewWithdrawal(Withdrawals, "Εθνική 123", "20", False)
        StringAssert.Contains("Δεν έχετε επιλέξει το μέλος που έκανε την ανάληψη.", Messages.Last())
        ' Two accounts in all: deposits and withdrawals with the same account text share one
        ' account row.
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM BankAccounts WHERE BankAccount IN ('Εθνική 123','Πειραιώς 9')").Rows(0)(0))
        ' Balance of the first account: deposits 100 + 50 = 150, minus the single stored
        ' withdrawal of 40, is 110. The refused 20 does not count.
        Dim Balance As DataRow = Query("SELECT (SELECT SUM(Amount) FROM Deposits D WHERE D.idAccount=B.idAccount) - (SELECT SUM(Amount) FROM WithDrawals W WHERE W.idAccount=B.idAccount) FROM BankAccounts B WHERE BankAccount='Εθνική 123'").Rows(0)
        Assert.AreEqual(110D, CDec(Balance(0)))
        ' Both deposit windows are closed and the index is reopened, so its account combo lists
        ' the accounts created above.
        fDeposit.Close()
        Deposits.Close()
        Deposits = Open(Of frmDeposits)("mnuDeposits")
        Dim Account As ComboBox = Ctl(Of ComboBox)(Deposits, "cboAccount")
        Account.SelectedItem = Account.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Εθνική 123")
        ' Filtering by the first account finds its two deposits, and the label shows their total,
        ' 150.
        Assert.AreEqual(2, SearchGrid(Deposits, "grdDeposits").Rows.Count)
        StringAssert.Contains(150D.ToString("C"), Ctl(Of Label)(Deposits, "lblDeposits").Text)
    End Sub
#End Region
#Region "Z. Workflow with external units"

    ''' <summary>Adds a unit through frmWFAssignments' New (the modal frmWFLabor).</summary>
    Private Sub NewUnit(ByVal Assignments As frmWFAssignments, ByVal Title As String, ByVal Code As String, Optional ByVal PSW As String = "secret1")
        ' frmWFLabor is modal, so the filling is registered with WhenShown before CreateNew.
        ' CreateNew returns only after that window closes.
        WhenShown(Of frmWFLabor)(Sub(F)
                                     Ctl(Of TextBox)(F, "txtTitle").Text = Title
                                     Ctl(Of TextBox)(F, "txtCode").Text = Code
                                     Ctl(Of TextBox)(F, "txtPSW").Text = PSW
                                     Ctl(Of TextBox)(F, "txtRepresentative").Text = "Γ. Δημητρίου"
                                     Ctl(Of Button)(F, "btnSave").PerformClick()
                                     ' After a refused save the window is still visible. Closing
                                     ' it lets the modal CreateNew return, so refusal tests go on.
                                     If F.Visible Then F.Close()
                                 End Sub)
        Assignments.CreateNew()
        ' Pump lets the tree and the messages update after the modal window closes.
        Pump()
    End Sub

    ''' <summary>A unit with two outcome codes copied from the list and pasted on it.</summary>
    Private Function UnitWithCodes() As frmWFAssignments
        Dim F As frmWFAssignments = Open(Of frmWFAssignments)("mnuAssignments")
        NewUnit(F, "Τμήμα Α", "TA01")
        Dim Codes As ListView = Ctl(Of ListView)(F, "lstBudgetCodes")
        ' Needs at least two codes in the list. The codes copied are the first two.
        Codes.Items(0).Selected = True
        Codes.Items(1).Selected = True
        Invoke(F, "mnuCopy_Click", Nothing, EventArgs.Empty)
        Dim Tree As TreeView = Ctl(Of TreeView)(F, "trAssignments")
        ' Paste acts on the selected tree node, so the new unit's node is selected first.
        Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text.Contains("Τμήμα Α"))
        Invoke(F, "mnuPaste_Click", Nothing, EventArgs.Empty)
        Pump()
        Return F
    End Function

    ''' <summary>A new unit is saved and appears in the tree.</summary>
    <Test>
    Public Sub WorkflowUnitCreated()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = Open(Of frmWFAssignments)("mnuAssignments")
        NewUnit(F, "Τμήμα Α", "TA01")
        Assert.AreEqual("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", Messages.Last())
        ' A new unit is stored with hasChanges=1, marking it as not yet sent.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM WorkFlowLabors WHERE Code='TA01' AND hasChanges=1").Rows(0)(0))
        Assert.IsTrue(Ctl(Of TreeView)(F, "trAssignments").Nodes.Cast(Of TreeNode).Any(Function(N) N.Text.Contains("Τμήμα Α")))
    End Sub

    ''' <summary>Two codes copied and pasted on a unit become its assignments.</summary>
    <Test>
    Public Sub WorkflowCodesAssigned()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = UnitWithCodes()
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM WorkFlowItems I JOIN WorkFlowLabors L ON I.idLabor=L.idLabor WHERE L.Code='TA01'").Rows(0)(0))
        Dim Unit As TreeNode = Ctl(Of TreeView)(F, "trAssignments").Nodes.Cast(Of TreeNode).First(Function(N) N.Text.Contains("Τμήμα Α"))
        ' Each pasted code appears as a child node under the unit.
        Assert.AreEqual(2, Unit.Nodes.Count)
    End Sub

    ''' <summary>
    ''' Paste inserts the codes selected when they were copied, after the list's selection changed
    ''' and after a filter emptied the list.
    ''' </summary>
    <Test>
    Public Sub WorkflowCopiedCodesKept()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = Open(Of frmWFAssignments)("mnuAssignments")
        NewUnit(F, "Τμήμα Α", "TA01")
        NewUnit(F, "Τμήμα Β", "TB01", "secret2")
        Dim Codes As ListView = Ctl(Of ListView)(F, "lstBudgetCodes")
        ' The ids of the first two codes are read from their Tags and sorted before joining. For
        ' example, tags 12 and 7 give "7,12", which matches the per-unit check below whatever the
        ' order.
        Dim Copied As String = String.Join(",", {CLng(Codes.Items(0).Tag), CLng(Codes.Items(1).Tag)}.OrderBy(Function(C) C))
        Codes.Items(0).Selected = True
        Codes.Items(1).Selected = True
        Invoke(F, "mnuCopy_Click", Nothing, EventArgs.Empty)
        ' After copying, the selection moves to the third code. Paste must still use the copied
        ' two.
        Codes.SelectedItems.Clear()
        Codes.Items(2).Selected = True
        Dim Tree As TreeView = Ctl(Of TreeView)(F, "trAssignments")
        Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text.Contains("Τμήμα Α"))
        Invoke(F, "mnuPaste_Click", Nothing, EventArgs.Empty)
        ' A filter that matches no title, applied through RefillCodesList, empties the list before
        ' the second paste.
        Ctl(Of TextBox)(F, "txtFilter").Text = "κανένας τέτοιος τίτλος"
        Invoke(F, "RefillCodesList")
        Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text.Contains("Τμήμα Β"))
        Invoke(F, "mnuPaste_Click", Nothing, EventArgs.Empty)
        Pump()
        For Each Unit As String In {"TA01", "TB01"}
            Dim Items As DataTable = Query("SELECT I.idDrawingBudget FROM WorkFlowItems I JOIN WorkFlowLabors L ON I.idLabor=L.idLabor WHERE L.Code='" & Unit & "'")
            ' Each unit must have exactly the copied codes. The unit code is the assertion's
            ' message, naming which unit failed.
            Assert.AreEqual(Copied, String.Join(",", Items.Rows.Cast(Of DataRow).Select(Function(R) CLng(R(0))).OrderBy(Function(C) C)), Unit)
        Next
    End Sub

    ''' <summary>The units and assignments are uploaded to the workflow service and marked uploaded.</summary>
    <Test>
    Public Sub WorkflowUploaded()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = UnitWithCodes()
        ' Sending completes in the background. The wait allows up to 30 for its success message.
        Invoke(F, "mnuSendChanges_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Messages.Contains("Η αποστολή των δεδομένων ολοκληρώθηκε με επιτυχία."), 30, "upload")
        ' After upload, no unit is left unsent or marked changed.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM WorkFlowLabors WHERE isUploaded=0 OR hasChanges=1").Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM WorkFlowItems WHERE isUploaded=0").Rows(0)(0))
    End Sub

    ''' <summary>A unit submits an outcome to the workflow service (through its UploadOutcome), as the unit's own program does.</summary>
    Private Sub UnitSubmits(ByVal Amount As Decimal)
        ' Takes the first unit and code pair. After UnitWithCodes there is one unit, so this is
        ' its first assigned code.
        Dim Unit As DataRow = Query("SELECT L.idLabor, I.idDrawingBudget FROM WorkFlowLabors L JOIN WorkFlowItems I ON I.idLabor=L.idLabor").Rows(0)
        Dim DS As New DataSet
        Dim Outcomes As DataTable = DS.Tables.Add("Outcomes")
        For Each C As String In {"idOutcome", "idLabor", "idBudget", "idDrawingBudget", "idOutcomeType", "idInvoiceType", "DateBill", "Amount", "FPA", "SupAFM", "Receipt", "Comments"}
            ' Column types: the three text columns are String, Amount and FPA are Decimal, and
            ' every other column is Long.
            Outcomes.Columns.Add(C, If(C = "SupAFM" OrElse C = "Receipt" OrElse C = "Comments", GetType(String), If(C = "Amount" OrElse C = "FPA", GetType(Decimal), GetType(Long))))
        Next
        Dim OutcomeType As Object = Query("SELECT MIN(ID) FROM LookupOutcomeTypes").Rows(0)(0)
        ' Outcome number 1 for this unit, with the lowest outcome type id. DateBill is sent as a
        ' file time, a Long, to fit its column.
        Outcomes.Rows.Add(1, Unit(0), Organization.Budget.IdBudget, Unit(1), OutcomeType, 0, Date.Today.ToFileTime, Amount, 0, "094014201", "Τιμ. 15", "Χαρτί")
        Dim Suppliers As DataTable = DS.Tables.Add("Suppliers")
        For Each C As String In {"AFM", "Representative", "Category", "Supplier", "Email", "WebSite", "Address", "DOY", "CompanyType", "Phone", "Fax", "Mobile"}
            Suppliers.Columns.Add(C, GetType(String))
        Next
        ' One supplier row whose tax number equals SupAFM, so the received outcome has its
        ' supplier. WorkflowSubmissionReceived checks this.
        Suppliers.Rows.Add("094014201", "", "Χαρτοπωλεία", "Χαρτικά ΑΕ", "", "", "Οδός 2", "Α' Αθηνών", "ΑΕ", "", "", "")
        ' The program's own workflow proxy (WFlow.workflow), late bound.
        Dim Service As Object = Activator.CreateInstance(GetType(frmMain).Assembly.GetType("ZenraLia.WFlow.workflow"))
        ' Late-bound call on an Object, passing the organisation's tax number, the unit's id, the
        ' DataSet, the access code and WFPassword, in that order.
        Service.UploadOutcome(Organization.AFM, CInt(Unit(0)), DS, Organization.WFAccessCode, WFPassword)
    End Sub

    ''' <summary>Receives the units' submissions in frmWFSendReceive (Έλεγχος και παραλαβή) and searches them.</summary>
    Private Function Receive() As frmWFSendReceive
        Dim F As frmWFSendReceive = Open(Of frmWFSendReceive)("mnuSendReceive")
        Ctl(Of Button)(F, "btnReceive").PerformClick()
        ' StartsWith is used because the receive message, "receipt of entries completed
        ' successfully", may carry more text after it.
        WaitFor(Function() Messages.Any(Function(M) M.StartsWith("Η λήψη των κινήσεων ολοκληρώθηκε με επιτυχία.")), 30, "receive")
        ' Received rows show in the grid only after a search.
        Ctl(Of Button)(F, "btnSearch").PerformClick()
        Pump()
        Return F
    End Function

    ''' <summary>A unit with two codes uploaded, an outcome of 80 submitted by it (UnitSubmits) and received (Receive).</summary>
    Private Function ReceivedSubmission() As frmWFSendReceive
        Dim A As frmWFAssignments = UnitWithCodes()
        ' The unit and its codes must be uploaded before the unit submits, so the upload is
        ' awaited first.
        Invoke(A, "mnuSendChanges_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Messages.Contains("Η αποστολή των δεδομένων ολοκληρώθηκε με επιτυχία."), 30, "upload")
        UnitSubmits(80D)
        Return Receive()
    End Function

    ''' <summary>An outcome submitted by a unit is received, stored with its supplier and shown in the list.</summary>
    <Test>
    Public Sub WorkflowSubmissionReceived()
        NewDataFileWithYear()
        Dim F As frmWFSendReceive = ReceivedSubmission()
        ' The received amount of 80 is stored in LaborOutcomes.
        Assert.AreEqual(80D, CDec(Query("SELECT Amount FROM LaborOutcomes").Rows(0)(0)))
        ' The supplier sent with the outcome is added to the suppliers lookup, once.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LookupSuppliers WHERE AFM='094014201'").Rows(0)(0))
        Assert.AreEqual(1, Ctl(Of DataGridView)(F, "grdItems").Rows.Count)
    End Sub

    ''' <summary>A received submission's state (here rejected) is sent back to the service.</summary>
    <Test>
    Public Sub WorkflowStateSentBack()
        NewDataFileWithYear()
        Dim F As frmWFSendReceive = ReceivedSubmission()
        ' Picks the only received row by its own Amount value.
        Pick(Ctl(Of DataGridView)(F, "grdItems"), "Amount", Ctl(Of DataGridView)(F, "grdItems").Rows(0).Cells("Amount").Value)
        ' The reject reason window is modal, so its filling is registered before Reject is called.
        WhenShown(Of frmRejectReason)(Sub(R)
                                          Ctl(Of TextBox)(R, "txtReason").Text = "Λείπει το τιμολόγιο"
                                          Ctl(Of Button)(R, "btnAccept").PerformClick()
                                      End Sub)
        ' Yes and then No are given, in that order, as the replies to the questions Reject asks.
        Answer(DialogResult.Yes, DialogResult.No)
        F.Reject()
        Pump()
        ' The rejection is kept locally, marked as changed until it is sent.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LaborOutcomes WHERE isRejected=1 AND hasChanges=1").Rows(0)(0))
        Ctl(Of Button)(F, "btnSendAll").PerformClick()
        WaitFor(Function() Messages.Contains("Η αποστολή των κινήσεων ολοκληρώθηκε με επιτυχία."), 30, "send back")
        ' After sending, the rejected outcome is no longer marked changed and is flagged
        ' requestSatisfied.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LaborOutcomes WHERE hasChanges=0 AND requestSatisfied=1").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Of two units' submissions numbered 1 and 2, A's 1 and B's 2 are chosen and sent: only they are
    ''' marked sent. While they go, the grid's menu offers no send, delete or reject, Εύρεση is off and
    ''' the toolbar's Delete does nothing.
    ''' </summary>
    <Test>
    Public Sub WorkflowChosenSent()
        NewDataFileWithYear()
        Dim F As frmWFSendReceive = ReceivedSubmission()
        ' The second unit is added through the assignments window that ReceivedSubmission left
        ' open.
        NewUnit(fWFAssignments, "Τμήμα Β", "TB01", "secret2")
        Dim LaborA As Object = Query("SELECT idLabor FROM WorkFlowLabors WHERE Code='TA01'").Rows(0)(0), LaborB As Object = Query("SELECT idLabor FROM WorkFlowLabors WHERE Code='TB01'").Rows(0)(0)
        ' Copies the received 80 row three times, changing number, unit and amount: unit A #2 =
        ' 81, unit B #1 = 82, unit B #2 = 83. The original is unit A #1 = 80.
        For Each Other As Object() In {New Object() {2, LaborA, 81}, New Object() {1, LaborB, 82}, New Object() {2, LaborB, 83}}
            Exec("INSERT INTO LaborOutcomes (idOutcome,idLabor,idBudget,idDrawingBudget,idOutcomeType,idInvoiceType,DateBill,Amount,SupAFM) SELECT @p0,@p1,idBudget,idDrawingBudget,idOutcomeType,idInvoiceType,DateBill,@p2,SupAFM FROM LaborOutcomes WHERE Amount=80", Other)
        Next
        Ctl(Of Button)(F, "btnSearch").PerformClick()
        Pump()
        Dim Grid As DataGridView = Ctl(Of DataGridView)(F, "grdItems")
        Grid.ClearSelection()
        For Each Row As DataGridViewRow In Grid.Rows
            ' The rows for 80 and 83 are selected (A's 1 and B's 2). Each number exists for both
            ' units, so the send must tell the rows apart by unit and number together.
            Row.Selected = CDec(Row.Cells("Amount").Value) = 80D OrElse CDec(Row.Cells("Amount").Value) = 83D
        Next
        ' Sending starts, and the checks below run while it is still going.
        Invoke(F, "mnuSend_Click", Nothing, EventArgs.Empty)
        ' The menu's Opening handler is invoked so the items' Enabled flags reflect the sending
        ' state.
        Invoke(F, "MNU_Opening", Nothing, New System.ComponentModel.CancelEventArgs())
        Dim Offered = Function(Item As String) CType(Field(F, Item), ToolStripMenuItem).Enabled
        ' Or evaluates all four values. The assertion passes only if every one of them is false.
        Assert.IsFalse(Offered("mnuSend") Or Offered("mnuDelete") Or Offered("mnuReject") Or Ctl(Of Button)(F, "btnSearch").Enabled)
        F.Delete()
        ' The delete confirmation ("about to be marked") must not appear while sending.
        Assert.IsFalse(Messages.Any(Function(M) M.StartsWith("Πρόκειται να σημανθούν")), "the toolbar's Delete while sending")
        WaitFor(Function() Messages.Contains("Η αποστολή των κινήσεων ολοκληρώθηκε με επιτυχία."), 30, "send chosen")
        ' The unselected rows, 81 and 82, are not marked as satisfied.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM LaborOutcomes WHERE requestSatisfied=1 AND Amount IN (81,82)").Rows(0)(0))
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM LaborOutcomes WHERE requestSatisfied=1 AND hasChanges=0 AND Amount IN (80,83)").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A unit's details are refused when its password is shorter than 6 characters or its code is
    ''' already used by another unit.
    ''' </summary>
    <Test>
    Public Sub WorkflowUnitRefusals()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = Open(Of frmWFAssignments)("mnuAssignments")
        ' A five-character password is refused, since at least 6 characters are required. The
        ' window is then closed by NewUnit.
        NewUnit(F, "Τμήμα Α", "TA01", "12345")
        StringAssert.Contains("Το συνθηματικό πρέπει να περιλαμβάνει τουλάχιστον 6 χαρακτήρες.", Messages.Last())
        NewUnit(F, "Τμήμα Α", "TA01")
        ' A second unit reusing the code TA01 is refused as an identifier already in use.
        NewUnit(F, "Τμήμα Β", "TA01", "other22")
        StringAssert.Contains("Το αναγνωριστικό χρησιμοποιείται ήδη.", Messages.Last())
        ' Only the valid unit from the earlier call was stored.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM WorkFlowLabors").Rows(0)(0))
    End Sub
#End Region
End Class
