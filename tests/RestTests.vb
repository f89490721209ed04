''' <summary>
''' The rest of the workflow with external units and of the collection receipts, behind the
''' licence check, on data files with an active financial year. Receipts to Excel need Jet OLE DB,
''' which Mono lacks: no test.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RestTests
    ''' <summary>
    ''' Holds the return of NewDataFileWithYear for the receipts file. Because it is Shared, it
    ''' outlives each test in the fixture. FeeTemplate creates the file only while this is Nothing
    ''' and reconnects to it afterwards, so all receipt tests share one data file.
    ''' </summary>
    Private Shared ReceiptAFM As String

    ''' <summary>
    ''' NUnit runs this before every test, so each test starts from StartProgram followed by Reset.
    ''' </summary>
    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        ' ToList copies the matching forms first, because closing a form removes it from
        ' Application.OpenForms and would change the collection while it is being enumerated.
        ' fMain and hidden forms are left open.
        For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X IsNot fMain AndAlso X.Visible).ToList()
            F.Close()
        Next
        ' Pump runs between closing the windows and Disconnect, so the closes are handled before
        ' the connection goes.
        Pump()
        Disconnect()
    End Sub

    ''' <summary>Clicks a main-window menu item and waits for the window of type T it opens.</summary>
    Private Function Open(Of T As Form)(ByVal MenuName As String) As T
        ' The caller gets the form only after it is visible. A caller that uses the result right
        ' after Menu could otherwise find no form.
        Menu(MenuName)
        Return Shown(Of T)()
    End Function

    Private Function Shown(Of T As Form)() As T
        ' Waits up to 10 for any visible form of type T, with the type name as the label. It then
        ' returns the first open form of that type, visible or not.
        WaitFor(Function() Application.OpenForms.OfType(Of T).Any(Function(F) F.Visible), 10, GetType(T).Name)
        Pump()
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    ''' <summary>The text a report window's viewer shows.</summary>
    Private Function ViewerText(ByVal F As Control) As String
        ' Searches depth first through the child controls. It returns the txtPage text of the
        ' first StiViewerControl it meets, or Nothing when the tree holds none. A Nothing from a
        ' branch moves the search on to the next sibling.
        For Each C As Control In F.Controls
            ' txtPage is read through Field, so it need not be public on the viewer.
            If TypeOf C Is Stimulsoft.Report.Viewer.StiViewerControl Then Return CType(Field(C, "txtPage"), TextBox).Text
            Dim Inner As String = ViewerText(C)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    Private Function Count(ByVal Sql As String) As Integer
        ' Returns the first cell of the first row as an Integer. Tests also use it to read single
        ' values such as ReceiptNum or idIncome, not only COUNT(*). An empty result fails on
        ' Rows(0), and a NULL cell fails in CInt.
        Return CInt(Query(Sql).Rows(0)(0))
    End Function

