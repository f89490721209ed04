Imports System.ComponentModel

''' <summary>
''' The vouchers index and cancellations, expense receipts (ΑΠ.Δ.) and the bills draft,
''' in one data file with an active year, a supplier and ΑΠ.Δ. numbering from 500.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class VoucherTests
    ''' <summary>
    ''' Shared across every test in the fixture, so the data file is created only once; it stays
    ''' Nothing until the first SetUp runs, and later tests reconnect to the same file and see the
    ''' rows earlier tests left behind.
    ''' </summary>
    Private Shared AFM As String
    ''' <summary>
    ''' The supplier created in the shared data file. NewAPD, NewBill and the assertions on
    ''' idSupplier all read it, so a test that swaps it for another file's supplier must put it
    ''' back.
    ''' </summary>
    Private Shared IdSupplier As Integer
    ''' <summary>
    ''' The first ΑΠ.Δ. number. APDNumberingAndStampType checks that MIN(idAPD) equals this, which
    ''' only holds if SetUp stores it before any ΑΠ.Δ. is saved.
    ''' </summary>
    Private Const APDStart As Integer = 500

    <SetUp>
    Public Sub Start()
        ' Each test starts from the running program with its recorded Messages and Errors reset,
        ' before any data file is touched.
        StartProgram()
        Reset()
        ' Only the first test of the run builds the data file, the supplier and the ΑΠ.Δ.
        ' numbering. Every later test skips straight to reconnecting.
        If AFM Is Nothing Then
            ' The returned AFM identifies the file that ConnectYear reopens for the current year
            ' at the start of every test.
            AFM = NewDataFileWithYear()
            IdSupplier = NewSupplier()
            ' Διαχείριση → Στοιχείων οργανισμού: the first ΑΠ.Δ. number, editable while none exists.
            Menu("mnuOrganization")
            WaitFor(Function() fOrganization IsNot Nothing AndAlso fOrganization.Visible, 10, "frmOrganization")
            ' Setting the control's Value directly stands in for typing into the field.
            Ctl(Of NumericUpDown)(fOrganization, "IdAPD").Value = APDStart
            fOrganization.Save()
            fOrganization.Close()
            ' Disconnecting here means the first test reaches ConnectYear in the same state as
            ' every later test does.
            Disconnect()
        End If
        ConnectYear(AFM, Date.Now.Year)
        ' A second Reset clears whatever connecting produced, so assertions on Messages only see
        ' what the test itself causes.
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        ' Every test ends disconnected, so the next SetUp can always reconnect. This includes
        ' APDPaidEdited, which leaves a different data file open.
        Disconnect()
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Fills frmSupplier in create mode and saves it, then returns the new supplier's id.
    ''' </summary>
    Private Function NewSupplier() As Integer
        ' The form is built in CreateNew state instead of through a menu, and is assigned to the
        ' program's own fSupplier reference.
        fSupplier = New frmSupplier(FormStates.CreateNew)
        fSupplier.MdiParent = fMain
        fSupplier.Show()
        Ctl(Of TextBox)(fSupplier, "txtTitle").Text = "Μεταφορές Δοκιμής"
        Ctl(Of ComboBox)(fSupplier, "cboCategory").Text = "Μεταφορέας"
        Ctl(Of TextBox)(fSupplier, "txtAddress").Text = "Οδός 3"
        Ctl(Of TextBox)(fSupplier, "txtDOY").Text = "Α' Αθηνών"
        ' NewAFM gives each supplier a fresh tax number. NewSupplier runs again for a second data
        ' file in APDPaidEdited.
        Ctl(Of TextBox)(fSupplier, "txtAFM").Text = NewAFM()
        fSupplier.Save()
        fSupplier.Close()
        ' Assumes the supplier just saved holds the highest idSupplier in the file.
        Return CInt(Query("SELECT MAX(idSupplier) FROM LookupSuppliers").Rows(0)(0))
    End Function

    ''' <summary>Ταμείο → Απόδειξη δαπανών with the supplier, saved (no print); leaves frmAPD open.</summary>
    Private Function NewAPD(ByVal Amount As String, Optional ByVal Stamp As String = Nothing) As Integer
        ' NewAPD leaves frmAPD open. A second call therefore refills the same window instead of
        ' opening another, and tests that need the index first close it.
        If fAPD Is Nothing Then Menu("mnuAPD")
        WaitFor(Function() fAPD IsNot Nothing AndAlso fAPD.Visible, 10, "frmAPD")
        ' Sets the supplier through the form's own method rather than through a lookup dialog.
        fAPD.InitSupplier(IdSupplier)
        Ctl(Of TextBox)(fAPD, "txtReason").Text = "Μεταφορά υλικών"
        Ctl(Of TextBox)(fAPD, "txtAmount").Text = Amount
        If Stamp IsNot Nothing Then Ctl(Of TextBox)(fAPD, "txtStampPercent").Text = Stamp
        ' The private tax calculation runs before saving, so the withholdings in the stored row
        ' come from the typed amount and stamp.
        Invoke(fAPD, "CalculateTaxes")
        ' Queues the answers for the dialogs that Save raises: Yes, then No, which keeps the
        ' receipt from printing.
        Answer(DialogResult.Yes, DialogResult.No)
        fAPD.Save()
        Pump()
        ' The id comes from MAX(idAPD), so it is the receipt just saved as long as saving
        ' succeeded. After a refused save it is whichever receipt is newest.
        Return CInt(Query("SELECT MAX(idAPD) FROM tblAPDs").Rows(0)(0))
    End Function

    ''' <summary>Selects the grid row whose column Col holds Id.</summary>
    Private Sub SelectRow(ByVal Grid As DataGridView, ByVal Col As String, ByVal Id As Long)
        Grid.ClearSelection()
        ' First throws when no row holds Id. A receipt or voucher missing from the grid therefore
        ' fails here rather than selecting nothing.
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CLng(R.Cells(Col).Value) = Id).Selected = True
        ' Lets the grid's selection-changed handlers run, because the forms read the selected row
        ' from them.
        Pump(50)
    End Sub

    ''' <summary>Right click → Item: the menu's Opening handler (which enables the items), then the item.</summary>
    Private Sub ContextClick(ByVal F As Form, ByVal Item As String)
        ' Calls the private Opening handler with a fresh CancelEventArgs, just as showing the menu
        ' would. The items are only enabled there.
        Invoke(F, "MNU_Opening", Nothing, New CancelEventArgs())
        Dim M As ToolStripMenuItem = CType(Field(F, Item), ToolStripMenuItem)
        ' PerformClick on a disabled ToolStripMenuItem raises no Click, so without this assert a
        ' disabled item would let the test go on silently.
        Assert.IsTrue(M.Enabled, Item & " disabled")
        M.PerformClick()
        Pump()
    End Sub

    ''' <summary>Εργαλεία → Ευρετήριο → Αποδείξεων δαπανών, searched.</summary>
    Private Function OpenAPDs() As DataGridView
        If fPDAs Is Nothing Then Menu("mnuAPDs")
        WaitFor(Function() fPDAs IsNot Nothing AndAlso fPDAs.Visible, 10, "frmPDAs")
        Ctl(Of Button)(fPDAs, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(fPDAs, "grdAPDs")
    End Function

    ''' <summary>Picks the first outcome code with a balance (or a child of a heading) in F's combos.</summary>
    Private Sub PickCode(ByVal F As Form)
        Dim Codes As ComboBox = Ctl(Of ComboBox)(F, "cboBudgetCodes")
        ' Items with ID 0 or less are skipped. The code must be a heading (cumulator) or have a
        ' positive amount; First throws if the combo offers neither.
        Codes.SelectedItem = Codes.Items.Cast(Of cComboItem).First(Function(I) I.ID > 0 AndAlso (I.IsCumulator OrElse I.Amount > 0))
        Dim Child As ComboBox = Ctl(Of ComboBox)(F, "cboChild")
        ' cboChild is only enabled for a heading. Index 1 takes the entry after the first one.
        If Child.Enabled Then Child.SelectedIndex = 1
    End Sub

    ''' <summary>Paying an ΑΠ.Δ.: frmPDAs → Έκδοση εντάλματος → frmOutcomeAPD, a code, saved. Returns idOutcome.</summary>
    Private Function PayAPD(ByVal IdAPD As Integer) As Long
        ' Opening the index searches again, so a receipt saved just before is in the grid.
        SelectRow(OpenAPDs(), "idAPD", IdAPD)
        ContextClick(fPDAs, "mnuOutcome")
        WaitFor(Function() fOutcomeAPD IsNot Nothing AndAlso fOutcomeAPD.Visible, 10, "frmOutcomeAPD")
        PickCode(fOutcomeAPD)
        ' Queues Yes then No for the dialogs that saving the voucher raises.
        Answer(DialogResult.Yes, DialogResult.No)
        fOutcomeAPD.Save()
        Pump()
        fOutcomeAPD.Close()
        ' Looks the voucher up by its idAPD rather than by MAX, so it reads the voucher tied to
        ' this receipt.
        Return CLng(Query("SELECT idOutcome FROM tblOutcomes WHERE idAPD=" & IdAPD).Rows(0)(0))
    End Function

    ''' <summary>Εργαλεία → Ευρετήριο → Ενταλμάτων, payment vouchers searched.</summary>
    Private Function OpenVouchers() As DataGridView
        If fVouchers Is Nothing Then Menu("mnuVouchers")
        WaitFor(Function() fVouchers IsNot Nothing AndAlso fVouchers.Visible, 10, "frmVouchers")
        ' Chooses payment vouchers. VoucherOpenedForEdit later switches to rdoIncome on the same
        ' window to list income vouchers.
        Ctl(Of RadioButton)(fVouchers, "rdoOutcome").Checked = True
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(fVouchers, "grdVouchers")
    End Function

    ''' <summary>Cancelling a voucher: the index's Ακύρωση with a reason, confirmed, no note printed.</summary>
    Private Sub CancelVoucher(ByVal IdOutcome As Long, ByVal Reason As String)
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        ' The handler is registered before the click that opens frmCancellation. It fills in the
        ' reason and presses the form's cancel button once the dialog is shown.
        WhenShown(Of frmCancellation)(Sub(F)
                                          Ctl(Of TextBox)(F, "txtReason").Text = Reason
                                          Ctl(Of Button)(F, "btnCancel").PerformClick()
                                      End Sub)
        ' These answers are queued for the confirmations that follow the cancellation.
        Answer(DialogResult.Yes, DialogResult.No)
        ContextClick(fVouchers, "mnuCancel")
    End Sub

    ''' <summary>Ταμείο → Παραστατικό with the supplier, saved; optionally with the first outcome code.</summary>
    Private Function NewBill(ByVal Amount As String, Optional ByVal Budgeted As Boolean = False) As Long
        If fBill Is Nothing Then Menu("mnuBill")
        WaitFor(Function() fBill IsNot Nothing AndAlso fBill.Visible, 10, "frmBill")
        fBill.InitSupplier(IdSupplier)
        Ctl(Of ComboBox)(fBill, "cboInvoiceType").Text = "Τιμολόγιο"
        ' The receipt number is the amount with a prefix. For example, NewBill("180") stores
        ' "Τ180", which BillsReports then looks for.
        Ctl(Of TextBox)(fBill, "txtReceipt").Text = "Τ" & Amount
        Ctl(Of TextBox)(fBill, "txtAmount").Text = Amount
        Ctl(Of TextBox)(fBill, "txtFPA").Text = "0"
        ' Only budgeted bills get an outcome code and type. BillsPaidTogether relies on an
        ' unbudgeted one being refused for a joint payment.
        If Budgeted Then
            PickCode(fBill)
            Ctl(Of ComboBox)(fBill, "cboOutcomeType").Text = "Προμήθεια υλικών"
        End If
        ' The second queued answer is OK here, where frmAPD's Save gets No.
        Answer(DialogResult.Yes, DialogResult.OK)
        fBill.Save()
        Pump()
        Return CLng(Query("SELECT MAX(idBill) FROM tblBills").Rows(0)(0))
    End Function

    ''' <summary>
    ''' Opens or reuses the bills window, runs its search and returns its grid.
    ''' </summary>
    Private Function OpenBills() As DataGridView
        If fBills Is Nothing Then Menu("mnuBills")
        WaitFor(Function() fBills IsNot Nothing AndAlso fBills.Visible, 10, "frmBills")
        Ctl(Of Button)(fBills, "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(fBills, "grdBills")
    End Function

    ''' <summary>What the report window's viewer shows.</summary>
    Private Function ReportText() As String
        WaitFor(Function() fReportView IsNot Nothing AndAlso fReportView.Visible, 10, "frmReportView")
        ' The viewer VW1 holds the page text in its own txtPage box. ReportText reads that box,
        ' after waiting for the report window to show.
        Return Ctl(Of TextBox)(Ctl(Of Control)(fReportView, "VW1"), "txtPage").Text
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. It fails when the query returns no rows.
    ''' </summary>
    Private Function Scalar(ByVal Sql As String) As Object
        Return Query(Sql).Rows(0)(0)
    End Function
#End Region

#Region "M. Expense receipts"
    ''' <summary>A new ΑΠ.Δ. (100 €, tax 20%, services stamp 3,6%) is stored with its withholdings.</summary>
    <Test>
    Public Sub APDIssued()
        ' With the default 3,6% stamp on 100 €, the receipt should be stored as tax 20 (20%),
        ' stamp 3,6 and pure amount 100 − 20 − 3,6 = 76,4.
        Dim Id As Integer = NewAPD("100")
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        StringAssert.Contains("Η καταχώρηση της απόδειξης δαπανών ολοκληρώθηκε επιτυχώς.", String.Join("|", Messages))
        Dim R As DataRow = Query("SELECT * FROM tblAPDs WHERE idAPD=" & Id).Rows(0)
        Assert.AreEqual(IdSupplier, R("idSupplier"))
        ' The receipt belongs to the budget of the year ConnectYear opened.
        Assert.AreEqual(Organization.Budget.IdBudget, R("idBudget"))
        ' Type 1 goes with the services stamp. The sales-stamp case in the next test gives type 2.
        Assert.AreEqual(1, R("APDType"))
        Assert.AreEqual(20D, R("TaxAmount"))
        Assert.AreEqual(3.6D, R("StampAmount"))
        Assert.AreEqual(76.4D, R("PureAmount"))
        Assert.IsFalse(CBool(R("isPaid")))
    End Sub

    ''' <summary>Rules: ΑΠ.Δ. numbers start at idAPDStart and go on by one; the sales stamp makes a sales receipt.</summary>
    <Test>
    Public Sub APDNumberingAndStampType()
        Dim First As Integer = NewAPD("10")
        ' The second receipt overrides the stamp with "2,40%", so 2,40% of 10 € is 0,24 €.
        Dim Second As Integer = NewAPD("10", "2,40%")
        Assert.AreEqual(First + 1, Second)
        ' Passes only because SetUp set the starting number before any receipt existed in the
        ' shared file.
        Assert.AreEqual(APDStart, CInt(Scalar("SELECT MIN(idAPD) FROM tblAPDs")))
        Assert.AreEqual(2, Scalar("SELECT APDType FROM tblAPDs WHERE idAPD=" & Second))
        Assert.AreEqual(0.24D, Scalar("SELECT StampAmount FROM tblAPDs WHERE idAPD=" & Second))
    End Sub

    ''' <summary>Refusals: no supplier, reason or amount; a tax rate not allowed; the supplier's yearly limit.</summary>
    <Test>
    Public Sub APDRefusals()
        ' Opens a fresh frmAPD with no supplier, reason or amount, so a single Save reports all
        ' four refusals at once.
        Menu("mnuAPD")
        WaitFor(Function() fAPD IsNot Nothing AndAlso fAPD.Visible, 10, "frmAPD")
        ' A rate of 15% is not accepted as a tax withholding rate, so Save must refuse it.
        Ctl(Of TextBox)(fAPD, "txtTaxPercent").Text = "15%"
        ' The count taken before both saves must stay the same. Neither the empty form nor the
        ' over-limit receipt may add a row.
        Dim Before As Object = Scalar("SELECT COUNT(*) FROM tblAPDs")
        fAPD.Save()
        Pump()
        Dim Text As String = String.Join("|", Messages)
        StringAssert.Contains("Δεν έχετε επιλέξει προμηθευτή.", Text)
        StringAssert.Contains("Η αιτιολογία είναι κενή.", Text)
        StringAssert.Contains("Το ποσό είναι ίσο ή μικρότερο του μηδενός.", Text)
        StringAssert.Contains("Ο συντελεστής παρακράτησης φόρου δεν είναι αποδεκτός.", Text)
        ' Clearing the messages means the next check only sees what the over-limit save reports.
        Messages.Clear()
        ' Restoring 20% leaves the yearly limit as the only reason left to refuse the next save,
        ' which NewAPD makes on the still-open form.
        Ctl(Of TextBox)(fAPD, "txtTaxPercent").Text = "20%"
        ' One euro over the supplier's services limit.
        NewAPD((Organization.APDServicesLimit + 1).ToString())
        StringAssert.Contains("προκαλεί υπέρβαση του χρηματικού ορίου", String.Join("|", Messages))
        Assert.AreEqual(Before, Scalar("SELECT COUNT(*) FROM tblAPDs"))
    End Sub

    ''' <summary>The ΑΠ.Δ. index lists a new receipt; the paid/unpaid filters keep or drop it.</summary>
    <Test>
    Public Sub APDIndexFilters()
        Dim Id As Integer = NewAPD("30")
        Dim Grid As DataGridView = OpenAPDs()
        ' The first search uses the window's default filters, which include the new unpaid
        ' receipt.
        Assert.IsTrue(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CInt(R.Cells("idAPD").Value) = Id))
        ' With chkNotPaid unchecked, the search must no longer return this unpaid receipt.
        Ctl(Of CheckBox)(fPDAs, "chkNotPaid").Checked = False
        Ctl(Of Button)(fPDAs, "btnSearch").PerformClick()
        Pump()
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CInt(R.Cells("idAPD").Value) = Id))
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>An amount "έως" of one digit (9) leaves out a receipt of 30 €.</summary>
    <Test>
    Public Sub APDIndexAmountFilter()
        Dim Id As Integer = NewAPD("30")
        Dim Grid As DataGridView = OpenAPDs()
        ' The upper bound 9 is below the 30 € receipt, so the receipt must drop out of the
        ' results.
        Ctl(Of TextBox)(fPDAs, "txtAmountTo").Text = "9"
        Ctl(Of Button)(fPDAs, "btnSearch").PerformClick()
        Pump()
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CInt(R.Cells("idAPD").Value) = Id))
    End Sub

    ''' <summary>Επισκόπηση shows the ΑΠ.Δ. with its supplier and amounts.</summary>
    <Test>
    Public Sub APDPrinted()
        Dim Id As Integer = NewAPD("40")
        SelectRow(OpenAPDs(), "idAPD", Id)
        ' Επισκόπηση opens frmReportView, and ReportText waits for it to show.
        ContextClick(fPDAs, "mnuPrint")
        Dim Text As String = ReportText()
        StringAssert.Contains("Μεταφορές Δοκιμής", Text)
        StringAssert.Contains("Μεταφορά υλικών", Text)
        StringAssert.Contains(CStr(Id), Text)
    End Sub

    ''' <summary>The ΑΠ.Δ. index's Επεξεργασία on this ΑΠ.Δ.: Amount typed, taxes worked out, saved (no print) with no error.</summary>
    Private Sub EditAPD(ByVal Id As Integer, ByVal Amount As String)
        SelectRow(OpenAPDs(), "idAPD", Id)
        ContextClick(fPDAs, "mnuEdit")
        WaitFor(Function() fAPD IsNot Nothing AndAlso fAPD.Visible, 10, "frmAPD")
        ' The edit window reuses frmAPD, so the supplier and reason stay as loaded and only the
        ' amount changes.
        Ctl(Of TextBox)(fAPD, "txtAmount").Text = Amount
        Invoke(fAPD, "CalculateTaxes")
        Answer(DialogResult.Yes, DialogResult.No)
        fAPD.Save()
        Pump()
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>Edited from the ΑΠ.Δ. index: the ΑΠ.Δ. changed to 120 € is stored with new withholdings.</summary>
    <Test>
    Public Sub APDEdited()
        Dim Id As Integer = NewAPD("100")
        fAPD.Close()
        ' NewAPD left frmAPD open, so it is closed above before the index's Επεξεργασία opens it
        ' again.
        EditAPD(Id, "120")
        Dim R As DataRow = Query("SELECT * FROM tblAPDs WHERE idAPD=" & Id).Rows(0)
        Assert.AreEqual(120D, R("Amount"), String.Join("|", Messages))
        ' At 120 €: tax is 20% = 24 and the stamp is 3,6% = 4,32, so the pure amount is 120 − 24 −
        ' 4,32 = 91,68.
        Assert.AreEqual(24D, R("TaxAmount"))
        Assert.AreEqual(91.68D, R("PureAmount"))
    End Sub

    ''' <summary>A paid ΑΠ.Δ. edited from the index: in a past year it and its voucher are dated 31/12, a day past the 12th.</summary>
    <Test>
    Public Sub APDPaidEdited()
        ' This test moves to a new data file for last year. The shared AFM still names the main
        ' file, so the next SetUp reconnects to it.
        Disconnect()
        NewDataFileWithYear(Year:=Date.Now.Year - 1)
        Dim Kept As Integer = IdSupplier
        ' The new file has no supplier of its own, so one is made there and IdSupplier points at
        ' it only while NewAPD runs.
        IdSupplier = NewSupplier()
        Dim Id As Integer = NewAPD("100")
        ' Restored right after the receipt is saved, so later tests in the main file keep the
        ' supplier that exists there.
        IdSupplier = Kept
        fAPD.Close()
        ' Paying it first makes this the paid case. In a past year both the receipt and its
        ' voucher get that year's closing date.
        PayAPD(Id)
        EditAPD(Id, "90")
        Assert.AreEqual(90D, Scalar("SELECT Amount FROM tblAPDs WHERE idAPD=" & Id), String.Join("|", Messages))
    End Sub

    ''' <summary>Only the last ΑΠ.Δ. can be deleted; then it is gone.</summary>
    <Test>
    Public Sub APDDeleteOnlyTheLast()
        Dim First As Integer = NewAPD("11")
        Dim Last As Integer = NewAPD("12")
        fAPD.Close()
        Dim Grid As DataGridView = OpenAPDs()
        SelectRow(Grid, "idAPD", First)
        ' Deleting a receipt that is not the last one issued must be refused with a message, and
        ' the row must stay.
        fPDAs.Delete()
        StringAssert.Contains("δεν είναι η τελευταία εκδοθείσα", String.Join("|", Messages))
        SelectRow(Grid, "idAPD", Last)
        ' Deleting the last receipt removes it both from tblAPDs and from the grid, while the
        ' earlier receipt remains.
        fPDAs.Delete()
        Assert.AreEqual(0, Query("SELECT * FROM tblAPDs WHERE idAPD=" & Last).Rows.Count)
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CInt(R.Cells("idAPD").Value) = Last))
        Assert.AreEqual(1, Query("SELECT * FROM tblAPDs WHERE idAPD=" & First).Rows.Count)
    End Sub

    ''' <summary>The payment voucher of an ΑΠ.Δ. carries its amounts, and the ΑΠ.Δ. is marked paid.</summary>
    <Test>
    Public Sub APDPaidByVoucher()
        ' Pays the receipt through the ΑΠ.Δ. index.
        Dim Id As Integer = NewAPD("100")
        fAPD.Close()
        Dim IdOutcome As Long = PayAPD(Id)
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        Dim R As DataRow = Query("SELECT * FROM tblOutcomes WHERE idOutcome=" & IdOutcome).Rows(0)
        ' The voucher carries the gross amount and both withholdings, copied from the 100 €
        ' receipt.
        Assert.AreEqual(100D, R("Amount"))
        Assert.AreEqual(20D, R("TaxAmount"))
        Assert.AreEqual(3.6D, R("StampAmount"))
        ' The voucher's supplier is taken from the receipt.
        Assert.AreEqual(IdSupplier, R("idSupplier"))
        ' Issuing the voucher marks the receipt paid. VoucherDeleteOnlyTheLast checks that
        ' deleting the voucher clears this again.
        Assert.IsTrue(CBool(Scalar("SELECT isPaid FROM tblAPDs WHERE idAPD=" & Id)))
    End Sub

    ''' <summary>A new ΑΠ.Δ. reason category is stored and offered in frmAPD.</summary>
    <Test>
    Public Sub APDReasonTemplate()
        Menu("mnuDefaultReason")
        WaitFor(Function() fDefaultReason IsNot Nothing AndAlso fDefaultReason.Visible, 10, "frmDefaultReason")
        Ctl(Of ComboBox)(fDefaultReason, "cboCategory").Text = "Ταχυμεταφορές"
        Ctl(Of TextBox)(fDefaultReason, "txtReason").Text = "Αποστολή δεμάτων"
        fDefaultReason.Save()
        Assert.AreEqual("Αποστολή δεμάτων", Scalar("SELECT Reason FROM tblAPDReasons WHERE Category='Ταχυμεταφορές'"))
        ' Saving the template gives exactly one message. The reason box keeps the saved text
        ' instead of being cleared.
        Assert.AreEqual(1, Messages.Count, String.Join("|", Messages))
        Assert.AreEqual("Αποστολή δεμάτων", Ctl(Of TextBox)(fDefaultReason, "txtReason").Text)
        Menu("mnuAPD")
        WaitFor(Function() fAPD IsNot Nothing AndAlso fAPD.Visible, 10, "frmAPD")
        Dim Categories As ComboBox = Ctl(Of ComboBox)(fAPD, "cboCategory")
        ' Selecting the new category in frmAPD must fill txtReason from the stored template.
        Categories.SelectedItem = Categories.Items.Cast(Of cComboItem).First(Function(I) I.Text = "Ταχυμεταφορές")
        Assert.AreEqual("Αποστολή δεμάτων", Ctl(Of TextBox)(fAPD, "txtReason").Text)
    End Sub
