Imports System.ComponentModel

''' <summary>
''' Withholding-tax, MTPY and IKA–ETAM statements and certificates, through their
''' windows under Εργαλεία → Φόροι και κρατήσεις, on a data file with an active financial year.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WithholdingTests
    Private Shared AFM As String

    ''' <summary>A kind of remittance statement: its window, the voucher it opens, its report, its tables.</summary>
    Private Class Kind
        Public MenuItem As String, Window As Func(Of Form), Voucher As Func(Of Form), Report As Func(Of Form), Viewer As String, Statements As String, Items As String
        ''' <summary>The withheld amount of a voucher (SQL on tblOutcomes) for this kind.</summary>
        Public Deduction As String
        ''' <summary>The withholding percent a payment carries for this kind (tax, MTPY or IKA).</summary>
        Public Tax As String = "", MTPY As String = "", IKA As String = ""
    End Class

    Private Shared ReadOnly TaxSt As New Kind With {.MenuItem = "mnuStatements", .Window = Function() fTaxStatements, .Voucher = Function() fOutcomeTax, .Report = Function() fStatementReport, .Viewer = "vwSuppliers", .Statements = "tblTaxStatements", .Items = "tblStatementItems", .Deduction = "TaxAmount", .Tax = "4"}
    Private Shared ReadOnly MTPYSt As New Kind With {.MenuItem = "mnuMTPY", .Window = Function() fMTPY, .Voucher = Function() fOutcomeMTPY, .Report = Function() fMTPYStatementReport, .Viewer = "VW1", .Statements = "MTPYStatements", .Items = "MTPYStatementItems", .Deduction = "MTPYAmount + MTPYStampAmount + MTPYOGAAmount", .MTPY = "4"}
    Private Shared ReadOnly IKASt As New Kind With {.MenuItem = "mnuIKA", .Window = Function() fIKA, .Voucher = Function() fOutcomeIKA, .Report = Function() fIKAStatementReport, .Viewer = "VW1", .Statements = "IKAStatements", .Items = "IKAStatementItems", .Deduction = "IKAEmployerAmount + IKAEmployeeAmount", .IKA = "10"}
    Private Shared ReadOnly TaxCert As New Kind With {.MenuItem = "mnuCertifs", .Window = Function() fTaxCertificates, .Report = Function() fTaxCertifReport, .Viewer = "VW1", .Statements = "tblTaxCertif", .Items = "tblTaxCertifItems", .Tax = "4"}
    Private Shared ReadOnly MTPYCert As New Kind With {.MenuItem = "mnuMTPYCertifs", .Window = Function() fMTPYCertificates, .Report = Function() fMTPYCertifReport, .Viewer = "VW1", .Statements = "MTPYCertif", .Items = "MTPYCertifItems", .MTPY = "4"}
    Private Shared ReadOnly IKACert As New Kind With {.MenuItem = "mnuIKACertifs", .Window = Function() fIKACertificates, .Report = Function() fIKACertifReport, .Viewer = "VW1", .Statements = "IKACertif", .Items = "IKACertifItems", .IKA = "10"}

    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
        If AFM Is Nothing Then AFM = NewDataFileWithYear() Else Connect(AFM)
    End Sub

    <TearDown>
    Public Sub Stop_()
        For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X IsNot fMain).ToList()
            F.Close()
        Next
        Disconnect()
    End Sub

