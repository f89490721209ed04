''' <summary>Suppliers, lookup lists, income and payment vouchers, behind the licence check.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class CashTests
    ''' <summary>
    ''' Runs before every test: StartProgram and then Reset, in that order. Tests that need data
    ''' then attach their own file through Connect(NewDataFile()) or NewDataFileWithYear.
    ''' </summary>
    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        ' Errors is read before Disconnect, so anything Disconnect itself adds is not part of this
        ' check. The assertion comes after Disconnect, so a test that leaves exceptions behind
        ' still gets disconnected before it fails.
        Dim Seen As String = String.Join(" | ", Errors)
        Disconnect()
        Assert.AreEqual("", Seen, "exceptions reached the message loop")
    End Sub

    ''' <summary>Διαχείριση → Καταλόγου → Συναλλασσομένων (opened once).</summary>
    Private Sub OpenSuppliers()
        ' The menu is used only while fSuppliers is Nothing. When the list is already open the
        ' call just waits for it to be visible, so calling this again does not click the menu a
        ' second time.
        If fSuppliers Is Nothing Then Menu("mnuSuppliers")
        WaitFor(Function() fSuppliers IsNot Nothing AndAlso fSuppliers.Visible, 10, "frmSuppliers")
    End Sub

    ''' <summary>The suppliers list's toolbar Νέο..., the editor filled and saved; returns the ΑΦΜ.</summary>
    Private Function AddSupplier(ByVal Title As String, Optional ByVal Category As String = "Ηλεκτρολόγος", Optional ByVal AFM As String = Nothing) As String
        ' btnNew lives on fMain's toolbar, not on the list. The list is therefore activated and
        ' the queue pumped first, so that the shared button acts on the suppliers list.
        OpenSuppliers()
        fSuppliers.Activate()
        Pump()
        CType(Field(fMain, "btnNew"), ToolStripButton).PerformClick()
        WaitFor(Function() fSupplier IsNot Nothing AndAlso fSupplier.Visible, 10, "frmSupplier")
        ' With no ΑΦΜ passed, a fresh one comes from NewAFM, so repeated calls do not hit the
        ' duplicate-ΑΦΜ refusal that SupplierRefusals checks on purpose.
        If AFM Is Nothing Then AFM = NewAFM()
        ' The fields are set through Text only. With an empty Title or Category, as
        ' SupplierRefusals passes, Save is expected to refuse, and the function still returns the
        ' ΑΦΜ it typed.
        Ctl(Of TextBox)(fSupplier, "txtTitle").Text = Title
        Ctl(Of ComboBox)(fSupplier, "cboCategory").Text = Category
        Ctl(Of TextBox)(fSupplier, "txtAddress").Text = "Οδός 2"
        Ctl(Of TextBox)(fSupplier, "txtAFM").Text = AFM
        ' Save is called on the form directly. Pump lets whatever it posts be processed before the
        ' caller reads Messages, the grid or the database.
        fSupplier.Save()
        Pump()
        Return AFM
    End Function

    Private Function Grid() As DataGridView
        ' The grid is looked up on each call from the current fSuppliers, so after the list is
        ' closed and reopened it belongs to the new window.
        Return Ctl(Of DataGridView)(fSuppliers, "grdSuppliers")
    End Function

    Private Sub SelectRow(ByVal Title As String)
        ' The selection is cleared first so that SelectedRows(0), used by callers, is the chosen
        ' row alone. First throws when no row has exactly that Title, which fails the test here.
        Grid().ClearSelection()
        Grid().Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("Title").Value) = Title).Selected = True
        Pump(50)
    End Sub

    ''' <summary>The list opens from the toolbar button and its search filters by title and by ΑΦΜ.</summary>
    <Test>
    Public Sub SuppliersListSearches()
        Connect(NewDataFile())
        Dim AFM As String = AddSupplier("Ηλεκτρική Α.Ε.")
        AddSupplier("Χαρτικά Ο.Ε.", "Έμπορος")
        ' The list is closed and reopened from the btnSuppliers toolbar button. OpenSuppliers
        ' afterwards clicks the menu only if fSuppliers is still Nothing; otherwise it just waits
        ' for the window.
        fSuppliers.Close()
        CType(Field(fMain, "btnSuppliers"), ToolStripButton).PerformClick()
        OpenSuppliers()
        ' The menu item is expected to stay disabled while the list is open.
        Assert.IsFalse(CType(Field(fMain, "mnuSuppliers"), ToolStripMenuItem).Enabled)
        Assert.AreEqual(2, Grid().Rows.Count)
        ' "χαρτ" is lower case while the title starts with "Χαρτ", so a match means the search
        ' ignores case. Single fails when the filter leaves no rows or more than one.
        Ctl(Of TextBox)(fSuppliers, "txtSearch").Text = "χαρτ"
        Assert.AreEqual("Χαρτικά Ο.Ε.", Grid().Rows.Cast(Of DataGridViewRow).Single().Cells("Title").Value)
        ' The second supplier got a different NewAFM value, so searching by the first one's ΑΦΜ
        ' must leave only "Ηλεκτρική Α.Ε.".
        Ctl(Of TextBox)(fSuppliers, "txtSearch").Text = AFM
        Assert.AreEqual("Ηλεκτρική Α.Ε.", Grid().Rows.Cast(Of DataGridViewRow).Single().Cells("Title").Value)
    End Sub

    ''' <summary>New on the list opens frmSupplier (typed profession created); a double click edits the row.</summary>
    <Test>
    Public Sub SupplierCreatedAndEdited()
        Connect(NewDataFile())
        AddSupplier("Ηλεκτρική Α.Ε.")
        ' Messages is joined because other messages may follow the success one. The query then
        ' checks that the typed profession exists as a category row and is linked through
        ' idCategory.
        StringAssert.Contains("Η καταχώρηση νέου συναλλασσόμενου ολοκληρώθηκε με επιτυχία.", String.Join("|", Messages))
        Assert.AreEqual("Ηλεκτρολόγος", Query("SELECT C.Title FROM LookupSuppliers S JOIN LookupSupplierCategories C ON C.ID=S.idCategory WHERE S.Title='Ηλεκτρική Α.Ε.'").Rows(0)(0))
        fSupplier.Close()
        SelectRow("Ηλεκτρική Α.Ε.")
        ' The grid's double-click handler is called by name with column 0 and the selected row's
        ' index. This is how an edit of that row is started.
        Invoke(fSuppliers, "grdSuppliers_CellDoubleClick", Grid(), New DataGridViewCellEventArgs(0, Grid().SelectedRows(0).Index))
        WaitFor(Function() fSupplier IsNot Nothing AndAlso fSupplier.Visible, 10, "frmSupplier")
        Assert.AreEqual("Ηλεκτρολόγος", Ctl(Of ComboBox)(fSupplier, "cboCategory").Text)
        ' Both the title and the phone are changed. The query finds the row by the new title, so
        ' it proves both updates together. With a single supplier, Rows(0) showing the new title
        ' means the open list was refreshed.
        Ctl(Of TextBox)(fSupplier, "txtTitle").Text = "Ηλεκτρική Β.Ε."
        Ctl(Of TextBox)(fSupplier, "txtPhone").Text = "2100000000"
        fSupplier.Save()
        Pump()
        StringAssert.Contains("Η ενημέρωση στοιχείων του επιλεγμένου συναλλασσόμενου ολοκληρώθηκε με επιτυχία.", String.Join("|", Messages))
        Assert.AreEqual("2100000000", Query("SELECT Phone FROM LookupSuppliers WHERE Title='Ηλεκτρική Β.Ε.'").Rows(0)(0))
        Assert.AreEqual("Ηλεκτρική Β.Ε.", Grid().Rows(0).Cells("Title").Value)
    End Sub

    ''' <summary>Toolbar Διαγραφή on the list deletes the chosen unused supplier after confirmation.</summary>
    <Test>
    Public Sub SupplierDeleted()
        Connect(NewDataFile())
        AddSupplier("Ηλεκτρική Α.Ε.")
        ' The editor is closed and the list activated, so the shared btnDelete on fMain acts on
        ' the list's selected row.
        fSupplier.Close()
        fSuppliers.Activate()
        Pump()
        SelectRow("Ηλεκτρική Α.Ε.")
        ' The Yes answer is arranged before the click, so the confirmation that the delete asks
        ' for is accepted.
        Answer(DialogResult.Yes)
        CType(Field(fMain, "btnDelete"), ToolStripButton).PerformClick()
        Pump()
        ' Both the table and the visible grid must be empty after the delete.
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM LookupSuppliers").Rows(0)(0))
        Assert.AreEqual(0, Grid().Rows.Count)
    End Sub

    ''' <summary>frmSupplier refuses an empty title/address/profession, a bad ΑΦΜ, the association's own ΑΦΜ and an ΑΦΜ already registered.</summary>
    <Test>
    Public Sub SupplierRefusals()
        Connect(NewDataFile())
        Dim AFM As String = AddSupplier("Ηλεκτρική Α.Ε.")
        ' Messages is cleared so that each Messages.Last() below is the refusal from the call just
        ' before it.
        Messages.Clear()
        ' A single call with an empty title and profession and "123456789" as ΑΦΜ. All three
        ' errors are checked in the same last message, so the editor reports them together.
        AddSupplier("", "", "123456789")
        StringAssert.Contains("Η επωνυμία είναι κενή.", Messages.Last())
        StringAssert.Contains("Το Α.Φ.Μ. δεν είναι έγκυρο.", Messages.Last())
        StringAssert.Contains("Το επάγγελμα είναι κενό.", Messages.Last())
        ' Organization.AFM is the association's own number. It must be refused even though it was
        ' never stored as a supplier.
        AddSupplier("Ίδιο ΑΦΜ", AFM:=Organization.AFM)
        StringAssert.Contains("ίδιο με το Α.Φ.Μ. της ένωσης", Messages.Last())
        ' This call reuses the first supplier's ΑΦΜ. The final count of 1 shows that none of the
        ' refused attempts stored a row.
        AddSupplier("Διπλό ΑΦΜ", AFM:=AFM)
        Assert.AreEqual("Η καταχώρηση ακυρώθηκε επειδή το Α.Φ.Μ. που πληκτρολογήσατε έχει ήδη καταχωρηθεί!", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LookupSuppliers").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A lookup list from its menu item (disabled while open): Νέο... then typing
    ''' a name creates it, Επεξεργασία renames it, Διαγραφή deletes it.
    ''' </summary>
    <TestCase("mnuSupplierCategories", "LookupSupplierCategories", "Title", TestName:="professions")>
    <TestCase("mnuFundSources", "LookupFundSources", "Title", TestName:="fund-balance names")>
    <TestCase("mnuIncomeSources", "LookupIncomeSources", "Title", TestName:="income sources")>
    <TestCase("mnuInvoiceTypes", "LookupInvoiceTypes", "Title", TestName:="invoice types")>
    <TestCase("mnuBankAccounts", "BankAccounts", "BankAccount", TestName:="bank accounts")>
    <TestCase("mnuAssetStates", "LookupAssetStates", "Label", TestName:="asset states")>
    <TestCase("mnuAssetSources", "LookupAssetSources", "Label", TestName:="asset sources")>
    <TestCase("mnuAssetCategories", "LookupAssetCategory", "Label", TestName:="asset categories")>
    <TestCase("mnuAuthors", "LookupAuthors", "Label", TestName:="authors")>
    <TestCase("mnuTags", "LookupBookTags", "Label", TestName:="tags")>
    Public Sub LookupListEdited(ByVal MenuName As String, ByVal Table As String, ByVal Column As String)
        Connect(NewDataFile())
        Dim F As frmLookups = OpenLookup(MenuName)
        Assert.IsFalse(CType(Field(fMain, MenuName), ToolStripMenuItem).Enabled)
        ' Count ends with "=" and gets the quoted name appended, e.g. Table "BankAccounts" and
        ' Column "BankAccount" give "SELECT COUNT(*) FROM BankAccounts WHERE BankAccount='Δοκιμή
        ' α'".
        Dim Count As String = "SELECT COUNT(*) FROM " & Table & " WHERE " & Column & "="
        Dim Item As cLookupItem = NewLookupItem(F, "Δοκιμή α")
        Assert.AreEqual(1, Query(Count & "'Δοκιμή α'").Rows(0)(0))
        ' The item is selected before mnuEdit so that the rename starts a label edit on it.
        ' TypeLabel below then commits the new name.
        Item.Selected = True
        CType(Field(F, "mnuEdit"), ToolStripMenuItem).PerformClick()
        TypeLabel(F, "Δοκιμή β")
        Assert.AreEqual(1, Query(Count & "'Δοκιμή β'").Rows(0)(0))
        ' The Yes answer is arranged before mnuDelete, so the confirmation is accepted and the row
        ' deleted.
        Answer(DialogResult.Yes)
        CType(Field(F, "mnuDelete"), ToolStripMenuItem).PerformClick()
        Pump()
        Assert.AreEqual(0, Query(Count & "'Δοκιμή β'").Rows(0)(0))
        ' Errors is checked here, while the form is still open, so an exception from the edits
        ' fails this step with its text.
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        F.Close()
        Pump()
        ' Once the lookup form is closed its menu item must be enabled again.
        Assert.IsTrue(CType(Field(fMain, MenuName), ToolStripMenuItem).Enabled)
    End Sub

    Private Function OpenLookup(ByVal MenuName As String) As frmLookups
        Menu(MenuName)
        ' The wait passes once any frmLookups is open. Last() then returns the one added last to
        ' OpenForms, which matters when another lookup list is already open.
        WaitFor(Function() Application.OpenForms.OfType(Of frmLookups).Any(), 10, MenuName)
        Return Application.OpenForms.OfType(Of frmLookups).Last()
    End Function

    ''' <summary>Νέο... in the list's context menu, then the name typed over the placeholder.</summary>
    Private Function NewLookupItem(ByVal F As frmLookups, ByVal Title As String) As cLookupItem
        ' mnuNew puts a placeholder item first in lstItems with a fixed text. The assertion checks
        ' that index 0 is that placeholder before it is renamed.
        CType(Field(F, "mnuNew"), ToolStripMenuItem).PerformClick()
        Dim Items As ListView = Ctl(Of ListView)(F, "lstItems")
        Assert.AreEqual("Νέο είδος! Παρακαλώ μετονομάστε...", Items.Items(0).Text)
        TypeLabel(F, Title)
        Pump(50)
        ' The item is found again by its new text and cast to cLookupItem. First fails when the
        ' rename did not take.
        Return CType(Items.Items.Cast(Of ListViewItem).First(Function(I) I.Text = Title), cLookupItem)
    End Function

    ''' <summary>Types Text in the list's label edit box and presses Enter.</summary>
    Private Sub TypeLabel(ByVal F As frmLookups, ByVal Text As String)
        ' The label edit box is reached through Field twice, item_control then edit_text_box,
        ' because it is not a public member of the ListView. It is visible only while a label edit
        ' started by mnuNew or mnuEdit is open.
        Dim Box As TextBox = CType(Field(Field(Ctl(Of ListView)(F, "lstItems"), "item_control"), "edit_text_box"), TextBox)
        Assert.IsTrue(Box IsNot Nothing AndAlso Box.Visible, "label edit box")
        Box.Text = Text
        ' OnKeyDown is invoked with Enter, as a key press would be, to commit the typed text. Pump
        ' then lets the list and database catch up.
        Invoke(Box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Pump(50)
    End Sub

    ''' <summary>
    ''' Lookup rules: a repeated name is warned about but kept; a profession used by a supplier is
    ''' locked and not deleted; the toolbar Νέο... and Διαγραφή reach the first six lists.
    ''' </summary>
    <Test>
    Public Sub LookupDuplicateAndUsedItems()
        Connect(NewDataFile())
        ' AddSupplier creates the profession "Ηλεκτρολόγος" and links it to a supplier. This gives
        ' both an existing name to repeat and a used item.
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        Dim F As frmLookups = OpenLookup("mnuSupplierCategories")
        F.Activate()
        Pump()
        ' The new item comes from fMain's toolbar, which acts on the lookup form activated just
        ' before.
        CType(Field(fMain, "btnNew"), ToolStripButton).PerformClick()
        ' "ηλεκτρολόγος" differs from the stored name only in its first letter's case, yet it
        ' draws the warning. The item is still kept.
        TypeLabel(F, "ηλεκτρολόγος")
        Assert.AreEqual("ΠΡΟΣΟΧΗ! Αυτή η ονομασία υπάρχει ήδη." & vbCrLf & "Προτείνεται η αλλαγή της ονομασίας ώστε να αποφεύγεται η διπλοεγγραφή.", Messages.Last())
        ' The LIKE pattern skips the first letter, so it matches both "Ηλεκτρολόγος" and
        ' "ηλεκτρολόγος". A count of 2 shows the repeated name was stored.
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM LookupSupplierCategories WHERE Title LIKE '%λεκτρολόγος'").Rows(0)(0))
        Dim Used As cLookupItem = Ctl(Of ListView)(F, "lstItems").Items.Cast(Of cLookupItem).First(Function(I) I.Text = "Ηλεκτρολόγος")
        ' The item linked to a supplier is expected to be Locked, and selecting it must disable
        ' the shared btnDelete.
        Assert.IsTrue(Used.Locked)
        Used.Selected = True
        Pump(50)
        Assert.IsFalse(CType(Field(fMain, "btnDelete"), ToolStripButton).Enabled)
        Messages.Clear()
        ' Delete is called directly, past the disabled button. Messages was cleared just before,
        ' so a count of 0 shows it asked nothing, and the count query shows nothing was removed.
        F.Delete()
        Assert.AreEqual(0, Messages.Count)
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM LookupSupplierCategories WHERE Title LIKE '%λεκτρολόγος'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A chapter of a voucher or reason dialog: the first top-level one whose title (or whose
    ''' sub-chapter's title) contains Part, the sub-chapter chosen too; with no Part the first of each.
    ''' </summary>
    Private Sub ChooseCode(ByVal F As Form, Optional ByVal Part As String = "")
        Dim Codes As ComboBox = Ctl(Of ComboBox)(F, "cboBudgetCodes"), Child As ComboBox = Ctl(Of ComboBox)(F, "cboChild")
        ' Index 0 of cboBudgetCodes is never chosen. Each later chapter is selected and pumped, so
        ' the form can enable and fill cboChild for it before the checks.
        For i As Integer = 1 To Codes.Items.Count - 1
            Codes.SelectedIndex = i
            Pump(20)
            ' Contains("") is True, so with no Part this stops at the first chapter that has no
            ' sub-chapters. A chapter with sub-chapters is never accepted by its own title.
            If Codes.Text.Contains(Part) AndAlso Not Child.Enabled Then Exit Sub
            If Child.Enabled Then
                ' Only the sub-chapters' texts are searched, skipping cboChild's index 0. With
                ' Part "Δωρεές", the first sub-chapter whose text contains it is chosen. With no
                ' Part, the first sub-chapter after index 0 is chosen.
                Dim Found As Object = Child.Items.Cast(Of Object).Skip(1).FirstOrDefault(Function(I2) I2.ToString().Contains(Part))
                If Found IsNot Nothing Then
                    Child.SelectedItem = Found
                    Pump(20)
                    Exit Sub
                End If
            End If
        Next
        ' This is reached when no chapter or sub-chapter matched.
        Assert.Fail("No chapter " & Part)
    End Sub

    ''' <summary>The voucher's "…" button, then a double click on the supplier's row in the picker.</summary>
    Private Sub PickSupplier(ByVal F As Form, ByVal Button As String, ByVal Title As String)
        Ctl(Of Button)(F, Button).PerformClick()
        OpenSuppliers()
        ' The list opened by the button must record the voucher as its Opener. This is what sends
        ' the double-clicked row back to the voucher.
        Assert.AreSame(F, fSuppliers.Opener)
        SelectRow(Title)
        Invoke(fSuppliers, "grdSuppliers_CellDoubleClick", Grid(), New DataGridViewCellEventArgs(0, Grid().SelectedRows(0).Index))
        ' The double click chooses the supplier and closes the picker. The wait ends when
        ' fSuppliers becomes Nothing and fails after 10.
        WaitFor(Function() fSuppliers Is Nothing, 10, "picker closing")
    End Sub

    ''' <summary>Ταμείο → Ένταλμα πληρωμής, filled with a supplier chosen through the picker.</summary>
    Private Function NewOutcome(ByVal Amount As String) As frmOutcome
        ' An already open fOutcome is reused, so the draft tests' repeated calls refill the same
        ' window.
        If fOutcome Is Nothing Then Menu("mnuCashPay")
        WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
        ' ChooseCode with no Part takes the first usable chapter. The reason is typed as text into
        ' cboOutcomeType rather than picked from its list.
        ChooseCode(fOutcome)
        Ctl(Of ComboBox)(fOutcome, "cboOutcomeType").Text = "Αμοιβή ηλεκτρολόγου"
        ' The supplier title is fixed, so every caller must have created "Ηλεκτρική Α.Ε." before
        ' calling this.
        PickSupplier(fOutcome, "btnSuppliers", "Ηλεκτρική Α.Ε.")
        Ctl(Of ComboBox)(fOutcome, "cboInvoiceType").Text = "Τιμολόγιο παροχής υπηρεσιών"
        Ctl(Of TextBox)(fOutcome, "txtReceipt").Text = "Α-17"
        Ctl(Of TextBox)(fOutcome, "txtFPA").Text = "0"
        ' The amount is typed last, through TypeAmount, so the form's Leave handler runs after the
        ' other fields are filled.
        TypeAmount(fOutcome, Amount)
        Return fOutcome
    End Function

    ''' <summary>Types the amount and leaves the box (the form then works out the payable amount).</summary>
    Private Sub TypeAmount(ByVal F As Form, ByVal Amount As String)
        Ctl(Of TextBox)(F, "txtAmount").Text = Amount
        ' Setting Text does not raise Leave, so txtAmount_Leave is invoked by name with a Nothing
        ' sender.
        Invoke(F, "txtAmount_Leave", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>A new payment voucher: supplier from the "…" picker, typed reason and invoice type, saved.</summary>
    <Test>
    Public Sub PaymentVoucherIssued()
        ' NewDataFileWithYear is used wherever a voucher or bill is saved. Connect(NewDataFile())
        ' appears only in tests that stop at suppliers or lookup lists.
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        ' Both supplier windows are closed, so the list that the voucher's "…" button opens is the
        ' one PickSupplier checks for its Opener.
        fSuppliers.Close()
        Dim F As frmOutcome = NewOutcome("100")
        StringAssert.Contains("Ηλεκτρική Α.Ε.", Ctl(Of Label)(F, "lblSupplier").Text)
        ' Yes and then No are arranged before Save, one for each question Save asks, in that
        ' order.
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        Pump()
        StringAssert.StartsWith("Η καταχώρηση του εντάλματος πληρωμής ολοκληρώθηκε επιτυχώς.", Messages.Last())
        ' The joins check that each stored id points at the right supplier, payment reason and
        ' invoice type. Checking only the raw id columns would not show that.
        Dim Row As DataRow = Query("SELECT O.idOutcome, O.Amount, S.Title AS Supplier, T.Title AS OType, I.Title AS IType FROM tblOutcomes O JOIN LookupSuppliers S ON S.idSupplier=O.idSupplier JOIN LookupOutcomeTypes T ON T.ID=O.idOutcomeType JOIN LookupInvoiceTypes I ON I.ID=O.idInvoiceType").Rows(0)
        Assert.AreEqual(100D, CDec(Row("Amount")))
        Assert.AreEqual("Ηλεκτρική Α.Ε.", Row("Supplier"))
        Assert.AreEqual("Αμοιβή ηλεκτρολόγου", Row("OType"))
        Assert.AreEqual("Τιμολόγιο παροχής υπηρεσιών", Row("IType"))
    End Sub

    ''' <summary>A supplier left without a category (re-imported from Excel with that cell empty) cannot be read: the voucher is refused as having no supplier.</summary>
    <Test>
    Public Sub PaymentVoucherRefusedForUnreadableSupplier()
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        Dim F As frmOutcome = NewOutcome("100")
        ' The supplier's category is cleared after the voucher has already picked it. InitSupplier
        ' then reloads the supplier from the changed row, and Save must refuse with the
        ' no-supplier message and store no tblOutcomes row.
        Exec("UPDATE LookupSuppliers SET idCategory=0")
        F.InitSupplier(CInt(Query("SELECT idSupplier FROM LookupSuppliers").Rows(0)(0)))
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        Pump()
        StringAssert.Contains("Δεν έχετε επιλέξει προμηθευτή.", String.Join(" | ", Messages))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblOutcomes").Rows(0)(0))
    End Sub

    ''' <summary>Picks the first item of a combo whose text contains Part.</summary>
    Private Sub Choose(ByVal Box As ComboBox, ByVal Part As String)
        ' First throws when no item's text contains Part. Pump lets the form react to the new
        ' selection.
        Box.SelectedItem = Box.Items.Cast(Of Object).First(Function(I) I.ToString().Contains(Part))
        Pump(50)
    End Sub

    ''' <summary>Αιτιολογιών ενταλμάτων είσπραξης → Νέο... opens frmIncomeReason; the reason is bound to its chapter and flags.</summary>
    <Test>
    Public Sub IncomeReasonCreated()
        NewDataFileWithYear()
        Dim F As frmLookups = OpenLookup("mnuIncomeTypes")
        ' The handler is registered before btnNew is clicked, so it runs when frmIncomeReason
        ' appears. It chooses the chapter, sets the title and flag, and presses the dialog's own
        ' btnSave.
        WhenShown(Of frmIncomeReason)(Sub(D)
                                          ChooseCode(D, "Δωρεές")
                                          Ctl(Of TextBox)(D, "txtTitle").Text = "Χορηγία εταιρείας"
                                          Ctl(Of CheckBox)(D, "chkReqSupplierID").Checked = True
                                          Ctl(Of Button)(D, "btnSave").PerformClick()
                                      End Sub)
        F.Activate()
        Pump()
        CType(Field(fMain, "btnNew"), ToolStripButton).PerformClick()
        Pump()
        ' The join to tblBudgetDrawing proves the reason was bound to a chapter whose title
        ' contains "Δωρεές". chkReqSupplierID is stored as ReqSupplierID.
        Dim Row As DataRow = Query("SELECT T.ReqSupplierID, D.Title FROM LookupIncomeTypes T JOIN tblBudgetDrawing D ON D.idDrawingBudget=T.idDrawingBudget WHERE T.Title='Χορηγία εταιρείας'").Rows(0)
        Assert.IsTrue(CBool(Row("ReqSupplierID")))
        StringAssert.Contains("Δωρεές", CStr(Row("Title")))
        Dim Item As ListViewItem = Ctl(Of ListView)(F, "lstItems").Items.Cast(Of ListViewItem).First(Function(I) I.Text = "Χορηγία εταιρείας")
        ' For a reason that needs a supplier, the list's second column is expected to show the
        ' supplier-list text.
        Assert.AreEqual("Κατάλογο Προμηθευτών - Πελατών", Item.SubItems(1).Text)
    End Sub

    ''' <summary>Αιτιολογιών ενταλμάτων πληρωμής → Νέο... opens frmOutcomeReason; the reason is bound to its chapter.</summary>
    <Test>
    Public Sub OutcomeReasonCreated()
        NewDataFileWithYear()
        Dim F As frmLookups = OpenLookup("mnuOutcomeTypes")
        Dim Code As String = Nothing
        WhenShown(Of frmOutcomeReason)(Sub(D)
                                           ChooseCode(D)
                                           ' Code takes the text of whichever combo ChooseCode set
                                           ' last. That is cboChild when the chosen chapter has
                                           ' sub-chapters, otherwise cboBudgetCodes.
                                           Code = If(Ctl(Of ComboBox)(D, "cboChild").Enabled, Ctl(Of ComboBox)(D, "cboChild"), Ctl(Of ComboBox)(D, "cboBudgetCodes")).Text
                                           Ctl(Of TextBox)(D, "txtTitle").Text = "Καθαριότητα γραφείων"
                                           Ctl(Of Button)(D, "btnSave").PerformClick()
                                       End Sub)
        ' This time the form's own mnuNew is used instead of fMain's toolbar btnNew.
        CType(Field(F, "mnuNew"), ToolStripMenuItem).PerformClick()
        Pump()
        Dim Row As DataRow = Query("SELECT D.BudgetCode, D.Title FROM LookupOutcomeTypes T JOIN tblBudgetDrawing D ON D.idDrawingBudget=T.idDrawingBudget WHERE T.Title='Καθαριότητα γραφείων'").Rows(0)
        ' The combo's text must equal BudgetCode, ": " and Title joined, e.g. a code "X" with
        ' title "Y" must have appeared as "X: Y".
        Assert.AreEqual(Code, Row("BudgetCode") & ": " & Row("Title"))
        Assert.IsTrue(Ctl(Of ListView)(F, "lstItems").Items.Cast(Of ListViewItem).Any(Function(I) I.Text = "Καθαριότητα γραφείων"))
    End Sub

    ''' <summary>Ταμείο → Ένταλμα είσπραξης, the chapter and reason chosen.</summary>
    Private Function NewIncome(ByVal Code As String, ByVal Reason As String, ByVal Amount As String) As frmIncome
        ' An open fIncome is reused. Passing Nothing as Reason leaves cboIncomeType untouched, for
        ' tests that create the reason from inside the voucher.
        If fIncome Is Nothing Then Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        ChooseCode(fIncome, Code)
        If Reason IsNot Nothing Then Choose(Ctl(Of ComboBox)(fIncome, "cboIncomeType"), Reason)
        ' Unlike TypeAmount, only Text is set here, and no Leave handler is invoked.
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = Amount
        Return fIncome
    End Function

    ''' <summary>A new income voucher with a typed new source (created in LookupIncomeSources), saved.</summary>
    <Test>
    Public Sub IncomeVoucherIssued()
        NewDataFileWithYear()
        Dim F As frmIncome = NewIncome("Δωρεές", "Δωρεές και χορηγίες", "20")
        ' "Εκδήλωση Μαΐου" is typed rather than chosen. The join to LookupIncomeSources afterwards
        ' proves that the save created the source row.
        Ctl(Of ComboBox)(F, "cboIncomeSource").Text = "Εκδήλωση Μαΐου"
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        Pump()
        StringAssert.Contains("ολοκληρώθηκε", Messages.Last())
        Dim Row As DataRow = Query("SELECT I.Amount, T.Title AS IType, S.Title AS Source FROM tblIncomes I JOIN LookupIncomeTypes T ON T.ID=I.idIncomeType JOIN LookupIncomeSources S ON S.ID=I.idIncomeSource").Rows(0)
        Assert.AreEqual(20D, CDec(Row("Amount")))
        Assert.AreEqual("Δωρεές και χορηγίες", Row("IType"))
        Assert.AreEqual("Εκδήλωση Μαΐου", Row("Source"))
    End Sub

    ''' <summary>
    ''' A new customer reason from inside the voucher (frmIncomeReason), selected at once; the
    ''' customer comes from the "…" picker (SetSupplier → SetCustomer) and is saved with the voucher.
    ''' </summary>
    <Test>
    Public Sub IncomeReasonFromVoucherAndCustomerPicked()
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        Dim F As frmIncome = NewIncome("Δωρεές", Nothing, "50")
        WhenShown(Of frmIncomeReason)(Sub(D)
                                          Ctl(Of TextBox)(D, "txtTitle").Text = "Χορηγία εταιρείας"
                                          Ctl(Of CheckBox)(D, "chkReqSupplierID").Checked = True
                                          Ctl(Of Button)(D, "btnSave").PerformClick()
                                      End Sub)
        ' btnNewType shows frmIncomeReason. The handler above fills it without choosing a chapter,
        ' and the new reason must then be selected in the voucher at once.
        Ctl(Of Button)(F, "btnNewType").PerformClick()
        Pump()
        Assert.AreEqual("Χορηγία εταιρείας", Ctl(Of ComboBox)(F, "cboIncomeType").Text)
        ' The customer comes through the same supplier picker, opened here by btnPayer, and must
        ' appear in lblCustomer.
        PickSupplier(F, "btnPayer", "Ηλεκτρική Α.Ε.")
        StringAssert.Contains("Ηλεκτρική Α.Ε.", Ctl(Of Label)(F, "lblCustomer").Text)
        ' A reason with chkReqSupplierID needs a receipt and a VAT amount as well, which
        ' IncomeVoucherRefusals shows being refused when empty.
        Ctl(Of TextBox)(F, "txtReceipt").Text = "ΤΠΥ-5"
        Ctl(Of TextBox)(F, "txtFPA").Text = "12"
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        Pump()
        ' The customer is stored in tblIncomes.idSupplier, so the join to LookupSuppliers finds
        ' its title.
        Dim Row As DataRow = Query("SELECT S.Title, I.FPA, I.Receipt FROM tblIncomes I JOIN LookupSuppliers S ON S.idSupplier=I.idSupplier").Rows(0)
        Assert.AreEqual("Ηλεκτρική Α.Ε.", Row("Title"))
        Assert.AreEqual(12D, CDec(Row("FPA")))
        Assert.AreEqual("ΤΠΥ-5", Row("Receipt"))
    End Sub

    ''' <summary>The voucher's draft grid (πρόχειρο).</summary>
    Private Function Draft(ByVal F As Form) As DataGridView
        Return Ctl(Of DataGridView)(F, "grdInvoices")
    End Function

    ''' <summary>Runs a context-menu item of the draft grid and waits for the message it ends with.</summary>
    Private Sub DraftCommand(ByVal F As Form, ByVal Item As String, ByVal Done As String)
        CType(Field(F, Item), ToolStripMenuItem).PerformClick()
        ' The wait ends when the last message starts with Done. It allows 60 rather than the 10
        ' used elsewhere.
        WaitFor(Function() Messages.Count > 0 AndAlso Messages.Last().StartsWith(Done), 60, Done)
    End Sub

    ''' <summary>Two income lines added to the draft, the draft saved and reopened, then all issued at once.</summary>
    <Test>
    Public Sub IncomeDraftIssued()
        NewDataFileWithYear()
        ' Each pass refills the same fIncome and adds one line to the draft with btnAddToTemp,
        ' giving two lines of 10 and 15.
        For Each Amount As String In {"10", "15"}
            NewIncome("Δωρεές", "Δωρεές και χορηγίες", Amount)
            Ctl(Of ComboBox)(fIncome, "cboIncomeSource").Text = "Εκδήλωση"
            Ctl(Of Button)(fIncome, "btnAddToTemp").PerformClick()
            Pump()
        Next
        ' mnuSave stores the draft. Closing and reopening the voucher then shows two rows, which
        ' can only come from the stored draft.
        DraftCommand(fIncome, "mnuSave", "Το πρόχειρο αποθηκεύτηκε με επιτυχία.")
        fIncome.Close()
        Pump()
        Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        Assert.AreEqual(2, Draft(fIncome).Rows.Count)
        DraftCommand(fIncome, "mnuCreateInvoices", "Όλα τα εντάλματα είσπραξης καταχωρήθηκαν με επιτυχία.")
        ' Issuing turns both lines into vouchers, 10 + 15 = 25 in tblIncomes. IncomesTemp and the
        ' grid must both end up empty.
        Assert.AreEqual(25D, CDec(Query("SELECT SUM(Amount) FROM tblIncomes").Rows(0)(0)))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM IncomesTemp").Rows(0)(0))
        Assert.AreEqual(0, Draft(fIncome).Rows.Count)
    End Sub

    ''' <summary>With logging on, issuing the draft records in the log the range of vouchers issued.</summary>
    <Test>
    Public Sub IncomeDraftIssuedIsLogged()
        NewDataFileWithYear()
        ' Logging is switched on before anything is issued. The draft is issued without being
        ' saved first.
        EnableLogging = True
        For Each Amount As String In {"10", "15"}
            NewIncome("Δωρεές", "Δωρεές και χορηγίες", Amount)
            Ctl(Of ComboBox)(fIncome, "cboIncomeSource").Text = "Εκδήλωση"
            Ctl(Of Button)(fIncome, "btnAddToTemp").PerformClick()
            Pump()
        Next
        DraftCommand(fIncome, "mnuCreateInvoices", "Όλα τα εντάλματα είσπραξης καταχωρήθηκαν με επιτυχία.")
        ' Exactly one log row with the CreateIncomesFromTemp action is expected for the whole
        ' batch of two vouchers.
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblLog WHERE Action=" & CInt(UserActions.CreateIncomesFromTemp)).Rows(0)(0))
    End Sub

    ''' <summary>Two payment lines added to the draft, saved and reopened, then all issued at once.</summary>
    <Test>
    Public Sub PaymentDraftIssued()
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        ' Two payment lines of 30 and 40 are added to the same fOutcome's draft. After saving,
        ' reopening and issuing, they sum to 70, and OutcomesTemp must be empty.
        For Each Amount As String In {"30", "40"}
            NewOutcome(Amount)
            Ctl(Of Button)(fOutcome, "btnAddToTemp").PerformClick()
            Pump()
        Next
        DraftCommand(fOutcome, "mnuSave", "Το πρόχειρο αποθηκεύτηκε με επιτυχία.")
        fOutcome.Close()
        Pump()
        Menu("mnuCashPay")
        WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
        Assert.AreEqual(2, Draft(fOutcome).Rows.Count)
        DraftCommand(fOutcome, "mnuCreateInvoices", "Όλα τα εντάλματα πληρωμής καταχωρήθηκαν με επιτυχία.")
        Assert.AreEqual(70D, CDec(Query("SELECT SUM(Amount) FROM tblOutcomes").Rows(0)(0)))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM OutcomesTemp").Rows(0)(0))
    End Sub

    ''' <summary>The same line (12,34 € with 20% tax, so a tax of 2,468 stored as 2,47) added twice is caught as a duplicate.</summary>
    <Test>
    Public Sub PaymentDraftDuplicateAsked()
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        For Each Second As Boolean In {False, True}
            ' Both passes use the same data. "12,34" uses a comma as the decimal separator, so the
            ' test expects a culture that reads it that way.
            NewOutcome("12,34")
            Ctl(Of TextBox)(fOutcome, "txtTaxPercent").Text = "20"
            ' DateBill is checked and set to DateOutcome's value, so both lines carry the same
            ' bill date. CalculateTaxes is then invoked by name to work out the 20% tax.
            Ctl(Of DateTimePicker)(fOutcome, "DateBill").Checked = True
            Ctl(Of DateTimePicker)(fOutcome, "DateBill").Value = Ctl(Of DateTimePicker)(fOutcome, "DateOutcome").Value
            Invoke(fOutcome, "CalculateTaxes")
            ' Messages is cleared on each pass, so only the second pass's messages remain for the
            ' final check.
            Messages.Clear()
            ' Only on the second pass is No arranged, for the duplicate question. That line is
            ' therefore not added and the draft keeps a single row.
            If Second Then Answer(DialogResult.No)
            Ctl(Of Button)(fOutcome, "btnAddToTemp").PerformClick()
            Pump()
        Next
        StringAssert.StartsWith("Υπάρχει στο πρόχειρο ήδη μία εγγραφή με τα ίδια ακριβώς στοιχεία.", String.Join(" | ", Messages))
        Assert.AreEqual(1, Draft(fOutcome).Rows.Count)
    End Sub

    ''' <summary>
    ''' Numbering: the start numbers set in Στοιχείων οργανισμού give the first income and payment
    ''' voucher numbers, the next ones follow, and the start numbers are then locked.
    ''' </summary>
    <Test>
    Public Sub VoucherNumbersFollowStartValues()
        NewDataFileWithYear()
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        Menu("mnuOrganization")
        WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
        ' The start numbers are set to 500 for payments and 300 for income vouchers, and saved
        ' before any voucher exists.
        Ctl(Of NumericUpDown)(fOrganization, "IdOutcome").Value = 500
        Ctl(Of NumericUpDown)(fOrganization, "IdIncome").Value = 300
        fOrganization.Save()
        Assert.AreEqual("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", Messages.Last())
        fOrganization.Close()
        Pump()
        For Each Amount As String In {"10", "15"}
            ' The two answers are arranged before each save, since each save asks its questions in
            ' turn.
            Answer(DialogResult.Yes, DialogResult.No)
            NewOutcome(Amount).Save()
            Answer(DialogResult.Yes, DialogResult.No)
            Dim F As frmIncome = NewIncome("Δωρεές", "Δωρεές και χορηγίες", Amount)
            Ctl(Of ComboBox)(F, "cboIncomeSource").Text = "Εκδήλωση"
            F.Save()
            Pump()
        Next
        ' Two passes give two vouchers of each kind. Their numbers must start at the set values
        ' and go up by one: 500,501 and 300,301.
        Assert.AreEqual("500,501", String.Join(",", Query("SELECT idOutcome FROM tblOutcomes ORDER BY idOutcome").Rows.Cast(Of DataRow).Select(Function(R) R(0).ToString())))
        Assert.AreEqual("300,301", String.Join(",", Query("SELECT idIncome FROM tblIncomes ORDER BY idIncome").Rows.Cast(Of DataRow).Select(Function(R) R(0).ToString())))
        Menu("mnuOrganization")
        WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
        ' With vouchers now stored, both start-number fields must be disabled.
        Assert.IsFalse(Ctl(Of NumericUpDown)(fOrganization, "IdOutcome").Enabled)
        Assert.IsFalse(Ctl(Of NumericUpDown)(fOrganization, "IdIncome").Enabled)
    End Sub

    ''' <summary>
    ''' Payment voucher refusals: missing supplier, receipt and reason, a negative or too large
    ''' amount, a date outside the year; a zero amount or an overrun of the chapter's balance asks first,
    ''' and No saves nothing; a supplier with a voucher cannot be deleted.
    ''' </summary>
    <Test>
    Public Sub PaymentVoucherRefusals()
        NewDataFileWithYear()
        Menu("mnuCashPay")
        WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
        ' Only a negative amount is typed, so one Save must report all five problems in its last
        ' message.
        Ctl(Of TextBox)(fOutcome, "txtAmount").Text = "-5"
        fOutcome.Save()
        For Each Part As String In {"Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού.", "Δεν έχετε επιλέξει ή πληκτρολογήσει την αιτιολογία.", "Δεν έχετε επιλέξει προμηθευτή.", "Το Αρ. παραστατικού (Αρ. τιμολογίου, λογαριασμού κ.λπ.) είναι κενό.", "Το συνολικό ποσό είναι αρνητικό."}
            StringAssert.Contains(Part, Messages.Last())
        Next
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        NewOutcome("99999999999")
        ' 31 December of the year before BudgetYear is one day outside the year. Together with the
        ' oversized amount, this gives two refusals in one message.
        Ctl(Of DateTimePicker)(fOutcome, "DateOutcome").Value = New Date(Organization.Budget.BudgetYear - 1, 12, 31)
        fOutcome.Save()
        StringAssert.Contains("Το συνολικό ποσό είναι υπερβολικά μεγάλο.", Messages.Last())
        StringAssert.Contains("εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")", Messages.Last())
        Ctl(Of DateTimePicker)(fOutcome, "DateOutcome").Value = Date.Today
        ' 999999 exceeds the chapter's balance. No to the question leaves the voucher unsaved,
        ' which the count of 0 further down confirms.
        TypeAmount(fOutcome, "999999")
        Answer(DialogResult.No)
        fOutcome.Save()
        StringAssert.Contains("θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου", Messages.Last())
        TypeAmount(fOutcome, "0")
        ' A zero amount asks first, and the second answer, No, cancels the save.
        Answer(DialogResult.Yes, DialogResult.No)
        fOutcome.Save()
        StringAssert.Contains("Το ποσό του εντάλματος είναι μηδενικό.", Messages.Last())
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblOutcomes").Rows(0)(0))
        ' Only this amount of 10 is saved, so tblOutcomes must hold one row.
        TypeAmount(fOutcome, "10")
        Answer(DialogResult.Yes, DialogResult.No)
        fOutcome.Save()
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblOutcomes").Rows(0)(0))
        OpenSuppliers()
        fSuppliers.Activate()
        SelectRow("Ηλεκτρική Α.Ε.")
        ' A supplier with a voucher has btnDelete disabled. The direct Delete call must be refused
        ' by message and leave the supplier in place.
        Assert.IsFalse(CType(Field(fMain, "btnDelete"), ToolStripButton).Enabled)
        fSuppliers.Delete()
        StringAssert.StartsWith("Δεν είναι δυνατή η διαγραφή", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LookupSuppliers").Rows(0)(0))
    End Sub

    ''' <summary>A reason typed again from inside the voucher is refused under its sub-chapter and not stored twice.</summary>
    <Test>
    Public Sub IncomeReasonFromVoucherDuplicateRefused()
        NewDataFileWithYear()
        Dim F As frmIncome = NewIncome("Δωρεές", Nothing, "50")
        WhenShown(Of frmIncomeReason)(Sub(D)
                                          ' "Δωρεές και χορηγίες" is the reason the other tests
                                          ' choose as an existing one, so typing it again must be
                                          ' refused.
                                          Ctl(Of TextBox)(D, "txtTitle").Text = "Δωρεές και χορηγίες"
                                          Ctl(Of Button)(D, "btnSave").PerformClick()
                                          ' After a refused save the dialog may still be open. It
                                          ' is closed here so the test can continue, and the count
                                          ' must stay at 1.
                                          If D.Visible Then D.Close()
                                      End Sub)
        Ctl(Of Button)(F, "btnNewType").PerformClick()
        Pump()
        StringAssert.Contains("Η Αιτιολογία έχει ήδη καταχωρηθεί.", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LookupIncomeTypes WHERE Title='Δωρεές και χορηγίες'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Income voucher refusals: no chapter or reason, a zero or too large amount, no source; a
    ''' customer reason without customer, receipt or VAT; a date before the last voucher's.
    ''' </summary>
    <Test>
    Public Sub IncomeVoucherRefusals()
        NewDataFileWithYear()
        Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        ' With only a zero amount typed, one Save must report the three listed problems together.
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = "0"
        fIncome.Save()
        For Each Part As String In {"Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού.", "Δεν έχετε επιλέξει αιτιολογία.", "Το ποσό εντάλματος είναι ίσο ή μικρότερο του μηδενός."}
            StringAssert.Contains(Part, Messages.Last())
        Next
        ' NewIncome chooses the chapter and reason, but no source is given and the amount is too
        ' large, so both refusals must appear.
        NewIncome("Δωρεές", "Δωρεές και χορηγίες", "99999999999").Save()
        StringAssert.Contains("Δεν έχετε επιλέξει ή πληκτρολογήσει προέλευση.", Messages.Last())
        StringAssert.Contains("Το ποσό εντάλματος είναι υπερβολικά μεγάλο.", Messages.Last())
        WhenShown(Of frmIncomeReason)(Sub(D)
                                          Ctl(Of TextBox)(D, "txtTitle").Text = "Χορηγία εταιρείας"
                                          Ctl(Of CheckBox)(D, "chkReqSupplierID").Checked = True
                                          Ctl(Of Button)(D, "btnSave").PerformClick()
                                      End Sub)
        ' A reason needing a customer is created from inside the voucher and selected. The next
        ' Save must ask for the customer, the receipt and the VAT amount.
        Ctl(Of Button)(fIncome, "btnNewType").PerformClick()
        Pump()
        fIncome.Save()
        For Each Part As String In {"Δεν έχετε επιλέξει πελάτη.", "Το πεδίο ""Παραστατικό"" είναι κενό.", "Το ποσό Φ.Π.Α. είναι κενό."}
            StringAssert.Contains(Part, Messages.Last())
        Next
        ' A valid voucher dated today is saved first, to set the date of the last voucher.
        Dim F As frmIncome = NewIncome("Δωρεές", "Δωρεές και χορηγίες", "20")
        Ctl(Of ComboBox)(F, "cboIncomeSource").Text = "Εκδήλωση"
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        Pump()
        ' NewIncome's result is ignored. The following lines use F, which is the same window as
        ' long as fIncome stayed open after the save.
        NewIncome("Δωρεές", "Δωρεές και χορηγίες", "20")
        Ctl(Of ComboBox)(F, "cboIncomeSource").Text = "Εκδήλωση"
        ' Dating the second voucher the day before the saved one must cancel the save, leaving one
        ' row in tblIncomes.
        Ctl(Of DateTimePicker)(F, "DateIncome").Value = Date.Today.AddDays(-1)
        Answer(DialogResult.Yes)
        F.Save()
        StringAssert.StartsWith("Η ενέργεια ακυρώθηκε επειδή", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblIncomes").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A bill (Ταμείο → Παραστατικό, its supplier made meanwhile in frmSupplier, which tells the
    ''' open bill) paid in part from the bills draft; the next voucher for it shows the payment history.
    ''' </summary>
    <Test>
    Public Sub BillHistoryFromVoucher()
        NewDataFileWithYear()
        Menu("mnuBill")
        WaitFor(Function() fBill IsNot Nothing AndAlso fBill.Visible, 10, "frmBill")
        ' The supplier is made while the bill is open. lblSupplier must then show it without any
        ' picker, because frmSupplier tells the open bill.
        AddSupplier("Ηλεκτρική Α.Ε.")
        fSupplier.Close()
        fSuppliers.Close()
        StringAssert.Contains("Ηλεκτρική Α.Ε.", Ctl(Of Label)(fBill, "lblSupplier").Text)
        Ctl(Of ComboBox)(fBill, "cboInvoiceType").Text = "Τιμολόγιο παροχής υπηρεσιών"
        Ctl(Of TextBox)(fBill, "txtReceipt").Text = "Τ-1"
        Ctl(Of TextBox)(fBill, "txtFPA").Text = "0"
        TypeAmount(fBill, "100")
        fBill.Save()
        Assert.AreEqual("Η καταχώρηση του παραστατικού ολοκληρώθηκε επιτυχώς.", Messages.Last())
        fBill.Close()
        ' The first pass saves a payment of 40 against the bill. The second pass fills 60 and
        ' leaves by Exit For before saving, so fOutcome stays open for btnBillHistory.
        For Each Part As String In {"40", "60"}
            If fBills Is Nothing Then Menu("mnuBills")
            WaitFor(Function() fBills IsNot Nothing AndAlso fBills.Visible, 10, "frmBills")
            ' Each pass searches again and selects the first row, the only bill. mnuOutcome then
            ' opens a payment voucher tied to it.
            Ctl(Of Button)(fBills, "btnSearch").PerformClick()
            Dim Bills As DataGridView = Ctl(Of DataGridView)(fBills, "grdBills")
            Bills.ClearSelection()
            Bills.Rows(0).Selected = True
            Pump(50)
            CType(Field(fBills, "mnuOutcome"), ToolStripMenuItem).PerformClick()
            WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
            ChooseCode(fOutcome)
            Ctl(Of ComboBox)(fOutcome, "cboOutcomeType").Text = "Αμοιβή ηλεκτρολόγου"
            TypeAmount(fOutcome, Part)
            If Part = "60" Then Exit For
            Answer(DialogResult.Yes, DialogResult.No)
            fOutcome.Save()
            Pump()
        Next
        Ctl(Of Button)(fOutcome, "btnBillHistory").PerformClick()
        WaitFor(Function() fBillHistory IsNot Nothing AndAlso fBillHistory.Visible, 10, "frmBillHistory")
        ' lblBill is read as a TextBox. The history must name the saved voucher's number and show
        ' 100 − 40 = 60 still owed, formatted as currency in the current culture.
        Dim Text As String = Ctl(Of TextBox)(fBillHistory, "lblBill").Text
        StringAssert.Contains("ΕΝΤΑΛΜΑ " & Query("SELECT idOutcome FROM tblOutcomes").Rows(0)(0).ToString(), Text)
        StringAssert.Contains("ΟΦΕΙΛΟΜΕΝΑ: " & 60D.ToString("C"), Text)
    End Sub

    ''' <summary>Νέο on a bill opened from the bills draft enters a second bill; the opened one stays.</summary>
    <Test>
    Public Sub NewBillAfterEditedBill()
        NewDataFileWithYear()
        Menu("mnuBill")
        WaitFor(Function() fBill IsNot Nothing AndAlso fBill.Visible, 10, "frmBill")
        For Each Receipt As String In {"B-1", "B-2"}
            ' Each pass creates a new supplier with its own NewAFM value, which the open bill
            ' takes as its supplier.
            AddSupplier("Ηλεκτρική " & Receipt)
            fSupplier.Close()
            fSuppliers.Close()
            Ctl(Of ComboBox)(fBill, "cboInvoiceType").Text = "Τιμολόγιο παροχής υπηρεσιών"
            Ctl(Of TextBox)(fBill, "txtReceipt").Text = Receipt
            Ctl(Of TextBox)(fBill, "txtFPA").Text = "0"
            TypeAmount(fBill, "100")
            fBill.Save()
            If Receipt = "B-2" Then Exit For
            ' After B-1 is saved, the bills list opens it again with mnuEdit. btnNew on the bill's
            ' toolbar then starts a blank bill for B-2.
            Menu("mnuBills")
            WaitFor(Function() fBills IsNot Nothing AndAlso fBills.Visible, 10, "frmBills")
            Ctl(Of Button)(fBills, "btnSearch").PerformClick()
            Ctl(Of DataGridView)(fBills, "grdBills").Rows(0).Selected = True
            Pump(50)
            CType(Field(fBills, "mnuEdit"), ToolStripMenuItem).PerformClick()
            Toolbar(fBill, "btnNew")
        Next
        ' Ordered by idBill, the receipts must be B-1 then B-2. This shows the edited bill was
        ' left unchanged and the second one was added as a new row.
        Assert.AreEqual("B-1|B-2", String.Join("|", Query("SELECT Receipt FROM tblBills ORDER BY idBill").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0)))))
    End Sub

    ''' <summary>
    ''' Lookup changes reach the open voucher windows: with only a bill open, an invoice type added,
    ''' renamed and deleted in Ειδών παραστατικού follows in the bill's combo.
    ''' </summary>
    <Test>
    Public Sub LookupChangesReachOpenBill()
        NewDataFileWithYear()
        Menu("mnuBill")
        WaitFor(Function() fBill IsNot Nothing AndAlso fBill.Visible, 10, "frmBill")
        ' The combo is captured once. Each check below reads the same object, so the changes must
        ' reach the already open bill's item list.
        Dim Types As ComboBox = Ctl(Of ComboBox)(fBill, "cboInvoiceType")
        Dim F As frmLookups = OpenLookup("mnuInvoiceTypes")
        Dim Item As cLookupItem = NewLookupItem(F, "Δελτίο Α")
        Assert.IsTrue(Types.Items.Cast(Of Object).Any(Function(I) I.ToString() = "Δελτίο Α"))
        Item.Selected = True
        CType(Field(F, "mnuEdit"), ToolStripMenuItem).PerformClick()
        TypeLabel(F, "Δελτίο Β")
        Assert.IsTrue(Types.Items.Cast(Of Object).Any(Function(I) I.ToString() = "Δελτίο Β"))
        Answer(DialogResult.Yes)
        CType(Field(F, "mnuDelete"), ToolStripMenuItem).PerformClick()
        Pump()
        ' After the delete no item starting with "Δελτίο" may remain. Errors is checked here so
        ' that a failure carries its text.
        Assert.IsFalse(Types.Items.Cast(Of Object).Any(Function(I) I.ToString().StartsWith("Δελτίο")))
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>A supplier just created and then changed in the same editor is updated on the second save, not stored again.</summary>
    <Test>
    Public Sub NewSupplierSavedTwiceIsOne()
        Connect(NewDataFile())
        AddSupplier("Ηλεκτρική Α.Ε.")
        ' AddSupplier leaves the editor open after its first save. A second save from it must
        ' report an update and leave one row holding the new phone.
        Ctl(Of TextBox)(fSupplier, "txtPhone").Text = "2100000000"
        fSupplier.Save()
        Pump()
        StringAssert.Contains("Η ενημέρωση στοιχείων του επιλεγμένου συναλλασσόμενου ολοκληρώθηκε με επιτυχία.", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM LookupSuppliers").Rows(0)(0))
        Assert.AreEqual("2100000000", Query("SELECT Phone FROM LookupSuppliers").Rows(0)(0))
    End Sub
End Class
