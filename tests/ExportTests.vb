Imports System.ComponentModel

''' <summary>
''' Batch export and print of vouchers and expense receipts through frmExporter and the statistics
''' groups and report of frmMovementsAnalisys, in one data file with an active year, two income
''' vouchers and two ΑΠ.Δ.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ExportTests
    Private Shared AFM As String
    Private WithEvents DialogTimer As New Timer With {.Interval = 100}
    Private DialogAction As Action(Of Form)

    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
        If AFM Is Nothing Then
            AFM = NewDataFileWithYear()
            NewIncome("20")
            NewIncome("30")
            Dim IdSupplier As Integer = NewSupplier()
            NewAPD(IdSupplier, "100")
            NewAPD(IdSupplier, "50")
            fAPD.Close()
            Disconnect()
        End If
        ConnectYear(AFM, Date.Now.Year)
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        DialogTimer.Stop()
        Disconnect()
    End Sub

#Region "Helpers"
    ''' <summary>Ταμείο → Ένταλμα είσπραξης: chapter and reason "Δωρεές", saved with no print.</summary>
    Private Sub NewIncome(ByVal Amount As String)
        If fIncome Is Nothing Then Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        ' The chapter "Δωρεές" is a sub-chapter: its heading is chosen first, then the sub-chapter.
        Dim Codes As ComboBox = Ctl(Of ComboBox)(fIncome, "cboBudgetCodes"), Child As ComboBox = Ctl(Of ComboBox)(fIncome, "cboChild")
        For i As Integer = 1 To Codes.Items.Count - 1
            Codes.SelectedIndex = i
            Pump(20)
            Dim Found As Object = If(Child.Enabled, Child.Items.Cast(Of Object).Skip(1).FirstOrDefault(Function(I2) I2.ToString().Contains("Δωρεές")), Nothing)
            If Found IsNot Nothing Then Child.SelectedItem = Found : Exit For
            If Not Child.Enabled AndAlso Codes.Text.Contains("Δωρεές") Then Exit For
        Next
        Pump(50)
        Dim Types As ComboBox = Ctl(Of ComboBox)(fIncome, "cboIncomeType")
        Types.SelectedItem = Types.Items.Cast(Of Object).First(Function(I) I.ToString().Contains("Δωρεές"))
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = Amount
        Ctl(Of ComboBox)(fIncome, "cboIncomeSource").Text = "Εκδήλωση"
        Answer(DialogResult.Yes, DialogResult.No)
        fIncome.Save()
        Pump()
        StringAssert.Contains("ολοκληρώθηκε", Messages.Last())
    End Sub

    Private Function NewSupplier() As Integer
        fSupplier = New frmSupplier(FormStates.CreateNew)
        fSupplier.MdiParent = fMain
        fSupplier.Show()
        Ctl(Of TextBox)(fSupplier, "txtTitle").Text = "Μεταφορές Δοκιμής"
        Ctl(Of ComboBox)(fSupplier, "cboCategory").Text = "Μεταφορέας"
        Ctl(Of TextBox)(fSupplier, "txtAddress").Text = "Οδός 3"
        Ctl(Of TextBox)(fSupplier, "txtDOY").Text = "Α' Αθηνών"
        Ctl(Of TextBox)(fSupplier, "txtAFM").Text = NewAFM()
        fSupplier.Save()
        fSupplier.Close()
        Return CInt(Query("SELECT MAX(idSupplier) FROM LookupSuppliers").Rows(0)(0))
    End Function

    ''' <summary>Ταμείο → Απόδειξη δαπανών for the supplier, saved with no print.</summary>
    Private Sub NewAPD(ByVal IdSupplier As Integer, ByVal Amount As String)
        If fAPD Is Nothing Then Menu("mnuAPD")
        WaitFor(Function() fAPD IsNot Nothing AndAlso fAPD.Visible, 10, "frmAPD")
        fAPD.InitSupplier(IdSupplier)
        Ctl(Of TextBox)(fAPD, "txtReason").Text = "Μεταφορά υλικών"
        Ctl(Of TextBox)(fAPD, "txtAmount").Text = Amount
        Invoke(fAPD, "CalculateTaxes")
        Answer(DialogResult.Yes, DialogResult.No)
        fAPD.Save()
        Pump()
    End Sub

    ''' <summary>Right click → Item: the menu's Opening handler (which enables the items), then the item.</summary>
    Private Sub ContextClick(ByVal F As Form, ByVal Item As String)
        Invoke(F, "MNU_Opening", Nothing, New CancelEventArgs())
        Dim M As ToolStripMenuItem = CType(Field(F, Item), ToolStripMenuItem)
        Assert.IsTrue(M.Enabled, Item & " disabled")
        M.PerformClick()
        Pump()
    End Sub

    ''' <summary>Runs Act on the next common dialog shown (Mono shows folder and print dialogs as forms).</summary>
    Private Sub WhenDialog(ByVal Act As Action(Of Form))
        DialogAction = Act
        DialogTimer.Start()
    End Sub

    Private Sub DialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DialogTimer.Tick
        Dim F As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(X) X.Visible AndAlso X.GetType().Name = "DialogForm")
        If F Is Nothing OrElse DialogAction Is Nothing Then Return
        DialogTimer.Stop()
        Dim Act As Action(Of Form) = DialogAction
        DialogAction = Nothing
        Act(F)
    End Sub

    ''' <summary>
    ''' In the open frmExporter: all listed items checked, the run button clicked, the folder or
    ''' printer dialog answered OK, the confirmation Yes; waits for the batch. Returns the items' states.
    ''' </summary>
    Private Function RunExporter() As String()
        WaitFor(Function() fExporter IsNot Nothing AndAlso fExporter.Visible, 10, "frmExporter")
        Dim Items As ListView = Ctl(Of ListView)(fExporter, "lstItems")
        ContextClick(fExporter, "mnuCheckAll")
        Assert.IsTrue(Ctl(Of Button)(fExporter, "btnExecute").Enabled, "run button disabled")
        WhenDialog(Sub(D) D.DialogResult = DialogResult.OK)
        Ctl(Of Button)(fExporter, "btnExecute").PerformClick()
        WaitFor(Function() Not fExporter.IsProcessing, 60, "the batch")
        Return Items.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & "=" & I.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>Εργαλεία → Ευρετήριο → Ενταλμάτων, income vouchers searched.</summary>
    Private Sub OpenIncomeVouchers()
        Menu("mnuVouchers")
        WaitFor(Function() fVouchers IsNot Nothing AndAlso fVouchers.Visible, 10, "frmVouchers")
        Ctl(Of RadioButton)(fVouchers, "rdoIncome").Checked = True
        Ctl(Of Button)(fVouchers, "btnSearch").PerformClick()
        Pump()
        Ctl(Of DataGridView)(fVouchers, "grdVouchers").Rows(0).Selected = True
    End Sub

    ''' <summary>Εργαλεία → Ευρετήριο → Αποδείξεων δαπανών, searched.</summary>
    Private Sub OpenAPDs()
        Menu("mnuAPDs")
        WaitFor(Function() fPDAs IsNot Nothing AndAlso fPDAs.Visible, 10, "frmPDAs")
        Ctl(Of Button)(fPDAs, "btnSearch").PerformClick()
        Pump()
        Ctl(Of DataGridView)(fPDAs, "grdAPDs").Rows(0).Selected = True
    End Sub

    Private Function ExportFolder() As String
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "zr-export-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        CType(Field(fExporter, "Folder"), FolderBrowserDialog).SelectedPath = Dir
        Return Dir
    End Function
#End Region

#Region "L/M. Batch export and print"
    ''' <summary>Εξαγωγή σε PDF of the income vouchers writes Income_&lt;id&gt;.pdf for each, with its amount.</summary>
    <Test>
    Public Sub VouchersExported()
        OpenIncomeVouchers()
        ContextClick(fVouchers, "mnuExport")
        WaitFor(Function() fExporter IsNot Nothing AndAlso fExporter.Visible, 10, "frmExporter")
        Assert.AreEqual("Μαζική εξαγωγή ενταλμάτων είσπραξης", fExporter.Text)
        Dim Dir As String = ExportFolder()
        Dim States() As String = RunExporter()
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        StringAssert.Contains("εξαγωγή 2 ενταλμάτων είσπραξης", String.Join("|", Messages))
        Assert.AreEqual(2, States.Count(Function(S) S.EndsWith("=Ολοκληρώθηκε")), String.Join("|", States) & String.Join("|", Messages))
        For Each Row As DataRow In Query("SELECT idIncome, Amount FROM tblIncomes").Rows
            Dim File As String = Path.Combine(Dir, "Income_" & CStr(Row("idIncome")) & ".pdf")
            Assert.IsTrue(IO.File.Exists(File), File)
            StringAssert.Contains(CDec(Row("Amount")).ToString("N2"), IO.File.ReadAllText(File))
        Next
        Directory.Delete(Dir, True)
    End Sub
    ''' <summary>Εκτύπωση of the income vouchers: the printer dialog, the confirmation naming the count, each voucher sent to the printer.</summary>
    <Test>
    Public Sub VouchersPrinted()
        OpenIncomeVouchers()
        ContextClick(fVouchers, "mnuDoPrint")
        Dim States() As String = RunExporter()
        Assert.AreEqual("Μαζική εκτύπωση ενταλμάτων είσπραξης", fExporter.Text)
        StringAssert.Contains("εκτύπωση 2 ενταλμάτων είσπραξης στον εκτυπωτή", String.Join("|", Messages))
        AssertPrinted(States)
    End Sub

    ''' <summary>
    ''' Each item went to the printer; with no printer installed (as here) the first one fails at the
    ''' printer, the batch stops with the printer's message and the window can run again.
    ''' </summary>
    Private Sub AssertPrinted(ByVal States() As String)
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        Assert.IsTrue(Ctl(Of Button)(fExporter, "btnExecute").Enabled)
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Assert.IsTrue(States.All(Function(S) S.EndsWith("=Ολοκληρώθηκε")), String.Join("|", States))
        Else
            Assert.AreEqual({"=Σφάλμα!", "="}, States.Select(Function(S) S.Substring(S.IndexOf("="))).ToArray())
            Assert.AreEqual("No printers are installed.", Messages.Last())
        End If
    End Sub

    ''' <summary>Εξαγωγή σε PDF of the ΑΠ.Δ. writes APD_&lt;id&gt;.pdf for each, with its supplier.</summary>
    <Test>
    Public Sub APDsExported()
        OpenAPDs()
        ContextClick(fPDAs, "mnuExport")
        WaitFor(Function() fExporter IsNot Nothing AndAlso fExporter.Visible, 10, "frmExporter")
        Assert.AreEqual("Μαζική εξαγωγή αποδείξεων δαπανών", fExporter.Text)
        Dim Dir As String = ExportFolder()
        Dim States() As String = RunExporter()
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors))
        Assert.AreEqual(2, States.Count(Function(S) S.EndsWith("=Ολοκληρώθηκε")), String.Join("|", States) & String.Join("|", Messages))
        For Each Row As DataRow In Query("SELECT idAPD FROM tblAPDs").Rows
            Dim File As String = Path.Combine(Dir, "APD_" & CStr(Row("idAPD")) & ".pdf")
            Assert.IsTrue(IO.File.Exists(File), File)
            StringAssert.Contains("Μεταφορές Δοκιμής", IO.File.ReadAllText(File))
        Next
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Εκτύπωση of the ΑΠ.Δ.: the printer dialog, the confirmation naming the count, each one sent to the printer.</summary>
    <Test>
    Public Sub APDsPrinted()
        OpenAPDs()
        ContextClick(fPDAs, "mnuDoPrint")
        Dim States() As String = RunExporter()
        Assert.AreEqual("Μαζική εκτύπωση αποδείξεων δαπανών", fExporter.Text)
        StringAssert.Contains("εκτύπωση 2 αποδείξεων δαπανών στον εκτυπωτή", String.Join("|", Messages))
        AssertPrinted(States)
    End Sub