#End Region

#Region "L. Vouchers index and cancellations"
    ''' <summary>The index lists a payment voucher with its net amount; filters by amount and by cancellation.</summary>
    <Test>
    Public Sub VouchersIndexFilters()
        ' For a 50 € receipt the net voucher amount is 50 − 10 (tax) − 1,8 (stamp) = 38,2.
        Dim IdOutcome As Long = PayAPD(NewAPD("50"))
        Dim Grid As DataGridView = OpenVouchers()
        Dim Row As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CLng(R.Cells("idOutcome").Value) = IdOutcome)
        Assert.AreEqual(38.2D, Row.Cells("OutcomeAmount").Value)
        ' A lower bound of 39 is above 38,2, so the voucher must drop out of the results.
        Ctl(Of TextBox)(fVouchers, "txtAmountFrom").Text = "39"
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CLng(R.Cells("idOutcome").Value) = IdOutcome))
        ' Clearing the amount bound leaves the cancellation filter as the only one acting on the
        ' search.
        Ctl(Of TextBox)(fVouchers, "txtAmountFrom").Text = ""
        ' Entry 2 of the cancellation filter leaves out this voucher, which is not cancelled.
        Ctl(Of ComboBox)(fVouchers, "cboCancelled").SelectedIndex = 2
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CLng(R.Cells("idOutcome").Value) = IdOutcome))
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>Επεξεργασία opens an ΑΠ.Δ. voucher in frmOutcomeAPD in edit mode, and it saves again.</summary>
    <Test>
    Public Sub VoucherOpenedForEdit()
        Dim IdOutcome As Long = PayAPD(NewAPD("60"))
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        ContextClick(fVouchers, "mnuEdit")
        WaitFor(Function() fOutcomeAPD IsNot Nothing AndAlso fOutcomeAPD.Visible, 10, "frmOutcomeAPD")
        StringAssert.Contains("Μεταφορές Δοκιμής", Ctl(Of Label)(fOutcomeAPD, "lblSupplier").Text)
        ' Reads the private form state to confirm that Επεξεργασία opened the voucher for editing,
        ' not as a new one.
        Assert.AreEqual(FormStates.Edit, Field(fOutcomeAPD, "mFormState"))
        Answer(DialogResult.Yes, DialogResult.No)
        fOutcomeAPD.Save()
        Pump()
        StringAssert.Contains("Η καταχώρηση του εντάλματος πληρωμής ολοκληρώθηκε επιτυχώς.", String.Join("|", Messages))
        ' An income voucher on a sub-chapter opens with its chapter and reason, and saves again.
        Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        PickCode(fIncome)
        ' Entry 1 of the income types is picked, along with the chapter or sub-chapter that
        ' PickCode chose.
        Ctl(Of ComboBox)(fIncome, "cboIncomeType").SelectedIndex = 1
        Ctl(Of ComboBox)(fIncome, "cboIncomeSource").Text = "Εκδήλωση"
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = "150"
        Answer(DialogResult.Yes, DialogResult.No)
        fIncome.Save()
        fIncome.Close()
        Pump()
        ' The newest income is the one just saved.
        Dim IdIncome As Long = CLng(Scalar("SELECT MAX(idIncome) FROM tblIncomes"))
        ' The vouchers window from the first half of this test is still open. Switching to
        ' rdoIncome lists income vouchers, whose grid keys on idIncome.
        Ctl(Of RadioButton)(fVouchers, "rdoIncome").Checked = True
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        SelectRow(Ctl(Of DataGridView)(fVouchers, "grdVouchers"), "idIncome", IdIncome)
        ContextClick(fVouchers, "mnuEdit")
        ' Επεξεργασία shows the income again through fIncome, which was closed after it was saved.
        Ctl(Of TextBox)(fIncome, "txtComments").Text = "Διόρθωση"
        Answer(DialogResult.Yes, DialogResult.No)
        fIncome.Save()
        Pump()
        Assert.AreEqual("Διόρθωση", Scalar("SELECT Comments FROM tblIncomes WHERE idIncome=" & IdIncome), String.Join("|", Messages))
    End Sub

    ''' <summary>Επισκόπηση shows the voucher with its net amount (gross less withholdings).</summary>
    <Test>
    Public Sub VoucherPrinted()
        Dim IdOutcome As Long = PayAPD(NewAPD("200"))
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        ContextClick(fVouchers, "mnuPrint")
        Dim Text As String = ReportText()
        StringAssert.Contains("Μεταφορές Δοκιμής", Text)
        ' For 200 €, the net is 200 − 40 − 7,2 = 152,8. The test only looks for its integer part
        ' in the page text.
        StringAssert.Contains("152", Text)
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>Only the last voucher can be deleted; deleting it takes its row off the list and frees its ΑΠ.Δ. again.</summary>
    <Test>
    Public Sub VoucherDeleteOnlyTheLast()
        ' Two receipts paid in order, so the second voucher is the last one issued.
        Dim FirstAPD As Integer = NewAPD("21")
        Dim LastAPD As Integer = NewAPD("22")
        fAPD.Close()
        Dim First As Long = PayAPD(FirstAPD)
        Dim Last As Long = PayAPD(LastAPD)
        Dim Grid As DataGridView = OpenVouchers()
        SelectRow(Grid, "idOutcome", First)
        ' Deleting the first voucher must be refused, because it is not the last one issued.
        fVouchers.Delete()
        StringAssert.Contains("δεν είναι το τελευταίο εκδοθέν", String.Join("|", Messages))
        SelectRow(Grid, "idOutcome", Last)
        ' The remaining total is summed before the delete, over every row except the voucher being
        ' removed. The list label must end with that sum once the row is gone.
        Dim Left As Decimal = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) CLng(R.Cells("idOutcome").Value) <> Last).Sum(Function(R) CDec(R.Cells("OutcomeAmount").Value))
        fVouchers.Delete()
        Assert.AreEqual(0, Query("SELECT * FROM tblOutcomes WHERE idOutcome=" & Last).Rows.Count)
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CLng(R.Cells("idOutcome").Value) = Last))
        ' Formatted with "C" in the current culture, the same way the label is expected to show
        ' it.
        StringAssert.EndsWith(Left.ToString("C"), Ctl(Of Label)(fVouchers, "lblVouchers").Text)
        ' Deleting the voucher marks its receipt unpaid again.
        Assert.IsFalse(CBool(Scalar("SELECT isPaid FROM tblAPDs WHERE idAPD=" & LastAPD)))
    End Sub

    ''' <summary>A cancelled voucher is marked, its cancellation stored; a date before the voucher is refused.</summary>
    <Test>
    Public Sub VoucherCancelled()
        Dim IdOutcome As Long = PayAPD(NewAPD("70"))
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        WhenShown(Of frmCancellation)(Sub(F)
                                          ' The day before 1 January of this year falls outside
                                          ' the financial year, so the cancellation must be
                                          ' refused.
                                          Ctl(Of DateTimePicker)(F, "DateCancel").Value = New Date(Date.Now.Year, 1, 1).AddDays(-1)
                                          Ctl(Of TextBox)(F, "txtReason").Text = "Λάθος ποσό"
                                          Ctl(Of Button)(F, "btnCancel").PerformClick()
                                          ' After the refusal the dialog stays open, so the
                                          ' handler closes it itself.
                                          F.Close()
                                      End Sub)
        ContextClick(fVouchers, "mnuCancel")
        StringAssert.Contains("εκτός οικονομικής χρήσης", String.Join("|", Messages))
        ' The refused attempt must store no cancellation row.
        Assert.AreEqual(0, Query("SELECT * FROM tblInvoiceCancellations WHERE idInvoice=" & IdOutcome).Rows.Count)
        CancelVoucher(IdOutcome, "Λάθος ποσό")
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        Assert.IsTrue(CBool(Scalar("SELECT isCancelled FROM tblOutcomes WHERE idOutcome=" & IdOutcome)))
        Dim C As DataRow = Query("SELECT * FROM tblInvoiceCancellations WHERE isOutcome=1 AND idInvoice=" & IdOutcome).Rows(0)
        Assert.AreEqual("Λάθος ποσό", C("Reason"))
        Assert.AreEqual(Organization.Budget.IdBudget, C("idBudget"))
        ' The index's selected row, held in the private SelVoucher, shows the voucher as cancelled
        ' after the refresh.
        Assert.IsTrue(CBool(SelRowValue("isCancelled")))
    End Sub

    ''' <summary>
    ''' Reads a cell of the vouchers window's selected row from its private SelVoucher field.
    ''' </summary>
    Private Function SelRowValue(ByVal Col As String) As Object
        Return CType(Field(fVouchers, "SelVoucher"), DataGridViewRow).Cells(Col).Value
    End Function

    ''' <summary>Ακυρωτικό σημείωμα shows the cancellation with its reason.</summary>
    <Test>
    Public Sub CancellationNoteFromVouchers()
        Dim IdOutcome As Long = PayAPD(NewAPD("80"))
        CancelVoucher(IdOutcome, "Διπλή καταχώρηση")
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        ' Ακυρωτικό σημείωμα is only meaningful for a cancelled voucher, which CancelVoucher
        ' produced above.
        ContextClick(fVouchers, "mnuCancelReport")
        Dim Text As String = ReportText()
        StringAssert.Contains("Διπλή καταχώρηση", Text)
        StringAssert.Contains(CStr(IdOutcome), Text)
    End Sub

    ''' <summary>With a voucher's preview already open, Ακυρωτικό σημείωμα shows the note in that window.</summary>
    <Test>
    Public Sub CancellationNoteInOpenPreview()
        Dim IdOutcome As Long = PayAPD(NewAPD("85"))
        CancelVoucher(IdOutcome, "Λάθος δικαιούχος")
        SelectRow(OpenVouchers(), "idOutcome", IdOutcome)
        ContextClick(fVouchers, "mnuPrint")
        ' The preview from Επισκόπηση is still open, and the note must replace its page in the
        ' same frmReportView.
        ContextClick(fVouchers, "mnuCancelReport")
        StringAssert.Contains("Λάθος δικαιούχος", ReportText())
    End Sub

    ''' <summary>The cancellations index lists the payment cancellation and previews its note.</summary>
    <Test>
    Public Sub CancellationsIndex()
        Dim IdOutcome As Long = PayAPD(NewAPD("90"))
        CancelVoucher(IdOutcome, "Ακύρωση δοκιμής")
        Menu("mnuCancellations")
        WaitFor(Function() fCancellationIndex IsNot Nothing AndAlso fCancellationIndex.Visible, 10, "frmCancellationIndex")
        Ctl(Of Button)(fCancellationIndex, "btnSearch").PerformClick()
        Pump()
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fCancellationIndex, "grdCancellations")
        ' In the cancellations grid, idInvoice holds the voucher's idOutcome.
        SelectRow(Grid, "idInvoice", IdOutcome)
        ContextClick(fCancellationIndex, "mnuView")
        StringAssert.Contains("Ακύρωση δοκιμής", ReportText())
    End Sub

    ''' <summary>The cancellation's reason is edited from the cancellations index.</summary>
    <Test>
    Public Sub CancellationReasonEdited()
        Dim IdOutcome As Long = PayAPD(NewAPD("95"))
        CancelVoucher(IdOutcome, "Αρχική αιτιολογία")
        Menu("mnuCancellations")
        WaitFor(Function() fCancellationIndex IsNot Nothing AndAlso fCancellationIndex.Visible, 10, "frmCancellationIndex")
        Ctl(Of Button)(fCancellationIndex, "btnSearch").PerformClick()
        Pump()
        SelectRow(Ctl(Of DataGridView)(fCancellationIndex, "grdCancellations"), "idInvoice", IdOutcome)
        ' Editing from the index shows frmCancellation again. Its cancel button saves the new
        ' reason over the old one.
        WhenShown(Of frmCancellation)(Sub(F)
                                          Ctl(Of TextBox)(F, "txtReason").Text = "Νέα αιτιολογία"
                                          Ctl(Of Button)(F, "btnCancel").PerformClick()
                                      End Sub)
        Answer(DialogResult.Yes, DialogResult.No)
        ContextClick(fCancellationIndex, "mnuEdit")
        Assert.AreEqual("Νέα αιτιολογία", Scalar("SELECT Reason FROM tblInvoiceCancellations WHERE isOutcome=1 AND idInvoice=" & IdOutcome))
    End Sub
