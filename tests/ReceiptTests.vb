''' <summary>
''' Collection receipts and their templates, through their forms, on a data file
''' with an active financial year.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ReceiptTests
    Private Shared AFM As String

    <SetUp>
    Public Sub Start()
        StartProgram()
        Reset()
        ' NUnit puts the thread's culture back after each test; the program runs in the Greek one PrepareVars set.
        GreekCulture()
        ' An active financial year with codes (receipts and vouchers need it).
        If AFM Is Nothing Then AFM = NewDataFileWithYear() Else Connect(AFM)
    End Sub

    <TearDown>
    Public Sub Stop_()
        For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X IsNot fMain).ToList()
            F.Close()
        Next
        Disconnect()
    End Sub

    ''' <summary>Clicks a menu item (right-click menu) of a form.</summary>
    Private Sub Click(ByVal Owner As Object, ByVal Name As String)
        CType(Field(Owner, Name), ToolStripItem).PerformClick()
        Pump()
    End Sub

#Region " Receipt templates "

    ''' <summary>Opens Διαχείριση → Υποδειγμάτων αποδείξεων είσπραξης.</summary>
    Private Function OpenTemplates() As frmReceipTemplates
        Menu("mnuReceiptTemplates")
        WaitFor(Function() fReceipTemplates IsNot Nothing AndAlso fReceipTemplates.Visible, 10, "frmReceipTemplates")
        Return fReceipTemplates
    End Function

    ''' <summary>The designer as the list's right-click Νέο υπόδειγμα opens it.</summary>
    Private Function NewDesigner() As frmReceptDesigner
        Click(OpenTemplates(), "mnuNew")
        WaitFor(Function() fReceptDesigner IsNot Nothing AndAlso fReceptDesigner.Visible, 10, "frmReceptDesigner")
        Return fReceptDesigner
    End Function

    ''' <summary>Fills a members template: title, the member fields given, one money field per amount (first code).</summary>
    Private Sub FillTemplate(ByVal D As frmReceptDesigner, ByVal Title As String, ByVal MemberFields() As String, ByVal ParamArray Amounts() As Decimal)
        Ctl(Of TextBox)(D, "txtMainTitle").Text = Title
        ' The user opens tab 2 to pick the fields (a list on a hidden tab has no selection on Mono).
        Ctl(Of TabControl)(D, "tbDesigner").SelectedTab = Ctl(Of TabPage)(D, "tbMember")
        Pump()
        Dim Avail As ListView = Ctl(Of ListView)(D, "lstMemberFields")
        For Each Name As String In MemberFields
            Avail.SelectedItems.Clear()
            Avail.Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = Name).Selected = True
            Click(D, "mnuAdd")
        Next
        ' What picking a chapter in the grid's code combo writes into the row (CellEndEdit).
        Dim Code As cComboItem = CType(Ctl(Of ComboBox)(D, "cboCodes").Items(1), cComboItem)
        Dim Rows As DataTable = CType(Field(D, "MoneyFields"), DataTable)
        For i As Integer = 0 To Amounts.Length - 1
            Rows.Rows(i)("Label") = "Ποσό " & (i + 1)
            Rows.Rows(i)("BudgetDrawingCode") = Code.Text
            Rows.Rows(i)("idDrawingBudget") = Code.ID
            Rows.Rows(i)("idIncomeType") = Code.Tag
            Rows.Rows(i)("InitValue") = Amounts(i)
            Rows.Rows(i)("AllowChange") = True
        Next
    End Sub

    ''' <summary>Designs and saves a members template; returns its id.</summary>
    Private Function MakeTemplate(ByVal Title As String, ByVal ParamArray Amounts() As Decimal) As Integer
        Dim D As frmReceptDesigner = NewDesigner()
        FillTemplate(D, Title, {"FirstName", "LastName"}, Amounts)
        D.Save()
        StringAssert.Contains("αποθηκεύτηκε με επιτυχία", String.Join(" | ", Messages))
        D.Close()
        Return CInt(Query("SELECT MAX(idTemplate) FROM ReceiptTemplates").Rows(0)(0))
    End Function

    ''' <summary>A template designed and saved is listed, with its member and money fields.</summary>
    <Test>
    Public Sub CreateReceiptTemplate()
        Dim Id As Integer = MakeTemplate("Συνδρομή", 30D)
        Dim T As DataRow = Query("SELECT MainTitle, isActive FROM ReceiptTemplates WHERE idTemplate = " & Id).Rows(0)
        Assert.AreEqual("Συνδρομή", T("MainTitle"))
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM ReceiptMemberFields WHERE idTemplate = " & Id).Rows(0)(0))
        Dim F As DataRow = Query("SELECT FieldName, Label, defaultValue FROM ReceiptFields WHERE idTemplate = " & Id).Rows(0)
        Assert.AreEqual("AMT001", Trim(CStr(F("FieldName"))))
        Assert.AreEqual(30D, CDec(F("defaultValue")))
        Assert.IsTrue(Ctl(Of ListView)(fReceipTemplates, "lstTemplates").Items.Cast(Of ListViewItem).Any(Function(I) CInt(I.Tag) = Id))
    End Sub

    ''' <summary>Editing a template reloads it in the designer and saves the change in place.</summary>
    <Test>
    Public Sub EditReceiptTemplate()
        Dim Id As Integer = MakeTemplate("Εγγραφή", 10D)
        Dim List As ListView = Ctl(Of ListView)(OpenTemplates(), "lstTemplates")
        List.Items.Cast(Of ListViewItem).First(Function(I) CInt(I.Tag) = Id).Selected = True
        Click(fReceipTemplates, "mnuEdit")
        WaitFor(Function() fReceptDesigner IsNot Nothing AndAlso fReceptDesigner.Visible, 10, "frmReceptDesigner")
        Assert.AreEqual("Εγγραφή", Ctl(Of TextBox)(fReceptDesigner, "txtMainTitle").Text)
        Assert.AreEqual(2, Ctl(Of ListView)(fReceptDesigner, "lstUsedFields").Items.Count)
        Ctl(Of TextBox)(fReceptDesigner, "txtSubTitle").Text = "Ετήσια"
        fReceptDesigner.Save()
        Assert.AreEqual("Ετήσια", Query("SELECT SubTitle FROM ReceiptTemplates WHERE idTemplate = " & Id).Rows(0)(0))
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM ReceiptFields WHERE idTemplate = " & Id).Rows(0)(0))
    End Sub

    ''' <summary>A new template saved a second time is updated, not stored twice.</summary>
    <Test>
    Public Sub NewTemplateSavedTwiceIsOne()
        Dim Before As Integer = CInt(Query("SELECT COUNT(*) FROM ReceiptTemplates").Rows(0)(0))
        Dim D As frmReceptDesigner = NewDesigner()
        FillTemplate(D, "Δύο αποθηκεύσεις", {"LastName"}, 5D)
        D.Save()
        Ctl(Of TextBox)(D, "txtSubTitle").Text = "Διορθωμένο"
        D.Save()
        Assert.AreEqual(Before + 1, CInt(Query("SELECT COUNT(*) FROM ReceiptTemplates").Rows(0)(0)))
    End Sub

    ''' <summary>A friends template opened for editing offers the friend fields, not the member ones.</summary>
    <Test>
    Public Sub EditFriendsTemplate()
        Dim D As frmReceptDesigner = NewDesigner()
        Ctl(Of RadioButton)(D, "rdoFriends").Checked = True
        FillTemplate(D, "Δωρεά φίλου", {"FirstName", "LastName"}, 5D)
        D.Save()
        D.Close()
        Dim Id As Integer = CInt(Query("SELECT MAX(idTemplate) FROM ReceiptTemplates").Rows(0)(0))
        Dim List As ListView = Ctl(Of ListView)(OpenTemplates(), "lstTemplates")
        List.Items.Cast(Of ListViewItem).First(Function(I) CInt(I.Tag) = Id).Selected = True
        Click(fReceipTemplates, "mnuEdit")
        WaitFor(Function() fReceptDesigner IsNot Nothing AndAlso fReceptDesigner.Visible, 10, "frmReceptDesigner")
        Assert.IsTrue(Ctl(Of RadioButton)(fReceptDesigner, "rdoFriends").Checked)
        Assert.AreEqual(2, Ctl(Of ListView)(fReceptDesigner, "lstUsedFields").Items.Count)
        Assert.IsFalse(Ctl(Of ListView)(fReceptDesigner, "lstMemberFields").Items.Cast(Of ListViewItem).Any(Function(I) CStr(I.Tag) = "isHonMember"))
    End Sub

    ''' <summary>Rules: a template with no title, no member field and no money field is refused with all three reasons.</summary>
    <Test>
    Public Sub EmptyTemplateIsRefused()
        Dim Before As Integer = CInt(Query("SELECT COUNT(*) FROM ReceiptTemplates").Rows(0)(0))
        Dim D As frmReceptDesigner = NewDesigner()
        D.Save()
        StringAssert.Contains("1. Ο τίτλος του υποδείγματος είναι κενός.", Messages.Last())
        StringAssert.Contains("2. Δεν έχετε περιλάβει κανένα στοιχείο μέλους.", Messages.Last())
        StringAssert.Contains("3. Δεν έχετε ορίσει κανένα πεδίο χρηματικού ποσού.", Messages.Last())
        ' A money field with a label but no chapter is refused too.
        FillTemplate(D, "Χωρίς κεφάλαιο", {"LastName"})
        CType(Field(D, "MoneyFields"), DataTable).Rows(0)("Label") = "Ποσό"
        D.Save()
        StringAssert.Contains("δεν έχει κεφάλαιο προϋπολογισμού", Messages.Last())
        Assert.AreEqual(Before, CInt(Query("SELECT COUNT(*) FROM ReceiptTemplates").Rows(0)(0)))
    End Sub

    ''' <summary>Cloning a template adds a copy in the same group with the same fields.</summary>
    <Test>
    Public Sub CloneReceiptTemplate()
        Dim Id As Integer = MakeTemplate("Δωρεά", 5D, 7D)
        Dim List As ListView = Ctl(Of ListView)(OpenTemplates(), "lstTemplates")
        List.Items.Cast(Of ListViewItem).First(Function(I) CInt(I.Tag) = Id).Selected = True
        Invoke(fReceipTemplates, "CloneTemplate")
        StringAssert.Contains("Το αντίγραφο υποδείγματος δημιουργήθηκε", Messages.Last())
        Dim Copy As DataRow = Query("SELECT idTemplate, idGroup, MainTitle FROM ReceiptTemplates WHERE idTemplate > " & Id).Rows(0)
        Assert.AreEqual("Δωρεά", Copy("MainTitle"))
        Assert.AreEqual(Query("SELECT idGroup FROM ReceiptTemplates WHERE idTemplate = " & Id).Rows(0)(0), Copy("idGroup"))
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM ReceiptFields WHERE idTemplate = " & CInt(Copy("idTemplate"))).Rows(0)(0))
        Assert.AreEqual(2, Query("SELECT COUNT(*) FROM ReceiptMemberFields WHERE idTemplate = " & CInt(Copy("idTemplate"))).Rows(0)(0))
        Assert.IsTrue(List.Items.Cast(Of ListViewItem).Any(Function(I) CInt(I.Tag) = CInt(Copy("idTemplate"))))
    End Sub

    ''' <summary>Deleting an unused template removes it with its fields.</summary>
    <Test>
    Public Sub DeleteReceiptTemplate()
        Dim Id As Integer = MakeTemplate("Προς διαγραφή", 1D)
        Dim List As ListView = Ctl(Of ListView)(OpenTemplates(), "lstTemplates")
        List.Items.Cast(Of ListViewItem).First(Function(I) CInt(I.Tag) = Id).Selected = True
        Click(fReceipTemplates, "mnuDelete")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM ReceiptTemplates WHERE idTemplate = " & Id).Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM ReceiptFields WHERE idTemplate = " & Id).Rows(0)(0))
        Assert.IsFalse(List.Items.Cast(Of ListViewItem).Any(Function(I) CInt(I.Tag) = Id))
    End Sub

#End Region

#Region " Receipts "

    ''' <summary>The text the report window's viewer shows.</summary>
    Private Function ReportText(ByVal F As Control) As String
        For Each C As Control In F.Controls
            If TypeOf C Is Stimulsoft.Report.Viewer.StiViewerControl Then Return CType(Field(C, "txtPage"), TextBox).Text
            Dim Inner As String = ReportText(C)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ''' <summary>A members template (made once) and a member entered in the register (once).</summary>
    Private Function FeeTemplate() As Integer
        If CInt(Query("SELECT COUNT(*) FROM tblMembers").Rows(0)(0)) = 0 Then
            Menu("mnuMembers")
            WaitFor(Function() fMembersIndex IsNot Nothing AndAlso fMembersIndex.Visible, 10, "members index")
            fMembersIndex.CreateNew()
            Pump()
            Ctl(Of TextBox)(fMember, "txtFirstName").Text = "Νίκος"
            Ctl(Of TextBox)(fMember, "txtLastName").Text = "Εισπράκτορας"
            fMember.Save()
            fMember.Close()
            fMembersIndex.Close()
            Pump()
        End If
        Dim Found As DataTable = Query("SELECT idTemplate FROM ReceiptTemplates WHERE MainTitle = 'Συνδρομή μέλους'")
        If Found.Rows.Count > 0 Then Return CInt(Found.Rows(0)(0))
        Dim Id As Integer = MakeTemplate("Συνδρομή μέλους", 30D, 0D)
        fReceipTemplates.Close()
        Return Id
    End Function

    ''' <summary>Ταμείο → Απόδειξη είσπραξης: template, member picked in the register, amounts, Save. Returns the new idReceipt (0 if none).</summary>
    Private Function IssueReceipt(ByVal Template As Integer, ByVal Amounts() As Decimal, Optional ByVal Print As Boolean = False) As Integer
        Menu("mnuReceipt")
        WaitFor(Function() fReceipt IsNot Nothing AndAlso fReceipt.Visible, 10, "frmReceipt")
        Dim R As frmReceipt = fReceipt
        Dim Templates As ComboBox = Ctl(Of ComboBox)(R, "cboTemplates")
        Templates.SelectedItem = Templates.Items.Cast(Of cComboItem).First(Function(I) I.ID = Template)
        Pump()
        Ctl(Of Button)(R, "btnMembers").PerformClick()
        WaitFor(Function() fMembersIndex IsNot Nothing AndAlso fMembersIndex.Visible, 10, "members picker")
        Ctl(Of Button)(fMembersIndex, "btnSearch").PerformClick()
        Pump()
        Ctl(Of DataGridView)(fMembersIndex, "grdMembers").Rows(0).Selected = True
        Invoke(fMembersIndex, "grdMembers_DoubleClick", Nothing, EventArgs.Empty)
        Pump()
        Dim Values As DataTable = CType(Field(R, "MoneyValues"), DataTable)
        For i As Integer = 0 To Amounts.Length - 1
            Values.Rows(i)("Amount") = Amounts(i)
        Next
        Dim Before As Integer = CInt(Query("SELECT COUNT(*) FROM tblReceipts").Rows(0)(0))
        Answer(DialogResult.Yes, If(Print, DialogResult.Yes, DialogResult.No))
        R.Save()
        R.Close()
        Pump()
        If CInt(Query("SELECT COUNT(*) FROM tblReceipts").Rows(0)(0)) = Before Then Return 0
        Return CInt(Query("SELECT MAX(idReceipt) FROM tblReceipts").Rows(0)(0))
    End Function

    ''' <summary>Εργαλεία → Ευρετήριο → Αποδείξεων είσπραξης, searched with its own button and the receipt selected.</summary>
    Private Function FindReceipt(ByVal Id As Integer) As frmReceiptIndex
        If fReceiptIndex Is Nothing Then Menu("mnuReceipts")
        WaitFor(Function() fReceiptIndex IsNot Nothing AndAlso fReceiptIndex.Visible, 10, "frmReceiptIndex")
        Ctl(Of Button)(fReceiptIndex, "btnSearch").PerformClick()
        Pump()
        Dim Grid As DataGridView = Ctl(Of DataGridView)(fReceiptIndex, "grdReceipts")
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(G) CInt(G.Cells("idReceipt").Value) = Id).Selected = True
        Pump()
        Return fReceiptIndex
    End Function

    ''' <summary>A receipt of a members template gets a number and one income voucher per amount; printing shows it.</summary>
    <Test>
    Public Sub IssueAndPrintReceipt()
        Dim Id As Integer = IssueReceipt(FeeTemplate(), {30D, 12.5D}, True)
        Assert.That(Id, [Is].GreaterThan(0), String.Join(" | ", Messages))
        StringAssert.Contains("ολοκληρώθηκε επιτυχώς", String.Join(" | ", Messages))
        Dim R As DataRow = Query("SELECT ReceiptNum, AMT001, AMT002 FROM tblReceipts WHERE idReceipt = " & Id).Rows(0)
        Assert.AreEqual(30D, CDec(R("AMT001")))
        Assert.AreEqual(12.5D, CDec(R("AMT002")))
        Dim Incomes As DataTable = Query("SELECT Amount FROM tblIncomes WHERE idReceipt = " & Id & " ORDER BY idIncome")
        Assert.AreEqual(2, Incomes.Rows.Count)
        Assert.AreEqual(42.5D, CDec(Incomes.Rows(0)(0)) + CDec(Incomes.Rows(1)(0)))
        WaitFor(Function() fReportView IsNot Nothing AndAlso fReportView.Visible, 10, "receipt report")
        StringAssert.Contains("Εισπράκτορας", ReportText(fReportView))
    End Sub

    ''' <summary>The index finds the receipt, and Επισκόπηση shows it in the report window.</summary>
    <Test>
    Public Sub SearchAndPreviewReceipt()
        Dim Id As Integer = IssueReceipt(FeeTemplate(), {20D})
        Click(FindReceipt(Id), "mnuPrint")
        WaitFor(Function() fReportView IsNot Nothing AndAlso fReportView.Visible, 10, "receipt report")
        StringAssert.Contains("Εισπράκτορας", ReportText(fReportView))
    End Sub

    ''' <summary>Επεξεργασία from the index shows both amounts; a changed amount is saved to the receipt and its voucher.</summary>
    <Test>
    Public Sub EditReceiptFromIndex()
        Dim Id As Integer = IssueReceipt(FeeTemplate(), {40D, 10D})
        Click(FindReceipt(Id), "mnuEdit")
        WaitFor(Function() fReceipt IsNot Nothing AndAlso fReceipt.Visible, 10, "frmReceipt")
        Dim Values As DataTable = CType(Field(fReceipt, "MoneyValues"), DataTable)
        Assert.AreEqual("40|10", String.Join("|", Values.Rows.Cast(Of DataRow).Select(Function(R) CDec(R("Amount")).ToString("0"))), String.Join(" | ", Messages))
        Values.Rows(0)("Amount") = 45D
        Answer(DialogResult.Yes, DialogResult.No)
        fReceipt.Save()
        Pump()
        Assert.AreEqual(45D, CDec(Query("SELECT AMT001 FROM tblReceipts WHERE idReceipt = " & Id).Rows(0)(0)))
        Assert.AreEqual(45D, CDec(Query("SELECT Amount FROM tblIncomes WHERE ReceptField = 'AMT001' AND idReceipt = " & Id).Rows(0)(0)))
    End Sub

    ''' <summary>The last receipt is deleted with its income vouchers.</summary>
    <Test>
    Public Sub DeleteLastReceipt()
        Dim Id As Integer = IssueReceipt(FeeTemplate(), {15D})
        Click(FindReceipt(Id), "mnuDelete")
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblReceipts WHERE idReceipt = " & Id).Rows(0)(0))
        Assert.AreEqual(0, Query("SELECT COUNT(*) FROM tblIncomes WHERE idReceipt = " & Id).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Rules: numbers run on per template group; an earlier receipt may not be deleted;
    ''' a receipt with no positive amount is refused.
    ''' </summary>
    <Test>
    Public Sub ReceiptNumberingAndRefusals()
        Dim T As Integer = FeeTemplate()
        Dim First As Integer = IssueReceipt(T, {10D})
        Dim Second As Integer = IssueReceipt(T, {11D})
        Dim Num As Func(Of Integer, Integer) = Function(Id) CInt(Query("SELECT ReceiptNum FROM tblReceipts WHERE idReceipt = " & Id).Rows(0)(0))
        Assert.AreEqual(Num(First) + 1, Num(Second))
        Click(FindReceipt(First), "mnuDelete")
        StringAssert.Contains("δεν είναι η τελευταία εκδοθείσα", Messages.Last())
        Assert.AreEqual(1, Query("SELECT COUNT(*) FROM tblReceipts WHERE idReceipt = " & First).Rows(0)(0))
        Assert.AreEqual(0, IssueReceipt(T, {0D}))
        StringAssert.Contains("Τουλάχιστον ένα χρηματικό ποσό πρέπει να είναι μεγαλύτερο από μηδέν", String.Join(" | ", Messages))
    End Sub

#End Region
End Class