#Region "Z. Workflow with external units"

    ''' <summary>Adds unit TA01 through frmWFAssignments' New (modal frmWFLabor) and pastes the first two codes on it.</summary>
    Private Function UnitWithCodes() As frmWFAssignments
        Dim F As frmWFAssignments = Open(Of frmWFAssignments)("mnuAssignments")
        ' The handler is registered before CreateNew because frmWFLabor is modal. CreateNew does
        ' not return until the dialog closes, so the fields must be filled and saved from inside
        ' the handler. L is closed only if saving left it visible.
        WhenShown(Of frmWFLabor)(Sub(L)
                                     Ctl(Of TextBox)(L, "txtTitle").Text = "Τμήμα Α"
                                     Ctl(Of TextBox)(L, "txtCode").Text = "TA01"
                                     Ctl(Of TextBox)(L, "txtPSW").Text = "secret1"
                                     Ctl(Of TextBox)(L, "txtRepresentative").Text = "Γ. Δημητρίου"
                                     Ctl(Of Button)(L, "btnSave").PerformClick()
                                     If L.Visible Then L.Close()
                                 End Sub)
        F.CreateNew()
        Pump()
        Dim Codes As ListView = Ctl(Of ListView)(F, "lstBudgetCodes")
        ' Selects the first two budget codes, so the list needs at least two items. mnuCopy takes
        ' the selection, and mnuPaste adds the codes to the node selected just before it, which is
        ' unit TA01.
        Codes.Items(0).Selected = True
        Codes.Items(1).Selected = True
        Invoke(F, "mnuCopy_Click", Nothing, EventArgs.Empty)
        Ctl(Of TreeView)(F, "trAssignments").SelectedNode = UnitNode(F)
        Invoke(F, "mnuPaste_Click", Nothing, EventArgs.Empty)
        Pump()
        Return F
    End Function

    Private Function UnitNode(ByVal F As frmWFAssignments) As clsLabor
        ' Every top-level node of trAssignments is cast to clsLabor. The first one whose text
        ' contains the unit title is returned, and First fails when no unit has that title.
        Return Ctl(Of TreeView)(F, "trAssignments").Nodes.Cast(Of clsLabor).First(Function(N) N.Text.Contains("Τμήμα Α"))
    End Function

    Private Sub Upload(ByVal F As frmWFAssignments)
        Invoke(F, "mnuSendChanges_Click", Nothing, EventArgs.Empty)
        ' Upload is complete only when the success message appears in Messages, within 30.
        ' Otherwise WaitFor ends with the label "upload".
        WaitFor(Function() Messages.Contains("Η αποστολή των δεδομένων ολοκληρώθηκε με επιτυχία."), 30, "upload")
    End Sub

    ''' <summary>
    ''' The unit submits an outcome on its Item-th code to the workflow service through the program's
    ''' own proxy (UploadOutcome), as the unit's program does.
    ''' </summary>
    Private Sub UnitSubmits(ByVal IdOutcome As Integer, ByVal Amount As Decimal, Optional ByVal Item As Integer = 0)
        ' Rows(Item), ordered by idItem, picks the unit's Item-th assigned code. With the two
        ' codes from UnitWithCodes, Item 0 gives the first code and Item 1 the second. Column 0 is
        ' the unit's idLabor and column 1 its idDrawingBudget.
        Dim Unit As DataRow = Query("SELECT L.idLabor, I.idDrawingBudget FROM WorkFlowLabors L JOIN WorkFlowItems I ON I.idLabor=L.idLabor ORDER BY I.idItem").Rows(Item)
        Dim DS As New DataSet
        Dim Outcomes As DataTable = DS.Tables.Add("Outcomes")
        For Each C As String In {"idOutcome", "idLabor", "idBudget", "idDrawingBudget", "idOutcomeType", "idInvoiceType", "DateBill", "Amount", "FPA", "SupAFM", "Receipt", "Comments"}
            ' SupAFM, Receipt and Comments are strings, Amount and FPA are Decimal, and every
            ' other column is Long. That includes DateBill, which is why the row below stores
            ' Date.Today.ToFileTime, a Long, in it.
            Outcomes.Columns.Add(C, If(C = "SupAFM" OrElse C = "Receipt" OrElse C = "Comments", GetType(String), If(C = "Amount" OrElse C = "FPA", GetType(Decimal), GetType(Long))))
        Next
        ' The values follow the column order of the loop above. The outcome type is the lowest ID
        ' in LookupOutcomeTypes, FPA is 0, and the supplier AFM matches the single row added to
        ' Suppliers below.
        Outcomes.Rows.Add(IdOutcome, Unit(0), Organization.Budget.IdBudget, Unit(1), Query("SELECT MIN(ID) FROM LookupOutcomeTypes").Rows(0)(0), InvoiceType(), Date.Today.ToFileTime, Amount, 0, "094014201", "Τιμ. 15", "Χαρτί")
        Dim Suppliers As DataTable = DS.Tables.Add("Suppliers")
        For Each C As String In {"AFM", "Representative", "Category", "Supplier", "Email", "WebSite", "Address", "DOY", "CompanyType", "Phone", "Fax", "Mobile"}
            Suppliers.Columns.Add(C, GetType(String))
        Next
        Suppliers.Rows.Add("094014201", "", "Χαρτοπωλεία", "Χαρτικά ΑΕ", "", "", "Οδός 2", "Α' Αθηνών", "ΑΕ", "", "", "")
        ' The proxy type is loaded from the program's own assembly by name. UploadOutcome is then
        ' called late bound on an Object, with the organisation's AFM, the unit id, the DataSet,
        ' the access code and WFPassword.
        Dim Service As Object = Activator.CreateInstance(GetType(frmMain).Assembly.GetType("ZenraLia.WFlow.workflow"))
        Service.UploadOutcome(Organization.AFM, CInt(Unit(0)), DS, Organization.WFAccessCode, WFPassword)
    End Sub

    Private Function InvoiceType() As Object
        ' Returns the lowest ID among invoice types with isForAPD=0, as an untyped value that goes
        ' straight into a DataRow.
        Return Query("SELECT MIN(ID) FROM LookupInvoiceTypes WHERE isForAPD=0").Rows(0)(0)
    End Function

    ''' <summary>Έλεγχος και παραλαβή in frmWFSendReceive, then Εύρεση.</summary>
    Private Function Receive() As frmWFSendReceive
        Dim F As frmWFSendReceive = Open(Of frmWFSendReceive)("mnuSendReceive")
        Ctl(Of Button)(F, "btnReceive").PerformClick()
        ' StartsWith is used because the receive message may continue past its first sentence.
        ' Search then fills grdItems with what was received.
        WaitFor(Function() Messages.Any(Function(M) M.StartsWith("Η λήψη των κινήσεων ολοκληρώθηκε με επιτυχία.")), 30, "receive")
        Return Search(F)
    End Function

    Private Function Search(ByVal F As frmWFSendReceive) As frmWFSendReceive
        ' Pump runs after the click so the grid is filled before the caller reads it.
        Ctl(Of Button)(F, "btnSearch").PerformClick()
        Pump()
        Return F
    End Function

    ''' <summary>A unit with two codes, uploaded, and the unit's submissions of these amounts received.</summary>
    Private Function Submissions(ByVal ParamArray Amounts() As Decimal) As frmWFSendReceive
        NewDataFileWithYear()
        Upload(UnitWithCodes())
        For i As Integer = 0 To Amounts.Length - 1
            ' Submission i gets idOutcome i+1 and goes to code i Mod 2. For Submissions(80D, 25D),
            ' 80 goes to the first code as id 1 and 25 goes to the second as id 2. A third amount
            ' would go back to the first code.
            UnitSubmits(i + 1, Amounts(i), i Mod 2)
        Next
        Return Receive()
    End Function

    Private Function SelectRow(ByVal F As frmWFSendReceive, ByVal Amount As Decimal) As DataGridViewRow
        Dim Grid As DataGridView = Ctl(Of DataGridView)(F, "grdItems")
        ' Finds the first grid row whose Amount cell equals Amount, and fails when none does.
        ' Setting CurrentCell as well as Selected makes that row the grid's current row, not only
        ' a selected one.
        Dim Row As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CDec(R.Cells("Amount").Value) = Amount)
        Grid.ClearSelection()
        Grid.CurrentCell = Row.Cells("Amount")
        Row.Selected = True
        Return Row
    End Function

    ''' <summary>A unit is disabled and enabled again, and an assigned code marked for monitoring (offered by the tree's menu).</summary>
    <Test>
    Public Sub WorkflowEnableAndMonitor()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = UnitWithCodes()
        Upload(F)
        Dim Tree As TreeView = Ctl(Of TreeView)(F, "trAssignments")
        Tree.SelectedNode = UnitNode(F)
        ' mnuEnDis is a toggle. The first call disables the unit and flags hasChanges, and the
        ' second enables it again, so exactly one WorkFlowLabors row is active afterwards.
        Invoke(F, "mnuEnDis_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM WorkFlowLabors WHERE isActive=0 AND hasChanges=1"))
        Invoke(F, "mnuEnDis_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM WorkFlowLabors WHERE isActive=1"))
        Dim Code As clsLabor = CType(UnitNode(F).Nodes(0), clsLabor)
        Tree.SelectedNode = Code
        ' The code node is selected and focused before MNU_Opening is called by hand with a fresh
        ' CancelEventArgs. That call sets the Enabled state of the menu items that are read below.
        Tree.Focus()
        Pump()
        Invoke(F, "MNU_Opening", Nothing, New System.ComponentModel.CancelEventArgs)
        Assert.IsTrue(CType(Field(F, "mnuEnDis"), ToolStripMenuItem).Enabled, "tree menu")
        Assert.IsTrue(CType(Field(F, "mnuToMonitor"), ToolStripMenuItem).Enabled, "Προς παρακολούθηση offered")
        Invoke(F, "mnuToMonitor_Click", Nothing, EventArgs.Empty)
        ' The code node's Tag holds its idItem. Marking a code for monitoring sets both toMonitor
        ' and hasChanges on that WorkFlowItems row, and also updates the node's ToMonitor.
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM WorkFlowItems WHERE toMonitor=1 AND hasChanges=1 AND idItem=" & CInt(Code.Tag)))
        Assert.IsTrue(Code.ToMonitor)
    End Sub

    ''' <summary>
    ''' An assigned code and then the unit itself are deleted before upload; once uploaded, a
    ''' unit is not deleted.
    ''' </summary>
    <Test>
    Public Sub WorkflowDeleteUnit()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = UnitWithCodes()
        Dim Tree As TreeView = Ctl(Of TreeView)(F, "trAssignments")
        Tree.SelectedNode = UnitNode(F).Nodes(0)
        Invoke(F, "mnuDelete_Click", Nothing, EventArgs.Empty)
        ' Before any upload, deleting one of the two codes removes its row, leaving 1 row and 1
        ' child node.
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM WorkFlowItems"))
        Assert.AreEqual(1, UnitNode(F).Nodes.Count)
        Tree.SelectedNode = UnitNode(F)
        Invoke(F, "mnuDelete_Click", Nothing, EventArgs.Empty)
        ' Deleting the unit also removes its remaining code, so both tables and the tree end up
        ' empty.
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM WorkFlowLabors"))
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM WorkFlowItems"))
        Assert.AreEqual(0, Tree.Nodes.Count)
        F.Close()
        ' F was closed, so UnitWithCodes opens a fresh assignments window through the menu and
        ' adds the unit again. After Upload, mnuDelete leaves the unit's row in place.
        F = UnitWithCodes()
        Upload(F)
        Ctl(Of TreeView)(F, "trAssignments").SelectedNode = UnitNode(F)
        Invoke(F, "mnuDelete_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM WorkFlowLabors"))
    End Sub

    ''' <summary>Επαναφορά όλων (two confirmations) resets the service and deletes the received submissions.</summary>
    <Test>
    Public Sub WorkflowReset()
        Submissions(80D)
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM LaborOutcomes"))
        ' fWFAssignments and fWFSendReceive are the windows that Submissions left open. Once the
        ' reset message appears, the received submission is gone from the table and from the grid.
        Invoke(fWFAssignments, "mnuResetWorkFlow_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Messages.Contains("Η επαναφοράς ολοκληρώθηκε με επιτυχία."), 30, "reset")
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM LaborOutcomes"))
        Assert.AreEqual(0, Ctl(Of DataGridView)(fWFSendReceive, "grdItems").Rows.Count)
    End Sub

    ''' <summary>The unit's login details go to the clipboard.</summary>
    <Test>
    Public Sub WorkflowCopyLogin()
        NewDataFileWithYear()
        Dim F As frmWFAssignments = UnitWithCodes()
        Ctl(Of TreeView)(F, "trAssignments").SelectedNode = UnitNode(F)
        Invoke(F, "mnuCopyLogin_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual("Τα στοιχεία σύνδεσης της επιλεγμένης μονάδας έχουν αντιγραφεί στο πρόχειρο.", Messages.Last())
        ' Clipboard access needs an STA thread, which the fixture's Apartment attribute provides.
        Dim Text As String = Clipboard.GetText()
        StringAssert.Contains("Εκπρόσωπος: Γ. Δημητρίου", Text)
        StringAssert.Contains("Α.Φ.Μ. οργανισμού: " & Organization.AFM, Text)
        StringAssert.Contains("Αναγνωριστικό μονάδας: TA01", Text)
        ' The password is expected as the last line of the copied text.
        StringAssert.EndsWith("Συνθηματικό: secret1", Text)
    End Sub

    ''' <summary>The submissions are found by budget code and by date; deleted ones only when asked for.</summary>
    <Test>
    Public Sub WorkflowSearchAndDelete()
        Dim F As frmWFSendReceive = Submissions(80D, 25D)
        Dim Grid As DataGridView = Ctl(Of DataGridView)(F, "grdItems")
        Assert.AreEqual(2, Grid.Rows.Count)
        Dim Codes As ComboBox = Ctl(Of ComboBox)(F, "cboBudgetCodes")
        ' The 25 submission went to the second code (Item 1), so Second is that code's
        ' idDrawingBudget. The combo item with that ID is then chosen.
        Dim Second As Integer = CInt(Query("SELECT idDrawingBudget FROM LaborOutcomes WHERE Amount=25").Rows(0)(0))
        Codes.SelectedItem = Codes.Items.Cast(Of cComboItem).First(Function(I) I.ID = Second)
        ' Αιτιολογία offers 'all reasons' first, then the reasons of the chosen code; choosing one narrows the search.
        Dim Reasons As ComboBox = Ctl(Of ComboBox)(F, "cboOutcomeTypes")
        Assert.AreEqual("Όλες οι αιτιολογίες", Reasons.Text)
        ' Items(1) is the first of the chosen code's reasons by Title, after the 'all reasons'
        ' entry at index 0.
        Assert.AreEqual(Query("SELECT Title FROM LookupOutcomeTypes WHERE idDrawingBudget=" & Second & " ORDER BY Title").Rows(0)(0), Reasons.Items(1).ToString())
        Search(F)
        Assert.AreEqual(25D, CDec(Grid.Rows.Cast(Of DataGridViewRow).Single().Cells("Amount").Value))
        ' The submission's reason is the lowest ID of all LookupOutcomeTypes. The empty result
        ' below expects that reason to differ from the first reason, by title, of this code.
        Reasons.SelectedIndex = 1
        Search(F)
        Assert.AreEqual(0, Grid.Rows.Count)
        Ctl(Of Button)(F, "btnClear").PerformClick()
        Ctl(Of DateTimePicker)(F, "DateFrom").Checked = True
        ' Every submission has DateBill set to today, so a checked From date of tomorrow excludes
        ' both of them.
        Ctl(Of DateTimePicker)(F, "DateFrom").Value = Date.Today.AddDays(1)
        Search(F)
        Assert.AreEqual(0, Grid.Rows.Count)
        Ctl(Of Button)(F, "btnClear").PerformClick()
        Search(F)
        ' Διαγραφή marks it deleted (answer No to sending now); it leaves the list.
        SelectRow(F, 80D)
        ' The answers are queued before Delete: Yes confirms the deletion and No declines sending
        ' now. The row is only flagged, so it stays in LaborOutcomes with isDeleted and hasChanges
        ' set.
        Answer(DialogResult.Yes, DialogResult.No)
        F.Delete()
        Pump()
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM LaborOutcomes WHERE isDeleted=1 AND hasChanges=1 AND Amount=80"))
        Search(F)
        Assert.AreEqual(1, Grid.Rows.Count)
        ' With chkShowDeleted checked, the flagged row is listed again, and its STATE cell carries
        ' the deleted text.
        Ctl(Of CheckBox)(F, "chkShowDeleted").Checked = True
        Search(F)
        Assert.AreEqual(2, Grid.Rows.Count)
        StringAssert.Contains("ΔΙΑΓΡΑΦΗΚΕ", CStr(Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CDec(R.Cells("Amount").Value) = 80D).Cells("STATE").Value))
    End Sub

    ''' <summary>Ενταλματοποίηση turns a received submission into a payment voucher and marks it approved.</summary>
    <Test>
    Public Sub WorkflowSubmissionToVoucher()
        Dim F As frmWFSendReceive = Submissions(80D)
        Dim Row As DataGridViewRow = SelectRow(F, 80D)
        ' mnuOutcome opens frmOutcomeLabor for the selected row as a new voucher. Shown waits for
        ' it because the click does not return the form.
        Invoke(F, "mnuOutcome_Click", Nothing, EventArgs.Empty)
        Dim V As frmOutcomeLabor = Shown(Of frmOutcomeLabor)()
        Assert.AreEqual("Ενταλματοποίηση δαπάνης (νέα καταχώρηση)", V.Text)
        ' Confirm, then no upload now and no print.
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.No)
        V.Save()
        Pump()
        ' The joined Messages list is the failure text, so a failed run shows every message
        ' raised.
        Assert.IsTrue(Messages.Any(Function(M) M.StartsWith("Η ενταλματοποίηση της επιλεγμένης κίνησης ολοκληρώθηκε με επιτυχία.")), String.Join(" | ", Messages))
        ' idOfficial links the submission to its voucher in tblOutcomes. The grid row is expected
        ' to show the same idOfficial after saving.
        Dim Lo As DataRow = Query("SELECT idOfficial, isApproved, hasChanges FROM LaborOutcomes").Rows(0)
        Assert.IsTrue(CBool(Lo("isApproved")))
        Assert.AreEqual(80D, CDec(Query("SELECT Amount FROM tblOutcomes WHERE idOutcome=" & CLng(Lo("idOfficial"))).Rows(0)(0)))
        Assert.AreEqual(CLng(Lo("idOfficial")), CLng(Row.Cells("idOfficial").Value))
    End Sub

    ''' <summary>
    ''' Rules: a voucher dated outside the financial year is refused and the submission stays
    ''' pending; once approved, a submission is neither deleted nor rejected.
    ''' </summary>
    <Test>
    Public Sub WorkflowVoucherRefusals()
        Dim F As frmWFSendReceive = Submissions(40D)
        SelectRow(F, 40D)
        Invoke(F, "mnuOutcome_Click", Nothing, EventArgs.Empty)
        Dim V As frmOutcomeLabor = Shown(Of frmOutcomeLabor)()
        ' 15 January of next year is expected to fall outside the financial year. No answers are
        ' queued, because the refusal message comes before any confirmation, and tblOutcomes stays
        ' empty.
        Ctl(Of DateTimePicker)(V, "DateOutcome").Value = New Date(Date.Today.Year + 1, 1, 15)
        V.Save()
        StringAssert.Contains("Η ημερομηνία του εντάλματος είναι εκτός οικονομικής χρήσης", Messages.Last())
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM tblOutcomes"))
        Ctl(Of DateTimePicker)(V, "DateOutcome").Value = Date.Today
        ' Same three answers as in WorkflowSubmissionToVoucher, queued before the Save that goes
        ' through.
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.No)
        V.Save()
        V.Close()
        Pump()
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM LaborOutcomes WHERE isApproved=1"))
        SelectRow(F, 40D)
        ' Delete is tried on the approved row with Yes then No queued. Nothing is flagged deleted
        ' or rejected, and the grid still lists the one row.
        Answer(DialogResult.Yes, DialogResult.No)
        F.Delete()
        Pump()
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM LaborOutcomes WHERE isDeleted=1 OR isRejected=1"))
        Assert.AreEqual(1, Ctl(Of DataGridView)(F, "grdItems").Rows.Count)
    End Sub

    ''' <summary>Writes a unit's export zip (data.xsd inside, WinZip AES-256 with the program's zip password).</summary>
    Private Function UnitZip(ByVal Code As String, ByVal PSW As String, ByVal IdOutcome As Integer, ByVal Amount As Decimal, Optional ByVal WithIdentity As Boolean = True) As String
        Dim DS As New DataSet
        ' With WithIdentity False, the Identity table is left out. WorkflowZipImport uses that
        ' case to get the invalid-file message.
        If WithIdentity Then
            Dim Id As DataTable = DS.Tables.Add("Identity")
            For Each C As String In {"AFM", "WFAccessCode", "Code", "PSW"}
                Id.Columns.Add(C, GetType(String))
            Next
            Id.Rows.Add(Organization.AFM, Organization.WFAccessCode, Code, PSW)
        End If
        Dim O As DataTable = DS.Tables.Add("Outcomes")
        Dim Numbers() As String = {"idOutcome", "idBudget", "idDrawingBudget", "idOutcomeType", "idInvoiceType", "TaxPurpose"}
        Dim Percents() As String = {"FPA", "TaxPercent", "StampPercent", "StampPercentTax", "StampPercentOGA", "MTPYPercent", "MTPYStampPercent", "MTPYOGAPercent", "IKAEmployerPercent", "IKAEmployeePercent"}
        Dim Texts() As String = {"SupAFM", "Representative", "Category", "Title", "Email", "WebSite", "Address", "Comments", "Receipt", "DOY", "CompanyType", "Phone", "Fax", "Mobile"}
        ' Unlike UnitSubmits, the id columns here are Integer and DateBill is a real Date.
        For Each C As String In Numbers : O.Columns.Add(C, GetType(Integer)) : Next
        O.Columns.Add("DateBill", GetType(Date))
        O.Columns.Add("Amount", GetType(Decimal))
        For Each C As String In Percents : O.Columns.Add(C, GetType(Decimal)) : Next
        For Each C As String In Texts : O.Columns.Add(C, GetType(String)) : Next
        Dim R As DataRow = O.NewRow()
        ' Every percent column is 0 and every text column an empty string, so no Outcomes cell is
        ' left DBNull except those set below.
        For Each C As String In Percents : R(C) = 0D : Next
        For Each C As String In Texts : R(C) = "" : Next
        R("idOutcome") = IdOutcome : R("idBudget") = Organization.Budget.IdBudget : R("TaxPurpose") = 0
        ' The lowest idDrawingBudget in WorkFlowItems, which is the first code pasted on the unit.
        R("idDrawingBudget") = Query("SELECT MIN(idDrawingBudget) FROM WorkFlowItems").Rows(0)(0)
        R("idOutcomeType") = Query("SELECT MIN(ID) FROM LookupOutcomeTypes").Rows(0)(0)
        R("idInvoiceType") = InvoiceType()
        R("DateBill") = Date.Today : R("Amount") = Amount
        R("SupAFM") = "090000045" : R("Title") = "Ηλεκτρικά ΟΕ" : R("Category") = "Ηλεκτρολόγοι" : R("Receipt") = "Τιμ. 7"
        O.Rows.Add(R)
        ' A new GUID in format N gives 32 hex digits, so every call writes into its own temp
        ' folder.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "rest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        ' The DataSet is written as XML with its schema inline, into a file named data.xsd.
        DS.WriteXml(Path.Combine(Dir, "data.xsd"), XmlWriteMode.WriteSchema)
        Dim ZipName As String = Path.Combine(Dir, "unit.zip")
        Using Z As New Ionic.Zip.ZipFile()
            Z.Password = ZipPassword
            Z.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
            ' An empty directory path in the archive puts data.xsd at the root of the zip.
            ' Password and Encryption are set before AddFile so that the entry is encrypted with
            ' them.
            Z.AddFile(Path.Combine(Dir, "data.xsd"), "")
            Z.Save(ZipName)
        End Using
        Return ZipName
    End Function

    ''' <summary>
    ''' A unit's zip is imported as its submission, with its supplier. Refused: a zip whose
    ''' unit password does not match, and one with no identity.
    ''' </summary>
    <Test>
    Public Sub WorkflowZipImport()
        NewDataFileWithYear()
        UnitWithCodes()
        Dim F As frmWFSendReceive = Open(Of frmWFSendReceive)("mnuSendReceive")
        ' ImportDataFromZipFile is called directly with the zip path, with no file dialog. A wrong
        ' unit password gives the identity mismatch message.
        Invoke(F, "ImportDataFromZipFile", UnitZip("TA01", "wrong99", 7, 55D))
        Assert.AreEqual("Το αρχείο δεδομένων περιλαμβάνει στοιχεία τα οποία δεν αντιστοιχούν στην ταυτότητα του οργανισμού σας ή στην ταυτότητα ενεργής μονάδας!", Messages.Last())
        Invoke(F, "ImportDataFromZipFile", UnitZip("TA01", "secret1", 7, 55D, False))
        Assert.AreEqual("Το αρχείο δεδομένων δεν είναι έγκυρο!", Messages.Last())
        ' Neither refused zip has written a submission.
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM LaborOutcomes"))
        ' The matching zip imports one movement with idOutcome 7 and amount 55. It also adds
        ' supplier 090000045 to LookupSuppliers.
        Invoke(F, "ImportDataFromZipFile", UnitZip("TA01", "secret1", 7, 55D))
        StringAssert.StartsWith("Η εισαγωγή των κινήσεων ολοκληρώθηκε με επιτυχία. Εισήχθησαν ή ενημερώθηκαν 1 κινήσεις.", Messages.Last(), String.Join(" | ", Messages))
        Assert.AreEqual(55D, CDec(Query("SELECT Amount FROM LaborOutcomes WHERE idOutcome=7").Rows(0)(0)))
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM LookupSuppliers WHERE AFM='090000045'"))
        Search(F)
        Assert.AreEqual(1, Ctl(Of DataGridView)(F, "grdItems").Rows.Count)
    End Sub
#End Region

#Region "N. Collection receipts"

    ''' <summary>The shared receipts file: a member and a members template (made once); returns the template id.</summary>
    Private Function FeeTemplate() As Integer
        ' GreekCulture runs before any data file work, on every call.
        GreekCulture()
        ' The first call creates the receipts data file and keeps its AFM, and later calls connect
        ' back to it. The lookup by MainTitle then returns the template made earlier, so the
        ' member and template are built only once per file.
        If ReceiptAFM Is Nothing Then ReceiptAFM = NewDataFileWithYear() Else Connect(ReceiptAFM)
        Dim Found As DataTable = Query("SELECT idTemplate FROM ReceiptTemplates WHERE MainTitle = 'Συνδρομή'")
        If Found.Rows.Count > 0 Then Return CInt(Found.Rows(0)(0))
        Menu("mnuMembers")
        WaitFor(Function() fMembersIndex IsNot Nothing AndAlso fMembersIndex.Visible, 10, "members index")
        fMembersIndex.CreateNew()
        Pump()
        ' fMember is the member window that CreateNew opened from the members index.
        Ctl(Of TextBox)(fMember, "txtFirstName").Text = "Νίκος"
        Ctl(Of TextBox)(fMember, "txtLastName").Text = "Εισπράκτορας"
        fMember.Save()
        fMember.Close()
        fMembersIndex.Close()
        Menu("mnuReceiptTemplates")
        WaitFor(Function() fReceipTemplates IsNot Nothing AndAlso fReceipTemplates.Visible, 10, "frmReceipTemplates")
        CType(Field(fReceipTemplates, "mnuNew"), ToolStripItem).PerformClick()
        WaitFor(Function() fReceptDesigner IsNot Nothing AndAlso fReceptDesigner.Visible, 10, "frmReceptDesigner")
        Dim D As frmReceptDesigner = fReceptDesigner
        Ctl(Of TextBox)(D, "txtMainTitle").Text = "Συνδρομή"
        Ctl(Of TabControl)(D, "tbDesigner").SelectedTab = Ctl(Of TabPage)(D, "tbMember")
        Pump()
        Dim Avail As ListView = Ctl(Of ListView)(D, "lstMemberFields")
        ' Picks the available member field whose Tag is LastName. mnuAdd places it on the
        ' template, which is why receipts show the member's last name.
        Avail.Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = "LastName").Selected = True
        CType(Field(D, "mnuAdd"), ToolStripItem).PerformClick()
        ' The money field is bound to the second entry of cboCodes. The entry's Text, ID and Tag
        ' fill the code, idDrawingBudget and idIncomeType of the first MoneyFields row.
        Dim Code As cComboItem = CType(Ctl(Of ComboBox)(D, "cboCodes").Items(1), cComboItem)
        Dim Money As DataRow = CType(Field(D, "MoneyFields"), DataTable).Rows(0)
        Money("Label") = "Ποσό" : Money("BudgetDrawingCode") = Code.Text : Money("idDrawingBudget") = Code.ID
        ' InitValue gives 30 by default. AllowChange lets IssueReceipt put its own Amount on each
        ' receipt.
        Money("idIncomeType") = Code.Tag : Money("InitValue") = 30D : Money("AllowChange") = True
        D.Save()
        D.Close()
        fReceipTemplates.Close()
        Pump()
        ' The new template is taken as the one with the highest idTemplate.
        Return CInt(Query("SELECT MAX(idTemplate) FROM ReceiptTemplates").Rows(0)(0))
    End Function

    ''' <summary>Ταμείο → Απόδειξη είσπραξης for the member with Amount; returns the new idReceipt.</summary>
    Private Function IssueReceipt(ByVal Amount As Decimal) As Integer
        Dim Template As Integer = FeeTemplate()
        Menu("mnuReceipt")
        WaitFor(Function() fReceipt IsNot Nothing AndAlso fReceipt.Visible, 10, "frmReceipt")
        Dim R As frmReceipt = fReceipt
        Dim Templates As ComboBox = Ctl(Of ComboBox)(R, "cboTemplates")
        ' Chooses the fee template by its ID in cboTemplates. Pump runs afterwards so that the
        ' form can react to the choice before the member is picked.
        Templates.SelectedItem = Templates.Items.Cast(Of cComboItem).First(Function(I) I.ID = Template)
        Pump()
        ' btnMembers opens fMembersIndex as a picker. After a search, the first member row is
        ' selected and its double-click handler is invoked, which picks the only member
        ' FeeTemplate created.
        Ctl(Of Button)(R, "btnMembers").PerformClick()
        WaitFor(Function() fMembersIndex IsNot Nothing AndAlso fMembersIndex.Visible, 10, "members picker")
        Ctl(Of Button)(fMembersIndex, "btnSearch").PerformClick()
        Pump()
        Ctl(Of DataGridView)(fMembersIndex, "grdMembers").Rows(0).Selected = True
        Invoke(fMembersIndex, "grdMembers_DoubleClick", Nothing, EventArgs.Empty)
        Pump()
        ' The amount is written straight into the first MoneyValues row, which replaces the
        ' template's initial 30.
        CType(Field(R, "MoneyValues"), DataTable).Rows(0)("Amount") = Amount
        ' Queued before Save: Yes confirms the receipt and No declines the follow-up question.
        Answer(DialogResult.Yes, DialogResult.No)
        R.Save()
        R.Close()
        Pump()
        ' The new receipt is taken as the one with the highest idReceipt in the shared file.
        Return CInt(Query("SELECT MAX(idReceipt) FROM tblReceipts").Rows(0)(0))
    End Function

    ''' <summary>Ευρετήριο → Αποδείξεων είσπραξης, searched, with the receipt Id selected.</summary>
    Private Function FindReceipt(ByVal Id As Integer) As frmReceiptIndex
        ' The receipts index is opened through the menu only when no instance exists yet.
        ' Otherwise the open one is searched again, which refreshes rows after a cancellation.
        If fReceiptIndex Is Nothing Then Menu("mnuReceipts")
        WaitFor(Function() fReceiptIndex IsNot Nothing AndAlso fReceiptIndex.Visible, 10, "frmReceiptIndex")
        Ctl(Of Button)(fReceiptIndex, "btnSearch").PerformClick()
        Pump()
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fReceiptIndex, "grdReceipts")
        Grid.ClearSelection()
        ' Leaves exactly one selected row, the one whose idReceipt is Id. First fails if the
        ' search did not list it.
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(G) CInt(G.Cells("idReceipt").Value) = Id).Selected = True
        Pump()
        Return fReceiptIndex
    End Function

    ''' <summary>Runs the batch window the index opened: all items checked, the folder (or printer) chosen, started as Εξαγωγή/Εκτύπωση does after its dialogs.</summary>
    Private Function RunExporter(ByVal Folder As String) As frmExporter
        Dim X As frmExporter = Shown(Of frmExporter)()
        For Each I As ListViewItem In Ctl(Of ListView)(X, "lstItems").Items
            I.Checked = True
        Next
        ' ExportFolder is set by reflection, public or not, in place of the folder the dialog
        ' would return. StartProcessing is then invoked directly.
        X.GetType().GetField("ExportFolder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).SetValue(X, Folder)
        Invoke(X, "StartProcessing")
        ' The batch counts as done when lblInfo reads the completion text, within 30.
        WaitFor(Function() Ctl(Of Label)(X, "lblInfo").Text = "Ολοκληρώθηκε", 30, "exporter")
        Return X
    End Function

    Private Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "rest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Εξαγωγή σε PDF writes one Rcpt_&lt;num&gt;_Member_&lt;id&gt;.pdf per receipt in the list.</summary>
    <Test>
    Public Sub ReceiptsExportedToPdf()
        Dim Id As Integer = IssueReceipt(30D)
        Dim Folder As String = NewFolder()
        Invoke(FindReceipt(Id), "mnuExport_Click", Nothing, EventArgs.Empty)
        Dim X As frmExporter = RunExporter(Folder)
        Assert.AreEqual("Μαζική εξαγωγή αποδείξεων είσπραξης", X.Text)
        Dim Num As Integer = Count("SELECT ReceiptNum FROM tblReceipts WHERE idReceipt=" & Id)
        ' Count is used here to read ReceiptNum, not to count. The file name pattern combines that
        ' number with any member id.
        Dim Files() As String = Directory.GetFiles(Folder, "Rcpt_" & Num & "_Member_*.pdf")
        Assert.AreEqual(1, Files.Length, String.Join(", ", Directory.GetFiles(Folder)))
        StringAssert.Contains("Εισπράκτορας", File.ReadAllText(Files(0)))
        ' The folder is new, so it holds exactly one PDF per receipt row listed in the index.
        Assert.AreEqual(Ctl(Of DataGridView)(fReceiptIndex, "grdReceipts").Rows.Count, Directory.GetFiles(Folder).Length)
    End Sub

    ''' <summary>
    ''' Εκτύπωση renders every receipt of the search and sends it to the chosen printer. This
    ''' machine has no printer, so the print step ends with the system's "No printers are installed".
    ''' </summary>
    <Test>
    Public Sub ReceiptsBatchPrint()
        Dim Id As Integer = IssueReceipt(31D)
        Invoke(FindReceipt(Id), "mnuDoPrint_Click", Nothing, EventArgs.Empty)
        Dim X As frmExporter = Shown(Of frmExporter)()
        Assert.AreEqual("Μαζική εκτύπωση αποδείξεων είσπραξης", X.Text)
        Dim Items As ListView = Ctl(Of ListView)(X, "lstItems")
        Assert.AreEqual(Ctl(Of DataGridView)(fReceiptIndex, "grdReceipts").Rows.Count, Items.Items.Count)
        For Each I As ListViewItem In Items.Items
            I.Checked = True
        Next
        ' A new PrinterSettings, the system's default printer, replaces what the print dialog
        ' would set.
        X.GetType().GetField("PrintSettings", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(X, New Drawing.Printing.PrinterSettings)
        Invoke(X, "StartProcessing")
        ' Either outcome ends the wait: the batch completes, or the no-printers message is raised.
        WaitFor(Function() Ctl(Of Label)(X, "lblInfo").Text = "Ολοκληρώθηκε" OrElse Messages.Contains("No printers are installed."), 30, "printing")
    End Sub

    ''' <summary>The income vouchers behind a receipt are exported as Income_&lt;id&gt;.pdf.</summary>
    <Test>
    Public Sub ReceiptIncomesExported()
        Dim Id As Integer = IssueReceipt(32D)
        Dim Folder As String = NewFolder()
        Invoke(FindReceipt(Id), "mnuExportIncomes_Click", Nothing, EventArgs.Empty)
        RunExporter(Folder)
        ' Reads the idIncome of the first income voucher of this receipt. Its file must be named
        ' Income_ followed by that id.
        Dim Income As Integer = Count("SELECT idIncome FROM tblIncomes WHERE idReceipt=" & Id)
        Assert.IsTrue(File.Exists(Path.Combine(Folder, "Income_" & Income & ".pdf")), String.Join(", ", Directory.GetFiles(Folder)))
    End Sub

    ''' <summary>Επισκόπηση πίνακα αποδείξεων shows the searched receipts with their member.</summary>
    <Test>
    Public Sub ReceiptsTableReport()
        Dim Id As Integer = IssueReceipt(33D)
        Invoke(FindReceipt(Id), "mnuPrintRecipList_Click", Nothing, EventArgs.Empty)
        Dim Text As String = ViewerText(Shown(Of frmReceiptsReport)())
        StringAssert.Contains("Εισπράκτορας", Text)
        ' The amount is expected as the current culture formats it with N2, to two decimals.
        StringAssert.Contains(33D.ToString("N2"), Text)
    End Sub

    ''' <summary>Ακύρωση: the modal frmCancellation with this reason, confirmed, no notes printed.</summary>
    Private Sub CancelReceipt(ByVal Index As frmReceiptIndex, ByVal Reason As String)
        ' The handler is registered before mnuCancel because frmCancellation is modal. The reason
        ' is typed and btnCancel clicked inside it, and the form is closed only if it is still
        ' visible.
        WhenShown(Of frmCancellation)(Sub(C)
                                          Ctl(Of TextBox)(C, "txtReason").Text = Reason
                                          Ctl(Of Button)(C, "btnCancel").PerformClick()
                                          If C.Visible Then C.Close()
                                      End Sub)
        ' Queued before the menu action: Yes confirms the cancellation and No declines printing
        ' the notes.
        Answer(DialogResult.Yes, DialogResult.No)
        Invoke(Index, "mnuCancel_Click", Nothing, EventArgs.Empty)
        Pump()
    End Sub

    ''' <summary>A cancelled receipt gets its cancellation note, and its income vouchers are cancelled.</summary>
    <Test>
    Public Sub ReceiptCancelled()
        Dim Id As Integer = IssueReceipt(34D)
        CancelReceipt(FindReceipt(Id), "Λάθος μέλος")
        Assert.IsTrue(Messages.Any(Function(M) M.StartsWith("Η ακύρωση της απόδειξης είσπραξης ολοκληρώθηκε με επιτυχία.")), String.Join(" | ", Messages))
        Assert.AreEqual("Λάθος μέλος", Query("SELECT Reason FROM tblReceiptCancellations WHERE idReceipt=" & Id).Rows(0)(0))
        Assert.AreEqual(1, Count("SELECT COUNT(*) FROM tblReceipts WHERE isCancelled=1 AND idReceipt=" & Id))
        ' No income voucher of the receipt is left with isCancelled=0.
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM tblIncomes WHERE isCancelled=0 AND idReceipt=" & Id))
    End Sub

    ''' <summary>
    ''' Rules: a cancellation dated after today is refused and the receipt stays valid; a
    ''' cancelled receipt is no longer offered for cancellation but offers its notes.
    ''' </summary>
    <Test>
    Public Sub ReceiptCancellationRefusals()
        Dim Id As Integer = IssueReceipt(36D)
        Dim Index As frmReceiptIndex = FindReceipt(Id)
        WhenShown(Of frmCancellation)(Sub(C)
                                          Ctl(Of TextBox)(C, "txtReason").Text = "Αύριο"
                                          Ctl(Of DateTimePicker)(C, "DateCancel").Value = Date.Today.AddDays(1)
                                          Ctl(Of Button)(C, "btnCancel").PerformClick()
                                          ' Here the form is closed unconditionally, because the
                                          ' refusal for a date after today leaves the receipt
                                          ' valid. No answers are queued.
                                          C.Close()
                                      End Sub)
        Invoke(Index, "mnuCancel_Click", Nothing, EventArgs.Empty)
        Pump()
        StringAssert.StartsWith("Η ενέργεια ακυρώθηκε επειδή", Messages.Last())
        Assert.AreEqual(0, Count("SELECT COUNT(*) FROM tblReceiptCancellations WHERE idReceipt=" & Id))
        CancelReceipt(Index, "Λάθος ποσό")
        ' The index is searched again so that the row reflects the cancellation before MNU_Opening
        ' sets the menu states.
        FindReceipt(Id)
        Invoke(Index, "MNU_Opening", Nothing, New System.ComponentModel.CancelEventArgs)
        Assert.IsFalse(CType(Field(Index, "mnuCancel"), ToolStripItem).Enabled)
        Assert.IsTrue(CType(Field(Index, "mnuCancelReport"), ToolStripItem).Enabled)
    End Sub

    ''' <summary>Ακυρωτικό σημείωμα shows the note with its reason; Εξαγωγή ακυρωτικών writes the receipt's and its vouchers' notes.</summary>
    <Test>
    Public Sub ReceiptCancellationNotes()
        Dim Id As Integer = IssueReceipt(35D)
        Dim Index As frmReceiptIndex = FindReceipt(Id)
        CancelReceipt(Index, "Διπλή είσπραξη")
        FindReceipt(Id)
        Invoke(Index, "mnuCancelReport_Click", Nothing, EventArgs.Empty)
        ' The cancellation note opens in fReportView. It is closed before the export so that the
        ' exporter is the next window to wait for.
        WaitFor(Function() fReportView IsNot Nothing AndAlso fReportView.Visible, 10, "cancellation note")
        StringAssert.Contains("Διπλή είσπραξη", ViewerText(fReportView))
        fReportView.Close()
        Pump()
        Dim Folder As String = NewFolder()
        Invoke(Index, "mnuCancelReportExport_Click", Nothing, EventArgs.Empty)
        RunExporter(Folder)
        ' The names must include both a receipt note and at least one voucher note.
        Dim Names As String = String.Join(", ", Directory.GetFiles(Folder).Select(Function(P) Path.GetFileName(P)))
        StringAssert.Contains("CancelReceipt_", Names)
        StringAssert.Contains("CancelIncome_", Names)
    End Sub
#End Region
End Class