#End Region

#Region "O. Bills"
    ''' <summary>A new bill is stored with its type resolved from the typed text, unpaid.</summary>
    <Test>
    Public Sub BillRegistered()
        Dim Id As Long = NewBill("150")
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        StringAssert.Contains("Η καταχώρηση του παραστατικού ολοκληρώθηκε επιτυχώς.", String.Join("|", Messages))
        ' The join turns idInvoiceType back into its title, confirming that the typed text was
        ' matched to a stored type.
        Dim R As DataRow = Query("SELECT B.*, I.Title AS InvoiceTitle FROM tblBills B JOIN LookupInvoiceTypes I ON I.ID=B.idInvoiceType WHERE idBill=" & Id).Rows(0)
        Assert.AreEqual("Τιμολόγιο", R("InvoiceTitle"))
        Assert.AreEqual(150D, R("Amount"))
        Assert.AreEqual(IdSupplier, R("idSupplier"))
        Assert.IsFalse(CBool(R("isPaid")))
    End Sub

    ''' <summary>Refusals: no supplier/number, the reserved ΑΠ.Δ. type and a tax rate not allowed.</summary>
    <Test>
    Public Sub BillRefusals()
        Menu("mnuBill")
        WaitFor(Function() fBill IsNot Nothing AndAlso fBill.Visible, 10, "frmBill")
        ' The type title reserved for ΑΠ.Δ. is read from the form's private field and typed in, so
        ' the bill must be refused as using a reserved type.
        Ctl(Of ComboBox)(fBill, "cboInvoiceType").Text = CStr(Field(fBill, "APDTypeTitle"))
        ' 7% is not an accepted withholding rate.
        Ctl(Of TextBox)(fBill, "txtTaxPercent").Text = "7%"
        Ctl(Of TextBox)(fBill, "txtAmount").Text = "10"
        Ctl(Of TextBox)(fBill, "txtFPA").Text = "0"
        fBill.Save()
        Dim Text As String = String.Join("|", Messages)
        StringAssert.Contains("Δεν έχετε επιλέξει προμηθευτή.", Text)
        StringAssert.Contains("είναι δεσμευμένο", Text)
        ' No receipt number was typed, so the number check must complain as well.
        StringAssert.Contains("Το Αρ. παραστατικού", Text)
        StringAssert.Contains("Ο συντελεστής παρακράτησης φόρου δεν είναι αποδεκτός.", Text)
    End Sub

    ''' <summary>The bills draft lists a bill; "only unpaid" drops a paid one.</summary>
    <Test>
    Public Sub BillsIndexFilters()
        Dim Id As Long = NewBill("160")
        Dim Grid As DataGridView = OpenBills()
        Assert.IsTrue(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CLng(R.Cells("idBill").Value) = Id))
        ' A lower bound of 161 is one above the 160 € bill, which must drop out of the results.
        Ctl(Of TextBox)(fBills, "txtAmountFrom").Text = "161"
        Ctl(Of Button)(fBills, "btnSearch").PerformClick()
        Pump()
        Assert.IsFalse(Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CLng(R.Cells("idBill").Value) = Id))
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub

    ''' <summary>A bill paid in two vouchers: part payment keeps it unpaid, the second shows the history and pays the rest.</summary>
    <Test>
    Public Sub BillPaidInTwoVouchers()
        Dim Id As Long = NewBill("100", True)
        ' Two passes over the same bill. The first pays 40 €; the second (Nothing) leaves the
        ' amount the form proposes and opens the payment history first.
        For Each Part As String In {"40", Nothing}
            SelectRow(OpenBills(), "idBill", Id)
            ContextClick(fBills, "mnuOutcome")
            WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
            If Part IsNot Nothing Then
                Ctl(Of TextBox)(fOutcome, "txtAmount").Text = Part
            Else
                Ctl(Of Button)(fOutcome, "btnBillHistory").PerformClick()
                WaitFor(Function() fBillHistory IsNot Nothing AndAlso fBillHistory.Visible, 10, "frmBillHistory")
                ' The history must show the 40 € already paid, formatted as currency.
                StringAssert.Contains("ΠΛΗΡΩΘΗΚΑΝ: " & 40D.ToString("C"), Ctl(Of TextBox)(fBillHistory, "lblBill").Text)
            End If
            Answer(DialogResult.Yes, DialogResult.No)
            fOutcome.Save()
            Pump()
            Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
            ' After the part payment the bill stays unpaid, and after the second voucher it is
            ' paid, so isPaid matches whether this is the second pass.
            Assert.AreEqual(Part Is Nothing, CBool(Scalar("SELECT isPaid FROM tblBills WHERE idBill=" & Id)), String.Join("|", Messages))
            fOutcome.Close()
        Next
        ' The two vouchers together cover the full 100 €: 40 paid first, and the remaining 60
        ' second.
        Assert.AreEqual(100D, Scalar("SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & Id))
        ' Reopening frmOutcome on the second pass must not hit an "already open" message.
        StringAssert.DoesNotContain("already open", String.Join("|", Messages))
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM tblOutcomes WHERE idBill=" & Id & " AND idSupplier=" & IdSupplier))
        Dim Ids As List(Of Long) = Query("SELECT idOutcome FROM tblOutcomes WHERE idBill=" & Id).Rows.Cast(Of DataRow).Select(Function(R) CLng(R(0))).ToList()
        Assert.AreEqual(2, OpenVouchers().Rows.Cast(Of DataGridViewRow).Count(Function(R) Ids.Contains(CLng(R.Cells("idOutcome").Value))))
    End Sub

    ''' <summary>Two budgeted bills paid at once get a voucher each and are marked paid; an unbudgeted one is refused.</summary>
    <Test>
    Public Sub BillsPaidTogether()
        ' A and B are budgeted and C is not, so any selection that includes C must be refused.
        Dim A As Long = NewBill("31", True), B As Long = NewBill("32", True), C As Long = NewBill("33")
        Dim Grid As DataGridView = OpenBills()
        ' MultiSelect is turned on so more than one row can stay selected.
        Grid.MultiSelect = True
        Grid.ClearSelection()
        For Each Row As DataGridViewRow In Grid.Rows
            ' Assigning Selected on every row also clears the rows not wanted, leaving exactly A
            ' and C selected.
            Row.Selected = {A, C}.Contains(CLng(Row.Cells("idBill").Value))
        Next
        ContextClick(fBills, "mnuMultiOutcome")
        StringAssert.Contains("δεν έχουν στοιχεία προϋπολογισμού", String.Join("|", Messages))
        For Each Row As DataGridViewRow In Grid.Rows
            Row.Selected = {A, B}.Contains(CLng(Row.Cells("idBill").Value))
        Next
        ' frmOutcomeMulti is handled when it shows: the handler presses the button that creates
        ' the vouchers, then closes the window.
        WhenShown(Of frmOutcomeMulti)(Sub(F)
                                          Ctl(Of Button)(F, "btnCreateOutcomes").PerformClick()
                                          F.Close()
                                      End Sub)
        ContextClick(fBills, "mnuMultiOutcome")
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        ' One voucher is created for each of the two bills, and both bills are then marked paid.
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM tblOutcomes WHERE idBill IN (" & A & "," & B & ")"), String.Join("|", Messages))
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM tblBills WHERE isPaid=1 AND idBill IN (" & A & "," & B & ")"))
    End Sub

    ''' <summary>Διαγραφή removes an unlocked bill.</summary>
    <Test>
    Public Sub BillDeleted()
        Dim Id As Long = NewBill("170")
        ' NewBill leaves frmBill open, so it is closed before the bill is deleted from the index.
        fBill.Close()
        SelectRow(OpenBills(), "idBill", Id)
        ContextClick(fBills, "mnuDelete")
        Assert.AreEqual(0, Query("SELECT * FROM tblBills WHERE idBill=" & Id).Rows.Count)
    End Sub

    ''' <summary>The draft report and the payments-history report show the bill.</summary>
    <Test>
    Public Sub BillsReports()
        NewBill("180")
        OpenBills()
        ' Sends the draft report to frmBillsReport, whose viewer must show the bill's receipt
        ' number.
        ContextClick(fBills, "mnuView")
        WaitFor(Function() fBillsReport IsNot Nothing AndAlso fBillsReport.Visible, 10, "frmBillsReport")
        StringAssert.Contains("T180", Ctl(Of TextBox)(Ctl(Of Control)(fBillsReport, "VW1"), "txtPage").Text)
        ' The payments-history report goes to its own window, frmBillHistReport, with the same
        ' viewer layout.
        ContextClick(fBills, "mnuHistory")
        WaitFor(Function() fBillHistReport IsNot Nothing AndAlso fBillHistReport.Visible, 10, "frmBillHistReport")
        StringAssert.Contains("T180", Ctl(Of TextBox)(Ctl(Of Control)(fBillHistReport, "VW1"), "txtPage").Text)
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
    End Sub
#End Region
End Class