#End Region
#Region "S. Statistics of incomes and expenses"
    ''' <summary>Gives a control of the statistics window keyboard focus (the window's menu acts on the focused list or tree).</summary>
    Private Sub FocusOn(ByVal C As Control)
        fMovementsAnalisys.Activate()
        C.Focus()
        Pump(50)
        Assert.IsTrue(C.Focused, C.Name & " has no focus")
    End Sub

    ''' <summary>Εργαλεία → Στατιστικά εσόδων - εξόδων, tab Έσοδα: Νέο... on the groups tree, named Title. Returns the group node.</summary>
    Private Function NewGroup(ByVal Title As String) As TreeNode
        If fMovementsAnalisys Is Nothing Then Menu("mnuMovementsAnalisys")
        WaitFor(Function() fMovementsAnalisys IsNot Nothing AndAlso fMovementsAnalisys.Visible, 10, "frmMovementsAnalisys")
        Dim Tree As TreeView = Ctl(Of TreeView)(fMovementsAnalisys, "trIncomeGroups")
        FocusOn(Tree)
        ContextClick(fMovementsAnalisys, "mnuNew")
        Dim Group As TreeNode = CType(Field(fMovementsAnalisys, "TempNode"), TreeNode)
        ' The label typed into the new node, as its edit ends.
        Invoke(fMovementsAnalisys, "trIncomeGroups_AfterLabelEdit", Tree, New NodeLabelEditEventArgs(Group, Title))
        Return Group
    End Function

    ''' <summary>A new income group named Title (NewGroup), the codes whose text Pick accepts copied from the list and pasted into it. Returns the group node.</summary>
    Private Function DefineGroup(ByVal Title As String, ByVal Pick As Func(Of ListViewItem, Boolean)) As TreeNode
        Dim Group As TreeNode = NewGroup(Title)
        Dim Tree As TreeView = Ctl(Of TreeView)(fMovementsAnalisys, "trIncomeGroups"), List As ListView = Ctl(Of ListView)(fMovementsAnalisys, "lstIncomeCodes")
        For Each Item As ListViewItem In List.Items
            Item.Selected = Pick(Item)
        Next
        FocusOn(List)
        ContextClick(fMovementsAnalisys, "mnuCopy")
        Tree.SelectedNode = Group
        FocusOn(Tree)
        ContextClick(fMovementsAnalisys, "mnuPaste")
        Return Group
    End Function

    ''' <summary>A new income group with two codes pasted in is stored and shown under its node; the codes leave the list.</summary>
    <Test>
    Public Sub StatisticsGroupDefined()
        Dim Group As TreeNode = DefineGroup("Συνδρομές", Function(I) I.Index < 2 AndAlso Not I.SubItems(1).Text.Contains("Δωρεές"))
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors) & String.Join("|", Messages))
        Dim Rows As DataTable = Query("SELECT G.idGroup, GI.idDrawingBudget FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup=G.idGroup WHERE G.isOutcome=0 AND G.Title='Συνδρομές'")
        Assert.AreEqual(2, Rows.Rows.Count)
        Assert.AreEqual(2, Group.Nodes.Count)
        Dim Listed = Ctl(Of ListView)(fMovementsAnalisys, "lstIncomeCodes").Items.Cast(Of ListViewItem).Select(Function(I) CInt(I.Tag))
        Assert.IsFalse(Rows.Rows.Cast(Of DataRow).Any(Function(R) Listed.Contains(CInt(R("idDrawingBudget")))))
    End Sub

    ''' <summary>Εκτέλεση αναφοράς for this year's incomes shows the group with its vouchers' total.</summary>
    <Test>
    Public Sub StatisticsReportShown()
        DefineGroup("Δωρεές και χορηγίες", Function(I) I.SubItems(1).Text.Contains("Δωρεές"))
        Ctl(Of Button)(fMovementsAnalisys, "btnRunRepInc").PerformClick()
        WaitFor(Function() fAnalisysReport IsNot Nothing AndAlso fAnalisysReport.Visible, 10, "frmAnalisysReport")
        Assert.AreEqual("Επισκόπηση στατιστικών στα έσοδα", fAnalisysReport.Text)
        Dim Text As String = Ctl(Of TextBox)(Ctl(Of Control)(fAnalisysReport, "VW1"), "txtPage").Text
        StringAssert.Contains("Δωρεές και χορηγίες", Text)
        StringAssert.Contains(50D.ToString("N2"), Text)
        Assert.AreEqual(0, Errors.Count, String.Join("|", Errors) & String.Join("|", Messages))
    End Sub

    ''' <summary>Paste inserts the two codes copied, though another code was selected in the list before pasting.</summary>
    <Test>
    Public Sub StatisticsCopiedCodesKept()
        Dim Group As TreeNode = NewGroup("Αντιγραμμένοι")
        Dim Tree As TreeView = Ctl(Of TreeView)(fMovementsAnalisys, "trIncomeGroups"), List As ListView = Ctl(Of ListView)(fMovementsAnalisys, "lstIncomeCodes")
        ' The last codes, which the other tests leave listed, other than donations: two copied, a third clicked afterwards.
        Dim Free As List(Of ListViewItem) = List.Items.Cast(Of ListViewItem).Where(Function(I) Not I.SubItems(1).Text.Contains("Δωρεές")).Reverse().ToList()
        Dim Copied As String = String.Join(",", {CInt(Free(0).Tag), CInt(Free(1).Tag)}.OrderBy(Function(C) C))
        Free(0).Selected = True
        Free(1).Selected = True
        FocusOn(List)
        ContextClick(fMovementsAnalisys, "mnuCopy")
        List.SelectedItems.Clear()
        Free(2).Selected = True
        Tree.SelectedNode = Group
        FocusOn(Tree)
        ContextClick(fMovementsAnalisys, "mnuPaste")
        Dim Rows As DataTable = Query("SELECT GI.idDrawingBudget FROM InOutGroups G JOIN InOutGroupItems GI ON GI.idGroup=G.idGroup WHERE G.isOutcome=0 AND G.Title='Αντιγραμμένοι'")
        Assert.AreEqual(Copied, String.Join(",", Rows.Rows.Cast(Of DataRow).Select(Function(R) CInt(R(0))).OrderBy(Function(C) C)))
    End Sub
#End Region
End Class
