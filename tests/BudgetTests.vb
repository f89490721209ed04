''' <summary>Budget and financial year, cash book and financial reports.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA), SetCulture("el-GR"), SetUICulture("el-GR")>
Public Class BudgetTests
    ''' <summary>A data file with an active year of this calendar year, shared by the read-only report tests.</summary>
    Private Shared SharedAFM As String

    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
    End Sub

    <TearDown>
    Public Sub Stop_()
        Disconnect()
    End Sub

    Private Sub OpenShared()
        If SharedAFM IsNot Nothing Then
            ConnectYear(SharedAFM, Now.Year)
            Return
        End If
        SharedAFM = NewDataFileWithYear()
        NewIncome(50)
    End Sub

    ''' <summary>Ταμείο → Ένταλμα είσπραξης: the first income code, a reason that needs no member or customer, Amount; saved.</summary>
    Private Sub NewIncome(ByVal Amount As Decimal)
        Menu("mnuCashTake")
        WaitFor(Function() fIncome IsNot Nothing AndAlso fIncome.Visible, 10, "frmIncome")
        Ctl(Of ComboBox)(fIncome, "cboBudgetCodes").SelectedIndex = 1
        Pump(50)
        Dim Child As ComboBox = Ctl(Of ComboBox)(fIncome, "cboChild")
        If Child.Enabled AndAlso Child.Items.Count > 1 Then Child.SelectedIndex = 1
        Dim Types As ComboBox = Ctl(Of ComboBox)(fIncome, "cboIncomeType")
        Types.SelectedItem = Types.Items.Cast(Of cComboItem).First(Function(I) I.ID > 0 AndAlso Not I.ShowList AndAlso Not I.ShowCustomer)
        Dim Sources As ComboBox = Ctl(Of ComboBox)(fIncome, "cboIncomeSource")
        Sources.SelectedIndex = Sources.Items.Count - 1
        Ctl(Of TextBox)(fIncome, "txtAmount").Text = Amount.ToString()
        Answer(DialogResult.Yes, DialogResult.No)
        fIncome.Save()
        Pump()
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM tblIncomes"), String.Join(" | ", Messages))
        fIncome.Close()
    End Sub

    ''' <summary>Ταμείο → Ένταλμα πληρωμής of Amount on the first outcome code, to a supplier entered (Συναλλασσομένων → Νέο...) while it is open; saved.</summary>
    Private Sub NewOutcome(ByVal Amount As Decimal)
        Menu("mnuCashPay")
        WaitFor(Function() fOutcome IsNot Nothing AndAlso fOutcome.Visible, 10, "frmOutcome")
        EnsureSupplier("Ηλεκτρική Α.Ε.")
        Dim Codes As ComboBox = Ctl(Of ComboBox)(fOutcome, "cboBudgetCodes")
        Codes.SelectedIndex = 1
        If CType(Codes.SelectedItem, cComboItem).IsCumulator Then Ctl(Of ComboBox)(fOutcome, "cboChild").SelectedIndex = 1
        Ctl(Of ComboBox)(fOutcome, "cboOutcomeType").Text = "Αμοιβή"
        Ctl(Of ComboBox)(fOutcome, "cboInvoiceType").Text = "Τιμολόγιο"
        Ctl(Of TextBox)(fOutcome, "txtReceipt").Text = "7"
        Ctl(Of TextBox)(fOutcome, "txtFPA").Text = "0"
        Ctl(Of TextBox)(fOutcome, "txtAmount").Text = Amount.ToString()
        Invoke(fOutcome, "txtAmount_Leave", Nothing, EventArgs.Empty)
        Answer(DialogResult.Yes, DialogResult.No)
        fOutcome.Save()
        Pump()
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM tblOutcomes"), String.Join(" | ", Messages))
        fOutcome.Close()
    End Sub

    Private Function Scalar(ByVal Sql As String) As Object
        Return Query(Sql).Rows(0)(0)
    End Function

    ''' <summary>Opens a window through a main-menu item and waits until it shows.</summary>
    Private Function Open(Of T As Form)(ByVal MenuItem As String) As T
        Menu(MenuItem)
        WaitFor(Function() Application.OpenForms.OfType(Of T).Any(Function(F) F.Visible), 15, GetType(T).Name)
        Pump(100)
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    ''' <summary>What the form's report viewers show (the stand-in viewer's page text).</summary>
    Private Function Shown(ByVal Owner As Control) As String
        Dim Texts As New List(Of String)
        For Each C As Control In Owner.Controls
            If C.GetType().Name = "StiViewerControl" Then Texts.Add(CType(Field(C, "txtPage"), Control).Text) Else Texts.Add(Shown(C))
        Next
        Return String.Join(vbLf, Texts.Where(Function(S) S.Length > 0))
    End Function

    Private Sub NoErrors()
        Pump(100)
        Assert.IsEmpty(Errors, String.Join(" | ", Errors))
        Assert.IsFalse(Messages.Any(Function(M) M.Contains("Exception") OrElse M.Contains("[")), String.Join(" | ", Messages))
    End Sub

    ' ---- R. Budget and financial year ----

    ''' <summary>Οικονομικών χρήσεων lists the years, creates the next one, refuses a second of the same year and the deletion of the year in use, deletes a draft one.</summary>
    <Test>
    Public Sub FinancialYearsAreCreatedListedAndDeleted()
        OpenShared()
        Dim F As frmBudget = Open(Of frmBudget)("mnuBudgets")
        Dim Years As ListView = Ctl(Of ListView)(F, "lstBudgets")
        Assert.AreEqual(1, Years.Items.Count)
        Assert.AreEqual(Now.Year + 1, Ctl(Of NumericUpDown)(F, "nudYear").Value)
        F.Save()
        Expect("Η δημιουργία του προϋπολογισμού ολοκληρώθηκε επιτυχώς.")
        Assert.AreEqual(2, Years.Items.Count)
        Assert.AreEqual(Scalar("SELECT COUNT(*) FROM tblBudgetCodes WHERE idBudget=" & Organization.Budget.IdBudget), Scalar("SELECT COUNT(*) FROM tblBudgetCodes B JOIN tblBudgets Y ON Y.idBudget=B.idBudget WHERE Y.BudgetYear=" & (Now.Year + 1)))
        Ctl(Of NumericUpDown)(F, "nudYear").Value = Now.Year
        F.Save()
        StringAssert.StartsWith("Η ενέργεια ακυρώθηκε επειδή υπάρχει ήδη προϋπολογισμός", Messages.Last())
        Years.Items.Cast(Of cBudget).First(Function(B) B.BudgetYear = Now.Year).Selected = True
        F.Delete()
        StringAssert.StartsWith("Δεν είναι δυνατή η διαγραφή", Messages.Last())
        Years.SelectedItems.Clear()
        Years.Items.Cast(Of cBudget).First(Function(B) B.BudgetYear = Now.Year + 1).Selected = True
        F.Delete()
        NoErrors()
        Assert.AreEqual(1, Years.Items.Count)
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM tblBudgets WHERE BudgetYear=" & (Now.Year + 1)))
        SharedAFM = If(Scalar("SELECT COUNT(*) FROM tblBudgetCodes WHERE idBudget NOT IN (SELECT idBudget FROM tblBudgets)") = 0, SharedAFM, Nothing)
        Assert.IsNotNull(SharedAFM, "the deleted year's codes are left")
    End Sub

    ''' <summary>Κεφαλαίων προϋπολογισμού adds, renames and deletes a code; refuses an empty or repeated code and the deletion of a code in use.</summary>
    <Test>
    Public Sub ChartCodesAreAddedEditedAndDeleted()
        OpenShared()
        Dim F As frmBudgetDrawing = Open(Of frmBudgetDrawing)("mnuBudgetDrawing")
        Dim Codes As ListView = Ctl(Of ListView)(F, "lstCodes")
        F.CreateNew()
        F.Save()
        StringAssert.Contains("Ο κωδικός είναι κενός.", Messages.Last())
        Ctl(Of TextBox)(F, "txtBudgetCode").Text = "0.1"
        Ctl(Of TextBox)(F, "txtTitle").Text = "Νέος"
        F.Save()
        StringAssert.Contains("Ο κωδικός υπάρχει ήδη.", Messages.Last())
        Ctl(Of TextBox)(F, "txtBudgetCode").Text = "0.9"
        Ctl(Of ComboBox)(F, "cboCumulateTo").SelectedIndex = 1
        F.Save()
        Expect("Η καταχώρηση του κωδικού ολοκληρώθηκε επιτυχώς.")
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM tblBudgetDrawing WHERE BudgetCode='0.9' AND Title='Νέος' AND isOutcome=0 AND CumulateTo>0"))
        Codes.Items.Cast(Of cBudgetCode).First(Function(C) C.BudgetCode = "0.9").Selected = True
        Pump()
        Ctl(Of TextBox)(F, "txtTitle").Text = "Λοιπά έσοδα"
        F.Save()
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM tblBudgetDrawing WHERE BudgetCode='0.9' AND Title='Λοιπά έσοδα'"))
        Codes.Items.Cast(Of cBudgetCode).First(Function(C) C.BudgetCode = "0.9").Selected = True
        Pump()
        F.Delete()
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM tblBudgetDrawing WHERE BudgetCode='0.9'"))
        Codes.Items.Cast(Of cBudgetCode).First(Function(C) C.BudgetCode = "0.1").Selected = True
        Pump()
        F.Delete()
        StringAssert.StartsWith("Δεν είναι δυνατή η διαγραφή του κωδικού 0.1", Messages.Last())
        NoErrors()
    End Sub

    ''' <summary>The codes copied from the chart are pasted into a new year (all the chart's non-cumulator codes).</summary>
    <Test>
    Public Sub ChartCodesArePastedIntoANewYear()
        NewDataFileWithYear(Activate:=False, Forecasts:=False)
        Assert.AreEqual(Scalar("SELECT COUNT(*) FROM tblBudgetDrawing WHERE isCumulator=0"), Scalar("SELECT COUNT(*) FROM tblBudgetCodes WHERE idBudget=" & Organization.Budget.IdBudget))
    End Sub

    ''' <summary>A draft year's forecasts (Κατάρτιση προϋπολογισμού) are saved only when balanced and not negative.</summary>
    <Test>
    Public Sub DraftForecastsAreSavedOnlyWhenBalanced()
        NewDataFileWithYear(Activate:=False, Forecasts:=False)
        Dim F As frmBudgetCodes = Open(Of frmBudgetCodes)("mnuBudget")
        Assert.AreEqual("Κατάρτιση προϋπολογισμού οικονομικού έτους " & Now.Year, F.Text)
        Dim Codes As DataTable = CType(Field(F, "tblCodes"), DataTable)
        Dim Income As DataRow = Codes.Select("isOutcome=0")(0), Outcome As DataRow = Codes.Select("isOutcome=1")(0)
        Income("AmountForecast") = 500
        F.ShowResults()
        F.Save()
        StringAssert.Contains("Ο προϋπολογισμός δεν είναι ισοσκελισμένος.", Messages.Last())
        Outcome("AmountForecast") = 600
        Codes.Select("isOutcome=0")(1)("AmountForecast") = -100
        F.ShowResults()
        F.Save()
        StringAssert.Contains("Υπάροχου κωδικοί με αρνητικό χρηματικό ποσό.", Messages.Last())
        Assert.AreEqual(0, Scalar("SELECT SUM(AmountForecast) FROM tblBudgetCodes"))
        Codes.Select("isOutcome=0")(1)("AmountForecast") = 100
        F.ShowResults()
        F.Save()
        Expect("Η ενημέρωση ολοκληρώθηκε επιτυχώς")
        Assert.AreEqual(600, Scalar("SELECT SUM(AmountForecast) FROM tblBudgetCodes WHERE idDrawingBudget=" & Outcome("idDrawingBudget")))
    End Sub

    ''' <summary>A code is removed from a draft year.</summary>
    <Test>
    Public Sub CodeIsRemovedFromDraftYear()
        NewDataFileWithYear(Activate:=False, Forecasts:=False)
        Dim Before As Integer = CInt(Scalar("SELECT COUNT(*) FROM tblBudgetCodes"))
        Dim F As frmBudgetCodes = Open(Of frmBudgetCodes)("mnuBudget")
        Dim Grid As DataGridView = Ctl(Of DataGridView)(F, "grdCodes")
        Grid.CurrentCell = Grid.Rows(0).Cells("BudgetCode")
        F.Delete()
        NoErrors()
        Assert.AreEqual(Before - 1, Scalar("SELECT COUNT(*) FROM tblBudgetCodes"))
        Assert.AreEqual(Before - 1, CType(Field(F, "tblCodes"), DataTable).Rows.Count)
    End Sub

    ''' <summary>Μηδενισμός όλων zeroes every forecast of a draft year, saved with the forecasts' save.</summary>
    <Test>
    Public Sub DraftForecastsAreZeroed()
        NewDataFileWithYear(Activate:=False)
        Dim F As frmBudgetCodes = Open(Of frmBudgetCodes)("mnuBudget")
        CType(Field(F, "mnuResetAll"), ToolStripMenuItem).PerformClick()
        F.Save()
        Expect("Η ενημέρωση ολοκληρώθηκε επιτυχώς")
        Assert.AreEqual(0, Scalar("SELECT SUM(AmountForecast) FROM tblBudgetCodes"))
    End Sub

    ''' <summary>Επισκόπηση προϋπολογισμού shows the year's codes and forecasts.</summary>
    <Test>
    Public Sub BudgetPreviewShowsCodes()
        OpenShared()
        Dim F As frmBudgetCodes = Open(Of frmBudgetCodes)("mnuBudget")
        Assert.AreEqual("Εκτέλεση προϋπολογισμού οικονομικού έτους " & Now.Year, F.Text)
        Invoke(F, "mnuPrint_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() fBudgetReport IsNot Nothing AndAlso fBudgetReport.Visible, 10, "frmBudgetReport")
        Pump()
        NoErrors()
        StringAssert.Contains("Συνδρομές μελών", Shown(fBudgetReport))
    End Sub

    ''' <summary>Modifies the active year: +100 on the first income and the first outcome code, decision 12/year.</summary>
    Private Sub ModifyBudget()
        Dim F As frmModifyBudget = Open(Of frmModifyBudget)("mnuModifyBudget")
        Ctl(Of TextBox)(F, "txtDecision").Text = "12/" & Now.Year
        For Each IsOutcome As Boolean In {False, True}
            Dim Kind As ComboBox = Ctl(Of ComboBox)(F, "cboModifType")
            Kind.SelectedItem = Kind.Items.Cast(Of Object).First(Function(I) CInt(Field(I, "ID")) = 2)
            WhenShown(Of frmBudgetCodesList)(Sub(L)
                                                 Dim List As ListView = Ctl(Of ListView)(L, "lstBudgetCodes")
                                                 List.Items.Cast(Of cBudgetCode).First(Function(C) C.IsOutcome = IsOutcome).Selected = True
                                                 Invoke(L, "AppendItem")
                                             End Sub)
            Ctl(Of Button)(F, "btnShowCodes").PerformClick()
            WaitFor(Function() F.mSelBudgetCode IsNot Nothing, 10, "code chosen")
            Ctl(Of TextBox)(F, "txtAmount").Text = (F.mSelBudgetCode.AmountForecast + 100).ToString()
            Ctl(Of TextBox)(F, "txtReason").Text = "Αναμόρφωση"
            Ctl(Of Button)(F, "btnAddToList").PerformClick()
        Next
        F.Save()
        Expect("Η τροποποίηση του προϋπολογισμού ολοκληρώθηκε επιτυχώς.")
    End Sub

    ''' <summary>Τροποποίηση προϋπολογισμού raises two forecasts and records the decision.</summary>
    <Test>
    Public Sub BudgetIsModified()
        NewDataFileWithYear()
        Dim Before As Decimal = CDec(Scalar("SELECT SUM(AmountForecast) FROM tblBudgetCodes"))
        ModifyBudget()
        Assert.AreEqual(Before + 200, CDec(Scalar("SELECT SUM(AmountForecast) FROM tblBudgetCodes")))
        Assert.AreEqual(True, CBool(Scalar("SELECT IsModification FROM tblBudgets")))
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM BudgetsHistory"))
    End Sub

    ''' <summary>After a modification the modification history and the earlier version of the budget are shown.</summary>
    <Test>
    Public Sub ModificationHistoryIsShown()
        Dim AFM As String = NewDataFileWithYear()
        ModifyBudget()
        Disconnect()
        ConnectYear(AFM, Now.Year)
        Dim F As Form = Open(Of frmBudgetModifs)("mnuModifsReport")
        NoErrors()
        StringAssert.Contains("12/" & Now.Year, Shown(F))
        Dim H As frmBudgetHistory = Open(Of frmBudgetHistory)("mnuBudgetHistory")
        Dim List As ListView = Ctl(Of ListView)(H, "lstHistory")
        Assert.AreEqual(1, List.Items.Count)
        List.Items(0).Selected = True
        Invoke(H, "ViewBudget")
        WaitFor(Function() fBudgetReport IsNot Nothing AndAlso fBudgetReport.Visible, 10, "frmBudgetReport")
        Pump()
        NoErrors()
        StringAssert.Contains("Συνδρομές μελών", Shown(fBudgetReport))
    End Sub

    ''' <summary>Next year's draft (Μεταφορά όλων, save) lands in the forecasts file, and its report shows.</summary>
    <Test>
    Public Sub NextYearIsDrafted()
        OpenShared()
        Dim F As frmBudgetDraft = Open(Of frmBudgetDraft)("mnuBudgetDraft")
        CType(Field(F, "mnuCopyAll"), ToolStripMenuItem).PerformClick()
        F.Save()
        Expect("Η αποθήκευση ολοκληρώθηκε με επιτυχία")
        Assert.IsTrue(IO.File.Exists(ClientsPath & "FC" & Organization.AFM & "_" & (Now.Year + 1) & ".xsd"))
        Invoke(F, "mnuPrint_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() fBudgetDraftReport IsNot Nothing AndAlso fBudgetDraftReport.Visible, 10, "frmBudgetDraftReport")
        Pump()
        NoErrors()
        StringAssert.Contains("Συνδρομές μελών", Shown(fBudgetDraftReport))
    End Sub

    ''' <summary>Πρόχειρος απολογισμός shows the outcomes, incomes and assessment of the active year.</summary>
    <Test>
    Public Sub ProvisionalAssessmentIsShown()
        OpenShared()
        Dim F As frmBudgetImage = Open(Of frmBudgetImage)("mnuBudgetImage")
        Ctl(Of Button)(F, "btnApply").PerformClick()
        Pump()
        NoErrors()
        StringAssert.Contains("Συνδρομές μελών", Shown(F))
    End Sub

    ''' <summary>A past active year is closed through the rest analysis; then the assessment and the analysis are shown.</summary>
    <Test>
    Public Sub PastYearIsClosed()
        NewDataFileWithYear(Year:=Now.Year - 1)
        Assert.IsTrue(CType(Field(fMain, "mnuCloseBudget"), ToolStripMenuItem).Enabled)
        WhenShown(Of frmRestAnalysis)(Sub(R) Invoke(R, "lnkAccept_LinkClicked", Nothing, Nothing))
        Menu("mnuCloseBudget")
        Expect("Το κλείσιμο του οικονομικού έτους ολοκληρώθηκε επιτυχώς.")
        Assert.AreEqual(True, CBool(Scalar("SELECT isClosed FROM tblBudgets")))
        Assert.AreEqual(False, CBool(Scalar("SELECT isActive FROM tblBudgets")))
        Dim A As frmAssessment = Open(Of frmAssessment)("mnuAssessment")
        NoErrors()
        StringAssert.Contains("Συνδρομές μελών", Shown(A))
        Dim Rest As String = Nothing
        WhenShown(Of frmRestAnalysis)(Sub(R)
                                          Rest = Ctl(Of Label)(R, "lblCurrentRest").Text
                                          R.Close()
                                      End Sub)
        Menu("mnuRestAnalysis")
        WaitFor(Function() Rest IsNot Nothing, 10, "frmRestAnalysis")
        StringAssert.Contains("31/12/" & (Now.Year - 1), Rest)
    End Sub

    ''' <summary>
    ''' Εργαλεία → Ενεργοποίηση, offered for a draft year only, marks the year active and opens the
    ''' cash desk; the current year cannot be closed.
    ''' </summary>
    <Test>
    Public Sub YearIsActivated()
        Dim AFM As String = NewDataFileWithYear(Activate:=False)
        Dim Activate As ToolStripMenuItem = CType(Field(fMain, "mnuActivateBudget"), ToolStripMenuItem)
        Assert.IsTrue(Activate.Available AndAlso Activate.Enabled)
        ActivateYear()
        Assert.IsFalse(Activate.Enabled)
        Disconnect()
        ConnectYear(AFM, Now.Year)
        Assert.IsFalse(Activate.Enabled)
        Assert.AreEqual(True, CBool(Scalar("SELECT isActive FROM tblBudgets")))
        Assert.IsTrue(CType(Field(fMain, "mnuCashDesk"), ToolStripMenuItem).Enabled)
        Assert.AreEqual("Εκτέλεση προϋπολογισμού", CType(Field(fMain, "mnuBudget"), ToolStripMenuItem).Text)
        StringAssert.Contains("(Ενεργό)", CType(Field(fMain, "stBudgetYear"), ToolStripItem).Text)
        Assert.IsFalse(CType(Field(fMain, "mnuCloseBudget"), ToolStripMenuItem).Enabled)
    End Sub

    ''' <summary>Codes ticked in Κωδικοί συγκεντρωτικών καταστάσεων are saved as used in sums.</summary>
    <Test>
    Public Sub SumCodesAreSaved()
        OpenShared()
        Dim F As Form = Open(Of frmSumCodes)("mnuSumCustSupCodes")
        Dim List As ListView = Ctl(Of ListView)(F, "lstOutcomes")
        For Each Item As ListViewItem In List.Items
            Item.Checked = Item.Index < 2
        Next
        Invoke(F, "Save")
        NoErrors()
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM tblBudgetDrawing WHERE isOutcome=1 AND UsedInSums=1"))
    End Sub

    ''' <summary>Ομαδοποίηση: every code of the list (Kind Income or Outcome) copied, right click → Επικόλληση (offered) on the label Label.</summary>
    Private Sub Group(ByVal F As Form, ByVal Kind As String, ByVal Label As String)
        Ctl(Of TabControl)(F, "tbBindings").SelectedTab = Ctl(Of TabPage)(F, "tb" & Kind)
        Pump(50)
        Dim Codes As ListView = Ctl(Of ListView)(F, "lst" & Kind & "Codes")
        Invoke(F, "lst" & Kind & "Codes_GotFocus", Nothing, EventArgs.Empty)
        For Each Item As ListViewItem In Codes.Items
            Item.Selected = True
        Next
        Dim Count As Integer = Codes.SelectedItems.Count
        Invoke(F, "mnuCopy_Click", Nothing, EventArgs.Empty)
        Dim Tree As TreeView = Ctl(Of TreeView)(F, "tr" & Kind & "Labels")
        Invoke(F, "tr" & Kind & "Labels_GotFocus", Nothing, EventArgs.Empty)
        Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text = Label)
        Invoke(F, "MNU_Opening", Nothing, New System.ComponentModel.CancelEventArgs)
        Assert.IsTrue(CType(Field(F, "mnuPaste"), ToolStripMenuItem).Enabled, "Επικόλληση on " & Label)
        Invoke(F, "mnuPaste_Click", Nothing, EventArgs.Empty)
        NoErrors()
        Assert.AreEqual(Count, Tree.SelectedNode.Nodes.Count)
    End Sub

    ''' <summary>All income codes pasted onto "Συνδρομές μελών" and all outcome codes onto "Λειτουργικά έξοδα"; Κατάσταση εσόδων - εξόδων shows the vouchers' sums on those rows.</summary>
    <Test>
    Public Sub CodesAreGroupedUnderALabel()
        OpenShared()
        NewOutcome(30)
        Dim F As Form = Open(Of frmGroupInOut)("mnuGroupInOut")
        Group(F, "Income", "Συνδρομές μελών")
        Group(F, "Outcome", "Λειτουργικά έξοδα")
        F.Close()
        Dim Text As String = Shown(Open(Of frmInOutReport)("mnuInOutReport")).Replace(vbCr, "")
        NoErrors()
        StringAssert.Contains("1." & ChrW(160) & "Συνδρομές μελών" & vbLf & "50,00 €", Text)
        StringAssert.Contains("1." & ChrW(160) & "Λειτουργικά έξοδα" & vbLf & "30,00 €", Text)
    End Sub

    ' ---- S. Cash book and financial reports ----

    ''' <summary>Βιβλίο ταμείου opens with its incomes and outcomes reports.</summary>
    <Test>
    Public Sub CashBookIsShown()
        OpenShared()
        Dim F As Form = Open(Of frmCashBook)("mnuCashBook")
        NoErrors()
        Assert.IsNotEmpty(Shown(F))
    End Sub

    ''' <summary>Έσοδα - Έξοδα opens with its report.</summary>
    <Test>
    Public Sub MovementsAreShown()
        OpenShared()
        Dim F As Form = Open(Of frmMovements)("mnuMovements")
        NoErrors()
        StringAssert.Contains("ΚΙΝΗΣΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & Now.Year, Shown(F))
    End Sub

    ''' <summary>Δαπάνες μονάδων runs its report.</summary>
    <Test>
    Public Sub LaborOutcomesAreShown()
        OpenShared()
        Dim F As Form = Open(Of frmLaborOutcomes)("mnuLaborOutcomes")
        Ctl(Of Button)(F, "btnApply").PerformClick()
        Pump()
        NoErrors()
        Assert.IsNotEmpty(Shown(F))
    End Sub

    ''' <summary>Κινήσεις κατά αιτιολογία runs its report for incomes and outcomes.</summary>
    <Test>
    Public Sub MovesByReasonAreShown()
        OpenShared()
        Dim F As Form = Open(Of frmMovesByReason)("mnuMevesByReason")
        Ctl(Of Button)(F, "btnApply").PerformClick()
        Ctl(Of RadioButton)(F, "rdoOutcomes").Checked = True
        Ctl(Of Button)(F, "btnApply").PerformClick()
        Pump()
        NoErrors()
        Assert.IsNotEmpty(Shown(F))
    End Sub

    ''' <summary>Κατάσταση προμηθευτών - πελατών opens with its two reports.</summary>
    <Test>
    Public Sub SuppliersCustomersSummaryIsShown()
        OpenShared()
        Dim F As Form = Open(Of frmSupCustReport)("mnuSumCustSup")
        NoErrors()
        Assert.IsNotEmpty(Shown(F))
    End Sub

    ''' <summary>Κατάσταση εσόδων - εξόδων shows the grouping labels.</summary>
    <Test>
    Public Sub InOutStatementIsShown()
        OpenShared()
        Dim F As Form = Open(Of frmInOutReport)("mnuInOutReport")
        NoErrors()
        StringAssert.Contains("Επιχορηγήσεις", Shown(F))
    End Sub
End Class