#Region " Helpers "

    Private Function Scalar(ByVal Sql As String) As Object
        Return Query(Sql).Rows(0)(0)
    End Function

    ''' <summary>Opens a window from its menu item (or returns it when open).</summary>
    Private Function Open(ByVal K As Kind) As Form
        If K.Window() Is Nothing Then Menu(K.MenuItem)
        WaitFor(Function() K.Window() IsNot Nothing AndAlso K.Window().Visible, 10, K.MenuItem)
        Return K.Window()
    End Function

    ''' <summary>Right click → Item: the menu's Opening handler (which enables the items), then the item.</summary>
    Private Sub ContextClick(ByVal F As Form, ByVal Opening As String, ByVal Item As String)
        Invoke(F, Opening, Nothing, New CancelEventArgs())
        Dim M As ToolStripMenuItem = CType(Field(F, Item), ToolStripMenuItem)
        Assert.IsTrue(M.Enabled, Item & " disabled")
        M.PerformClick()
        Pump()
    End Sub

    ''' <summary>Selects the grid row whose column Col holds Value (fails if none).</summary>
    Private Sub SelectRow(ByVal Grid As DataGridView, ByVal Col As String, ByVal Value As Object)
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) Equals(CStr(R.Cells(Col).Value), CStr(Value))).Selected = True
        Pump(50)
    End Sub

    Private Function Has(ByVal Grid As DataGridView, ByVal Col As String, ByVal Value As Object) As Boolean
        Return Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) Equals(CStr(R.Cells(Col).Value), CStr(Value)))
    End Function

    ''' <summary>The text a report window's viewer shows.</summary>
    Private Function ReportText(ByVal K As Kind) As String
        WaitFor(Function() K.Report() IsNot Nothing AndAlso K.Report().Visible, 10, "report")
        Return CType(Field(Field(K.Report(), K.Viewer), "txtPage"), TextBox).Text
    End Function

    ''' <summary>A voucher's common fields: an outcome chapter, reason, document type and number, and the supplier picked in the list (double click).</summary>
    Private Sub FillVoucher(ByVal F As Form, ByVal Supplier As String)
        EnsureSupplier(Supplier)
        Dim Codes As ComboBox = Ctl(Of ComboBox)(F, "cboBudgetCodes")
        Codes.SelectedIndex = 1
        If CType(Codes.SelectedItem, cComboItem).IsCumulator Then Ctl(Of ComboBox)(F, "cboChild").SelectedIndex = 1
        Ctl(Of ComboBox)(F, "cboOutcomeType").Text = "Αμοιβή"
        Ctl(Of ComboBox)(F, "cboInvoiceType").Text = "Τιμολόγιο"
        Ctl(Of TextBox)(F, "txtReceipt").Text = "7"
        Ctl(Of Button)(F, "btnSuppliers").PerformClick()
        WaitFor(Function() fSuppliers IsNot Nothing AndAlso fSuppliers.Visible, 10, "supplier picker")
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fSuppliers, "grdSuppliers")
        SelectRow(Grid, "Title", Supplier)
        Invoke(fSuppliers, "grdSuppliers_CellDoubleClick", Grid, New DataGridViewCellEventArgs(1, Grid.SelectedRows(0).Index))
        Pump()
        Assert.IsNull(fSuppliers, "the picker closes")
    End Sub

    ''' <summary>Ταμείο → Ένταλμα πληρωμής of Amount with the withholding of kind K, saved; returns idOutcome.</summary>
    Private Function Pay(ByVal K As Kind, ByVal Supplier As String, Optional ByVal Amount As Decimal = 100D, Optional ByVal Tax As String = Nothing) As Long
        Menu("mnuCashPay")
        WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
        Dim F As frmOutcome = fOutcome
        FillVoucher(F, Supplier)
        Ctl(Of TextBox)(F, "txtFPA").Text = "0"
        Ctl(Of TextBox)(F, "txtAmount").Text = Amount.ToString()
        Ctl(Of DateTimePicker)(F, "DateBill").Checked = True
        Ctl(Of DateTimePicker)(F, "DateBill").Value = Ctl(Of DateTimePicker)(F, "DateOutcome").Value
        Ctl(Of TextBox)(F, "txtTaxPercent").Text = If(Tax, K.Tax)
        Ctl(Of TextBox)(F, "txtMTPYPercent").Text = K.MTPY
        Ctl(Of TextBox)(F, "txtIKAEmployerPercent").Text = K.IKA
        Ctl(Of TextBox)(F, "txtIKAEmployeePercent").Text = K.IKA
        Invoke(F, "CalculateTaxes")
        Answer(DialogResult.Yes, DialogResult.No)
        F.Save()
        F.Close()
        Pump()
        Return CLng(Scalar("SELECT MAX(idOutcome) FROM tblOutcomes"))
    End Function

    ''' <summary>Fills and saves a remittance voucher opened by a statements window (nothing shown after).</summary>
    Private Sub SaveVoucher(ByVal F As Form)
        FillVoucher(F, "Δημόσιο Ταμείο")
        Answer(DialogResult.Yes, DialogResult.No)
        Invoke(F, "Save")
        Pump()
    End Sub

    '''<summary>
    ''' Έκδοση νέας δήλωσης on the window of kind K (opened afresh, as it does not follow new
    ''' payments), its voucher saved; the voucher remits the sum of the deductions stated. Returns
    ''' the new statement's id.
    ''' </summary>
    Private Function IssueStatement(ByVal K As Kind) As Integer
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM " & K.Statements))
        If K.Window() IsNot Nothing Then K.Window().Close()
        Ctl(Of Button)(Open(K), "btnCreateStatement").PerformClick()
        WaitFor(Function() K.Voucher() IsNot Nothing AndAlso K.Voucher().Visible, 10, "statement voucher")
        SaveVoucher(K.Voucher())
        K.Voucher().Close()
        Assert.AreEqual(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM " & K.Statements)), String.Join(" | ", Messages))
        Dim Id As Integer = CInt(Scalar("SELECT MAX(idStatement) FROM " & K.Statements))
        Dim Stated As Object = Scalar("SELECT SUM(" & K.Deduction & ") FROM tblOutcomes WHERE idOutcome IN (SELECT idOutcome FROM " & K.Items & " WHERE idStatement = " & Id & ")")
        Dim Remitted As Object = Scalar("SELECT O.Amount FROM " & K.Statements & " S JOIN tblOutcomes O ON O.idOutcome = S.idOutcome WHERE S.idStatement = " & Id)
        Assert.AreEqual(Math.Round(CDec(Stated), 2), Math.Round(CDec(Remitted), 2))
        Return Id
    End Function

    ''' <summary>Cancelling a voucher: Εργαλεία → Ευρετήριο → Ενταλμάτων, the voucher's Ακύρωση with a reason.</summary>
    Private Sub CancelVoucher(ByVal IdOutcome As Long)
        If fVouchers Is Nothing Then Menu("mnuVouchers")
        WaitFor(Function() fVouchers IsNot Nothing AndAlso fVouchers.Visible, 10, "frmVouchers")
        Ctl(Of RadioButton)(fVouchers, "rdoOutcome").Checked = True
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        SelectRow(Ctl(Of DataGridView)(fVouchers, "grdVouchers"), "idOutcome", IdOutcome)
        WhenShown(Of frmCancellation)(Sub(F)
                                          Ctl(Of TextBox)(F, "txtReason").Text = "Λάθος"
                                          Ctl(Of Button)(F, "btnCancel").PerformClick()
                                      End Sub)
        Answer(DialogResult.Yes, DialogResult.No)
        ContextClick(fVouchers, "MNU_Opening", "mnuCancel")
        Assert.IsTrue(CBool(Scalar("SELECT isCancelled FROM tblOutcomes WHERE idOutcome = " & IdOutcome)), String.Join(" | ", Messages))
        fVouchers.Close()
    End Sub

    ''' <summary>History right-click → Επισκόπηση of a statement: the report shows Supplier.</summary>
    Private Sub ViewStatement(ByVal K As Kind, ByVal Id As Integer, ByVal Supplier As String)
        SelectRow(Ctl(Of DataGridView)(Open(K), "grdHistory"), "idStatement", Id)
        ContextClick(K.Window(), "MNU_Opening", "mnuView")
        StringAssert.Contains(Supplier, ReportText(K))
    End Sub

    ''' <summary>
    ''' History right-click → Διαγραφή: refused (item disabled) while the statement's voucher stands;
    ''' once it is cancelled the statement is deleted and its deductions are pending again.
    ''' </summary>
    Private Sub DeleteStatement(ByVal K As Kind, ByVal Id As Integer, ByVal Paid As Long)
        Dim Grid As DataGridView = Ctl(Of DataGridView)(Open(K), "grdHistory")
        SelectRow(Grid, "idStatement", Id)
        Invoke(K.Window(), "MNU_Opening", Nothing, New CancelEventArgs())
        Assert.IsFalse(CType(Field(K.Window(), "mnuDelete"), ToolStripMenuItem).Enabled)
        CancelVoucher(CLng(Scalar("SELECT idOutcome FROM " & K.Statements & " WHERE idStatement = " & Id)))
        Invoke(Open(K), "LoadStatements")
        SelectRow(Grid, "idStatement", Id)
        ContextClick(K.Window(), "MNU_Opening", "mnuDelete")
        Assert.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM " & K.Statements & " WHERE idStatement = " & Id)))
        Assert.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM " & K.Items & " WHERE idStatement = " & Id)))
        Assert.IsFalse(Has(Grid, "idStatement", Id))
        If Paid > 0 Then Assert.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM " & K.Items & " WHERE idOutcome = " & Paid)))
    End Sub

    ''' <summary>Εύρεση on a certificates window, the supplier selected in Μη εκδοθείσες.</summary>
    Private Function FindPending(ByVal K As Kind, ByVal Supplier As String) As DataGridView
        Ctl(Of Button)(Open(K), "btnSearch").PerformClick()
        Pump()
        Return Ctl(Of DataGridView)(K.Window(), "grdPendings")
    End Function

    ''' <summary>Μη εκδοθείσες right-click → Έκδοση βεβαίωσης for Supplier (printed when Print). Returns idCertif.</summary>
    Private Function IssueCertificate(ByVal K As Kind, ByVal Supplier As String, Optional ByVal Print As Boolean = False) As Integer
        SelectRow(FindPending(K, Supplier), "Title", Supplier)
        Answer(DialogResult.Yes, If(Print, DialogResult.Yes, DialogResult.No))
        ContextClick(K.Window(), "MNUPendings_Opening", "mnuCreateCertif")
        Return CInt(Scalar("SELECT C.idCertif FROM " & K.Statements & " C JOIN LookupSuppliers S ON S.idSupplier = C.idSupplier WHERE S.Title = '" & Supplier & "'"))
    End Function

#End Region

#Region " T. Withholding tax "

    ''' <summary>The month's pending tax is listed; Έκδοση νέας δήλωσης saves the voucher and a statement taking it.</summary>
    <Test>
    Public Sub TaxStatementWithVoucher()
        Dim Paid As Long = Pay(TaxSt, "Προμηθευτής Φόρου")
        Assert.IsTrue(Has(Ctl(Of DataGridView)(Open(TaxSt), "grdSuppliers"), "Company", "Προμηθευτής Φόρου"))
        Dim Id As Integer = IssueStatement(TaxSt)
        Assert.AreEqual(1, CInt(Scalar("SELECT COUNT(*) FROM tblStatementItems WHERE idStatement = " & Id & " AND idOutcome = " & Paid)))
        Assert.AreEqual(Date.Now.Month, CInt(Scalar("SELECT StatmentMonth FROM tblTaxStatements WHERE idStatement = " & Id)))
    End Sub

    ''' <summary>The remittance voucher is saved with its document dated on the voucher's own day (date box ticked).</summary>
    <Test>
    Public Sub TaxVoucherWithSameDayDocument()
        Pay(TaxSt, "Προμηθευτής Αυθημερόν")
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblTaxStatements"))
        If fTaxStatements IsNot Nothing Then fTaxStatements.Close()
        Ctl(Of Button)(Open(TaxSt), "btnCreateStatement").PerformClick()
        WaitFor(Function() fOutcomeTax IsNot Nothing AndAlso fOutcomeTax.Visible, 10, "frmOutcomeTax")
        Ctl(Of DateTimePicker)(fOutcomeTax, "DateBill").Checked = True
        SaveVoucher(fOutcomeTax)
        Assert.AreEqual(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM tblTaxStatements")), String.Join(" | ", Messages))
    End Sub

    ''' <summary>A supplier whose category is gone cannot be read: the remittance voucher is refused as having no supplier.</summary>
    <Test>
    Public Sub TaxVoucherRefusedForUnreadableSupplier()
        Pay(TaxSt, "Προμηθευτής Φόρου")
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblTaxStatements"))
        If fTaxStatements IsNot Nothing Then fTaxStatements.Close()
        Ctl(Of Button)(Open(TaxSt), "btnCreateStatement").PerformClick()
        WaitFor(Function() fOutcomeTax IsNot Nothing AndAlso fOutcomeTax.Visible, 10, "frmOutcomeTax")
        FillVoucher(fOutcomeTax, "Ταμείο Χωρίς Κατηγορία")
        Exec("UPDATE LookupSuppliers SET idCategory=0 WHERE Title = 'Ταμείο Χωρίς Κατηγορία'")
        fOutcomeTax.InitSupplier(CInt(Scalar("SELECT idSupplier FROM LookupSuppliers WHERE Title = 'Ταμείο Χωρίς Κατηγορία'")))
        Answer(DialogResult.OK, DialogResult.Yes, DialogResult.No)
        Invoke(fOutcomeTax, "Save")
        Pump()
        StringAssert.Contains("Δεν έχετε επιλέξει προμηθευτή.", String.Join(" | ", Messages))
        Assert.AreEqual(Before, CInt(Scalar("SELECT COUNT(*) FROM tblTaxStatements")))
    End Sub

    ''' <summary>Επισκόπηση of a tax statement shows its companies table.</summary>
    <Test>
    Public Sub ViewTaxStatement()
        Pay(TaxSt, "Προμηθευτής Προβολής")
        ViewStatement(TaxSt, IssueStatement(TaxSt), "Προμηθευτής Προβολής")
    End Sub

    ''' <summary>A tax statement is deleted once its voucher is cancelled, not before.</summary>
    <Test>
    Public Sub DeleteTaxStatement()
        Dim Paid As Long = Pay(TaxSt, "Προμηθευτής Διαγραφής")
        DeleteStatement(TaxSt, IssueStatement(TaxSt), Paid)
    End Sub

    ''' <summary>
    ''' Rules, on a data file of its own: the monthly statement lists only ordinary-rate
    ''' tax of the chosen month, the provisional one takes only free-lance (20 %) tax as free-lance income.
    ''' </summary>
    <Test>
    Public Sub TaxPurposesSplitBetweenStatements()
        Disconnect()
        NewDataFileWithYear()
        Pay(TaxSt, "Προμηθευτής Αγαθών", 100D, "4")
        Dim Free As DataRow = CType(Field(Calculate(), "tblCategories"), DataTable).Rows(2)
        Assert.AreEqual(0D, CDec(Free("GrossWages")))
        Pay(TaxSt, "Ελεύθερος Επαγγελματίας", 300D, "20")
        Free = CType(Field(Calculate(), "tblCategories"), DataTable).Rows(2)
        Assert.AreEqual(300D, CDec(Free("GrossWages")))
        Assert.AreEqual(60D, CDec(Free("TaxAmount")))
        Dim Pending As DataGridView = Ctl(Of DataGridView)(Open(TaxSt), "grdSuppliers")
        Assert.IsTrue(Has(Pending, "Company", "Προμηθευτής Αγαθών"))
        Assert.IsFalse(Has(Pending, "Company", "Ελεύθερος Επαγγελματίας"))
        Dim Months As ComboBox = Ctl(Of ComboBox)(fTaxStatements, "cboMonth")
        If Months.Items.Count > 1 Then
            Months.SelectedIndex = Months.Items.Count - 2
            Pump()
            Assert.IsFalse(Has(Pending, "Company", "Προμηθευτής Αγαθών"))
        End If
    End Sub

    ''' <summary>Προσωρινές δηλώσεις opened afresh, Υπολογισμός clicked.</summary>
    Private Function Calculate() As frmTaxTempStatements
        If fTaxTempStatements IsNot Nothing Then fTaxTempStatements.Close()
        Menu("mnuTempStatements")
        WaitFor(Function() fTaxTempStatements IsNot Nothing AndAlso fTaxTempStatements.Visible, 10, "frmTaxTempStatements")
        Ctl(Of Button)(fTaxTempStatements, "btnCalculate").PerformClick()
        Return fTaxTempStatements
    End Function

    ''' <summary>Προσωρινές δηλώσεις: Υπολογισμός, the details, Έκδοση νέας προσωρινής δήλωσης and its voucher. Returns idStatement.</summary>
    Private Function IssueTempStatement(ByVal Objective As String) As Integer
        Pay(TaxSt, "Ελεύθερος Επαγγελματίας", 200D, "20")
        Dim W As frmTaxTempStatements = Calculate()
        Ctl(Of TextBox)(W, "txtObjective").Text = Objective
        Ctl(Of TextBox)(W, "txtAccName").Text = "Λογιστής Δοκιμής"
        Ctl(Of DateTimePicker)(W, "DateStatement").Checked = True
        Ctl(Of Button)(W, "btnCreateStatement").PerformClick()
        WaitFor(Function() fOutcomeTaxTemp IsNot Nothing AndAlso fOutcomeTaxTemp.Visible, 10, "frmOutcomeTaxTemp")
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblTaxTempStatements"))
        SaveVoucher(fOutcomeTaxTemp)
        Assert.AreEqual(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM tblTaxTempStatements")), String.Join(" | ", Messages))
        Return CInt(Scalar("SELECT MAX(idStatement) FROM tblTaxTempStatements"))
    End Function

    ''' <summary>A provisional statement is saved with its remittance voucher of the computed total.</summary>
    <Test>
    Public Sub TempStatementWithVoucher()
        Dim Id As Integer = IssueTempStatement("Αμοιβές διμήνου")
        Dim S As DataRow = Query("SELECT T.Objective, T.AccName, O.Amount FROM tblTaxTempStatements T JOIN tblOutcomes O ON O.idOutcome = T.idOutcome WHERE T.idStatement = " & Id).Rows(0)
        Assert.AreEqual("Αμοιβές διμήνου", S("Objective"))
        Assert.AreEqual("Λογιστής Δοκιμής", S("AccName"))
        Assert.AreEqual(CDec(Scalar("SELECT SUM(TaxAmount) FROM tblOutcomes WHERE isCancelled = 0 AND TaxPercent = 20")), CDec(S("Amount")))
        Assert.IsNull(fOutcomeTaxTemp)
        Assert.IsTrue(Has(Ctl(Of DataGridView)(fTaxTempStatements, "grdHistory"), "idStatement", Id))
    End Sub

    ''' <summary>Επισκόπηση of a provisional statement shows it, with the free-lance tax only (not the ordinary-rate one).</summary>
    <Test>
    Public Sub ViewTempStatement()
        Pay(TaxSt, "Προμηθευτής Αγαθών", 500D, "4")
        Dim Id As Integer = IssueTempStatement("Προς προβολή")
        SelectRow(Ctl(Of DataGridView)(fTaxTempStatements, "grdHistory"), "idStatement", Id)
        ContextClick(fTaxTempStatements, "MNU_Opening", "mnuView")
        Dim Text As String = ReportText(New Kind With {.Report = Function() fStatementTempReport, .Viewer = "vwStatement"})
        StringAssert.Contains("Προς προβολή", Text)
        StringAssert.Contains("20,00%", Text)
        StringAssert.Contains(CDec(Scalar("SELECT SUM(TaxAmount) FROM tblOutcomes WHERE isCancelled = 0 AND TaxPercent = 20")).ToString("N2"), Text)
    End Sub

    ''' <summary>Επεξεργασία of a provisional statement saves its details; an empty subject is refused.</summary>
    <Test>
    Public Sub EditTempStatement()
        Dim Id As Integer = IssueTempStatement("Πριν")
        SelectRow(Ctl(Of DataGridView)(fTaxTempStatements, "grdHistory"), "idStatement", Id)
        ContextClick(fTaxTempStatements, "MNU_Opening", "mnuEdit")
        WaitFor(Function() fTempTaxStatement IsNot Nothing AndAlso fTempTaxStatement.Visible, 10, "frmTempTaxStatement")
        Dim Subject As TextBox = Ctl(Of TextBox)(fTempTaxStatement, "txtObjective")
        Assert.AreEqual("Πριν", Subject.Text)
        Subject.Text = ""
        fTempTaxStatement.Save()
        StringAssert.Contains("Δεν έχετε συμπληρώσει το αντικείμενο", Messages.Last())
        Subject.Text = "Μετά"
        fTempTaxStatement.Save()
        StringAssert.Contains("ολοκληρώθηκε με επιτυχία", Messages.Last())
        Assert.AreEqual("Μετά", Scalar("SELECT Objective FROM tblTaxTempStatements WHERE idStatement = " & Id))
    End Sub

    ''' <summary>A provisional statement is deleted once its voucher is cancelled, not before.</summary>
    <Test>
    Public Sub DeleteTempStatement()
        Dim Id As Integer = IssueTempStatement("Προς διαγραφή")
        Dim Temp As New Kind With {.MenuItem = "mnuTempStatements", .Window = Function() fTaxTempStatements, .Statements = "tblTaxTempStatements", .Items = "tblTaxTempStatementItems"}
        DeleteStatement(Temp, Id, 0)
    End Sub

    ''' <summary>A supplier's withheld tax is certified: it moves to Εκδοθείσες and the certificate shows.</summary>
    <Test>
    Public Sub IssueTaxCertificate()
        Pay(TaxCert, "Βεβαίωση Φόρου")
        Dim Id As Integer = IssueCertificate(TaxCert, "Βεβαίωση Φόρου", True)
        StringAssert.Contains("Βεβαίωση Φόρου", ReportText(TaxCert))
        Assert.IsTrue(Has(Ctl(Of DataGridView)(fTaxCertificates, "grdCompleted"), "idCertif", Id))
        Assert.IsFalse(Has(Ctl(Of DataGridView)(fTaxCertificates, "grdPendings"), "Title", "Βεβαίωση Φόρου"))
    End Sub

    ''' <summary>Επισκόπηση of an issued tax certificate.</summary>
    <Test>
    Public Sub ViewTaxCertificate()
        ViewCertificate(TaxCert, "Προβολή Βεβαίωσης Φόρου")
    End Sub

    ''' <summary>Deleting a tax certificate puts the supplier back in Μη εκδοθείσες.</summary>
    <Test>
    Public Sub DeleteTaxCertificate()
        DeleteCertificate(TaxCert, "Διαγραφή Βεβαίωσης Φόρου")
    End Sub

    Private Sub ViewCertificate(ByVal K As Kind, ByVal Supplier As String)
        Pay(K, Supplier)
        Dim Id As Integer = IssueCertificate(K, Supplier)
        SelectRow(Ctl(Of DataGridView)(K.Window(), "grdCompleted"), "idCertif", Id)
        ContextClick(K.Window(), "MNUCompleted_Opening", "mnuView")
        StringAssert.Contains(Supplier, ReportText(K))
    End Sub

    Private Sub DeleteCertificate(ByVal K As Kind, ByVal Supplier As String)
        Pay(K, Supplier)
        Dim Id As Integer = IssueCertificate(K, Supplier)
        SelectRow(Ctl(Of DataGridView)(K.Window(), "grdCompleted"), "idCertif", Id)
        ContextClick(K.Window(), "MNUCompleted_Opening", "mnuDelete")
        Assert.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM " & K.Statements & " WHERE idCertif = " & Id)))
        Assert.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM " & K.Items & " WHERE idCertif = " & Id)))
        Assert.IsTrue(Has(Ctl(Of DataGridView)(K.Window(), "grdPendings"), "Title", Supplier))
    End Sub

    ''' <summary>
    ''' Rules: a certificate sums the supplier's withheld tax over its vouchers of the year
    ''' (cancelled ones left out), and only that supplier leaves Μη εκδοθείσες.
    ''' </summary>
    <Test>
    Public Sub CertificateSumsPerSupplier()
        Pay(TaxCert, "Συνεργάτης Α", 100D)
        Pay(TaxCert, "Συνεργάτης Α", 200D)
        CancelVoucher(Pay(TaxCert, "Συνεργάτης Α", 500D))
        Pay(TaxCert, "Συνεργάτης Β", 50D)
        Dim Pending As DataGridView = FindPending(TaxCert, "Συνεργάτης Α")
        SelectRow(Pending, "Title", "Συνεργάτης Α")
        Assert.AreEqual(12D, CDec(Pending.SelectedRows(0).Cells("TaxSum").Value))
        Dim Id As Integer = IssueCertificate(TaxCert, "Συνεργάτης Α")
        Assert.AreEqual(2, CInt(Scalar("SELECT COUNT(*) FROM tblTaxCertifItems WHERE idCertif = " & Id)))
        SelectRow(Ctl(Of DataGridView)(fTaxCertificates, "grdCompleted"), "idCertif", Id)
        Assert.AreEqual(12D, CDec(Ctl(Of DataGridView)(fTaxCertificates, "grdCompleted").SelectedRows(0).Cells("TaxAmount").Value))
        Assert.IsFalse(Has(Pending, "Title", "Συνεργάτης Α"))
        Assert.IsTrue(Has(Pending, "Title", "Συνεργάτης Β"))
    End Sub

#End Region

#Region " U. MTPY "

    ''' <summary>The pending MTPY deductions are listed; the statement with its voucher takes them.</summary>
    <Test>
    Public Sub MTPYStatementWithVoucher()
        Dim Paid As Long = Pay(MTPYSt, "Ηλεκτρολόγος Α")
        Assert.AreEqual(4.14D, CDec(Scalar("SELECT " & MTPYSt.Deduction & " FROM tblOutcomes WHERE idOutcome = " & Paid)))
        Assert.IsTrue(Has(Ctl(Of DataGridView)(Open(MTPYSt), "grdOutcomes"), "idOutcome", Paid))
        Dim Id As Integer = IssueStatement(MTPYSt)
        Assert.AreEqual(1, CInt(Scalar("SELECT COUNT(*) FROM MTPYStatementItems WHERE idStatement = " & Id & " AND idOutcome = " & Paid)))
    End Sub

    ''' <summary>Επισκόπηση of an MTPY statement lists its vouchers.</summary>
    <Test>
    Public Sub ViewMTPYStatement()
        Pay(MTPYSt, "Ηλεκτρολόγος Προβολής")
        ViewStatement(MTPYSt, IssueStatement(MTPYSt), "Ηλεκτρολόγος Προβολής")
    End Sub

    ''' <summary>An MTPY statement is deleted once its voucher is cancelled, not before.</summary>
    <Test>
    Public Sub DeleteMTPYStatement()
        Dim Paid As Long = Pay(MTPYSt, "Ηλεκτρολόγος Διαγραφής")
        DeleteStatement(MTPYSt, IssueStatement(MTPYSt), Paid)
        Assert.IsTrue(Has(Ctl(Of DataGridView)(fMTPY, "grdOutcomes"), "idOutcome", Paid))
    End Sub

    ''' <summary>
    ''' Rules: a statement takes every pending deduction and no other (not a cancelled voucher's,
    ''' not one already stated); a stated deduction leaves the pending list; with none pending no
    ''' statement can be started.
    ''' </summary>
    <Test>
    Public Sub StatementsTakeOnlyPendingDeductions()
        Dim First As Long = Pay(MTPYSt, "Υδραυλικός")
        Dim Cancelled As Long = Pay(MTPYSt, "Υδραυλικός")
        CancelVoucher(Cancelled)
        Dim Pending As DataGridView = Ctl(Of DataGridView)(Open(MTPYSt), "grdOutcomes")
        Assert.IsTrue(Has(Pending, "idOutcome", First))
        Assert.IsFalse(Has(Pending, "idOutcome", Cancelled))
        Dim S1 As Integer = IssueStatement(MTPYSt)
        Assert.AreEqual(0, Ctl(Of DataGridView)(fMTPY, "grdOutcomes").Rows.Count)
        Assert.IsFalse(Ctl(Of Button)(fMTPY, "btnCreateStatement").Enabled)
        Dim Second As Long = Pay(MTPYSt, "Υδραυλικός")
        Dim S2 As Integer = IssueStatement(MTPYSt)
        Assert.AreEqual(New Object() {First}, Query("SELECT idOutcome FROM MTPYStatementItems WHERE idStatement = " & S1).Rows.Cast(Of DataRow).Select(Function(R) CObj(CLng(R(0)))).ToArray())
        Assert.AreEqual(New Object() {Second}, Query("SELECT idOutcome FROM MTPYStatementItems WHERE idStatement = " & S2).Rows.Cast(Of DataRow).Select(Function(R) CObj(CLng(R(0)))).ToArray())
    End Sub

    ''' <summary>
    ''' Rules: the remittance voucher is refused without code, reason, supplier, document type
    ''' and number (no statement made), and once saved it is not saved again.
    ''' </summary>
    <Test>
    Public Sub RemittanceVoucherRefusals()
        Pay(MTPYSt, "Ηλεκτρολόγος Ελέγχου")
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM MTPYStatements"))
        Ctl(Of Button)(Open(MTPYSt), "btnCreateStatement").PerformClick()
        WaitFor(Function() fOutcomeMTPY IsNot Nothing AndAlso fOutcomeMTPY.Visible, 10, "frmOutcomeMTPY")
        fOutcomeMTPY.Save()
        For Each Reason As String In {"κεφάλαιο προϋπολογισμού", "την αιτιολογία", "προμηθευτή", "είδος παραστατικού", "Αρ. παραστατικού"}
            StringAssert.Contains(Reason, Messages.Last())
        Next
        Assert.AreEqual(Before, CInt(Scalar("SELECT COUNT(*) FROM MTPYStatements")))
        SaveVoucher(fOutcomeMTPY)
        Assert.AreEqual(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM MTPYStatements")))
        fOutcomeMTPY.Save()
        Assert.AreEqual("Η δήλωση έχει ήδη καταχωρηθεί", Messages.Last())
        Assert.AreEqual(Before + 1, CInt(Scalar("SELECT COUNT(*) FROM MTPYStatements")))
    End Sub

    ''' <summary>An MTPY certificate is issued for the supplier and shown.</summary>
    <Test>
    Public Sub IssueMTPYCertificate()
        Pay(MTPYCert, "Βεβαίωση ΜΤΠΥ")
        IssueCertificate(MTPYCert, "Βεβαίωση ΜΤΠΥ", True)
        StringAssert.Contains("Βεβαίωση ΜΤΠΥ", ReportText(MTPYCert))
    End Sub

    ''' <summary>Επισκόπηση of an issued MTPY certificate.</summary>
    <Test>
    Public Sub ViewMTPYCertificate()
        ViewCertificate(MTPYCert, "Προβολή Βεβαίωσης ΜΤΠΥ")
    End Sub

    ''' <summary>Deleting an MTPY certificate puts the supplier back in Μη εκδοθείσες.</summary>
    <Test>
    Public Sub DeleteMTPYCertificate()
        DeleteCertificate(MTPYCert, "Διαγραφή Βεβαίωσης ΜΤΠΥ")
    End Sub

#End Region

#Region " V. IKA–ETAM "

    ''' <summary>The pending IKA deductions are listed; the statement with its voucher takes them.</summary>
    <Test>
    Public Sub IKAStatementWithVoucher()
        Dim Paid As Long = Pay(IKASt, "Τεχνίτης Α")
        Assert.IsTrue(Has(Ctl(Of DataGridView)(Open(IKASt), "grdOutcomes"), "idOutcome", Paid))
        Dim Id As Integer = IssueStatement(IKASt)
        Assert.AreEqual(1, CInt(Scalar("SELECT COUNT(*) FROM IKAStatementItems WHERE idStatement = " & Id & " AND idOutcome = " & Paid)))
    End Sub

    ''' <summary>Επισκόπηση of an IKA statement lists its vouchers.</summary>
    <Test>
    Public Sub ViewIKAStatement()
        Pay(IKASt, "Τεχνίτης Προβολής")
        ViewStatement(IKASt, IssueStatement(IKASt), "Τεχνίτης Προβολής")
    End Sub

    ''' <summary>An IKA statement is deleted once its voucher is cancelled, not before.</summary>
    <Test>
    Public Sub DeleteIKAStatement()
        Dim Paid As Long = Pay(IKASt, "Τεχνίτης Διαγραφής")
        DeleteStatement(IKASt, IssueStatement(IKASt), Paid)
    End Sub

    ''' <summary>An IKA certificate is issued for the supplier and shown.</summary>
    <Test>
    Public Sub IssueIKACertificate()
        Pay(IKACert, "Βεβαίωση ΙΚΑ")
        IssueCertificate(IKACert, "Βεβαίωση ΙΚΑ", True)
        StringAssert.Contains("Βεβαίωση ΙΚΑ", ReportText(IKACert))
    End Sub

    ''' <summary>Επισκόπηση of an issued IKA certificate.</summary>
    <Test>
    Public Sub ViewIKACertificate()
        ViewCertificate(IKACert, "Προβολή Βεβαίωσης ΙΚΑ")
    End Sub

    ''' <summary>Deleting an IKA certificate puts the supplier back in Μη εκδοθείσες.</summary>
    <Test>
    Public Sub DeleteIKACertificate()
        DeleteCertificate(IKACert, "Διαγραφή Βεβαίωσης ΙΚΑ")
    End Sub

#End Region
End Class
