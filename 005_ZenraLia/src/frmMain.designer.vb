Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.STS = New System.Windows.Forms.StatusStrip()
        Me.stUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stBudgetYear = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCashDesk = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCashPay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCashTake = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAPD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReceipt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndexes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAPDs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReceipts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVouchers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWithdraws = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeposits = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBills = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancellations = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCashMems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCashFriends = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTaxes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertifs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatements = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTempStatements = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMTPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMTPYCertifs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIKA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIKACertifs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDocTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuModifyBudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuModifsReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgetHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgetDraft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgetImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssessment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCashBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovements = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLaborOutcomes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMevesByReason = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovementsAnalisys = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSumCustSup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInOutReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRestAnalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivateBudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseBudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrganization = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultReason = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriceList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReceiptTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBooks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWorkFlow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssignments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendReceive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMemberFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFriendFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuErrorLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExecSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCatalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMembers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFriends = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSuppliers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSupplierCategories = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFundSources = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIncomeSources = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIncomeTypes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutcomeTypes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvoiceTypes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBankAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAssetStates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssetSources = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssetCategories = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAuthors = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSumCustSupCodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGroupInOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgetDrawing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgets = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClientsPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS1 = New System.Windows.Forms.ToolStrip()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.SEP01 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnMembers = New System.Windows.Forms.ToolStripButton()
        Me.btnFriends = New System.Windows.Forms.ToolStripButton()
        Me.btnSuppliers = New System.Windows.Forms.ToolStripButton()
        Me.SEP002 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnBudget = New System.Windows.Forms.ToolStripButton()
        Me.btnCashBook = New System.Windows.Forms.ToolStripButton()
        Me.SEP003 = New System.Windows.Forms.ToolStripSeparator()
        Me.cboBudgetYears = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.IML = New System.Windows.Forms.ImageList(Me.components)
        Me.NOTIF = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.STS.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.TS1.SuspendLayout()
        Me.SuspendLayout()
        '
        'STS
        '
        Me.STS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stUser, Me.stBudgetYear})
        Me.STS.Location = New System.Drawing.Point(0, 538)
        Me.STS.Name = "STS"
        Me.STS.Size = New System.Drawing.Size(889, 22)
        Me.STS.TabIndex = 3
        '
        'stUser
        '
        Me.stUser.Name = "stUser"
        Me.stUser.Size = New System.Drawing.Size(437, 17)
        Me.stUser.Spring = True
        Me.stUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stBudgetYear
        '
        Me.stBudgetYear.Name = "stBudgetYear"
        Me.stBudgetYear.Size = New System.Drawing.Size(437, 17)
        Me.stBudgetYear.Spring = True
        Me.stBudgetYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuMain
        '
        Me.mnuMain.BackColor = System.Drawing.Color.White
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuCashDesk, Me.mnuTools, Me.mnuAdmin, Me.mnuWindow, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.MdiWindowListItem = Me.mnuWindow
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(889, 24)
        Me.mnuMain.TabIndex = 4
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConnect, Me.mnuDisconnect, Me.ToolStripSeparator3, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(55, 20)
        Me.mnuFile.Text = "Αρχείο"
        '
        'mnuConnect
        '
        Me.mnuConnect.Name = "mnuConnect"
        Me.mnuConnect.Size = New System.Drawing.Size(143, 22)
        Me.mnuConnect.Text = "Σύνδεση"
        '
        'mnuDisconnect
        '
        Me.mnuDisconnect.Name = "mnuDisconnect"
        Me.mnuDisconnect.Size = New System.Drawing.Size(143, 22)
        Me.mnuDisconnect.Text = "Αποσύνδεση"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(140, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(143, 22)
        Me.mnuExit.Text = "Έξοδος"
        '
        'mnuCashDesk
        '
        Me.mnuCashDesk.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCashPay, Me.mnuCashTake, Me.mnuAPD, Me.mnuReceipt, Me.mnuBill})
        Me.mnuCashDesk.Name = "mnuCashDesk"
        Me.mnuCashDesk.Size = New System.Drawing.Size(55, 20)
        Me.mnuCashDesk.Text = "Ταμείο"
        '
        'mnuCashPay
        '
        Me.mnuCashPay.Name = "mnuCashPay"
        Me.mnuCashPay.Size = New System.Drawing.Size(182, 22)
        Me.mnuCashPay.Text = "Ένταλμα πληρωμής"
        '
        'mnuCashTake
        '
        Me.mnuCashTake.Name = "mnuCashTake"
        Me.mnuCashTake.Size = New System.Drawing.Size(182, 22)
        Me.mnuCashTake.Text = "Ένταλμα είσπραξης"
        '
        'mnuAPD
        '
        Me.mnuAPD.Name = "mnuAPD"
        Me.mnuAPD.Size = New System.Drawing.Size(182, 22)
        Me.mnuAPD.Text = "Απόδειξη δαπανών"
        '
        'mnuReceipt
        '
        Me.mnuReceipt.Name = "mnuReceipt"
        Me.mnuReceipt.Size = New System.Drawing.Size(182, 22)
        Me.mnuReceipt.Text = "Απόδειξη είσπραξης"
        '
        'mnuBill
        '
        Me.mnuBill.Name = "mnuBill"
        Me.mnuBill.Size = New System.Drawing.Size(182, 22)
        Me.mnuBill.Text = "Παραστατικό"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIndexes, Me.ToolStripSeparator8, Me.mnuTaxes, Me.mnuDocTemplates, Me.mnuAssets, Me.ToolStripSeparator10, Me.mnuBudget, Me.mnuModifyBudget, Me.mnuModifsReport, Me.mnuBudgetHistory, Me.mnuBudgetDraft, Me.mnuBudgetImage, Me.mnuAssessment, Me.ToolStripSeparator13, Me.mnuCashBook, Me.mnuMovements, Me.mnuLaborOutcomes, Me.mnuMevesByReason, Me.mnuMovementsAnalisys, Me.mnuSumCustSup, Me.mnuInOutReport, Me.ToolStripSeparator9, Me.mnuRestAnalysis, Me.mnuActivateBudget, Me.mnuCloseBudget})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(66, 20)
        Me.mnuTools.Text = "Εργαλεία"
        '
        'mnuIndexes
        '
        Me.mnuIndexes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAPDs, Me.mnuReceipts, Me.mnuVouchers, Me.mnuWithdraws, Me.mnuDeposits, Me.mnuBills, Me.mnuCancellations, Me.ToolStripSeparator2, Me.mnuCashMems, Me.mnuCashFriends})
        Me.mnuIndexes.Name = "mnuIndexes"
        Me.mnuIndexes.Size = New System.Drawing.Size(298, 22)
        Me.mnuIndexes.Text = "Ευρετήριο"
        '
        'mnuAPDs
        '
        Me.mnuAPDs.Name = "mnuAPDs"
        Me.mnuAPDs.Size = New System.Drawing.Size(209, 22)
        Me.mnuAPDs.Text = "Αποδείξεων δαπανών"
        '
        'mnuReceipts
        '
        Me.mnuReceipts.Name = "mnuReceipts"
        Me.mnuReceipts.Size = New System.Drawing.Size(209, 22)
        Me.mnuReceipts.Text = "Αποδείξεων είσπραξης"
        '
        'mnuVouchers
        '
        Me.mnuVouchers.Name = "mnuVouchers"
        Me.mnuVouchers.Size = New System.Drawing.Size(209, 22)
        Me.mnuVouchers.Text = "Ενταλμάτων"
        '
        'mnuWithdraws
        '
        Me.mnuWithdraws.Name = "mnuWithdraws"
        Me.mnuWithdraws.Size = New System.Drawing.Size(209, 22)
        Me.mnuWithdraws.Text = "Αναλήψεων"
        '
        'mnuDeposits
        '
        Me.mnuDeposits.Name = "mnuDeposits"
        Me.mnuDeposits.Size = New System.Drawing.Size(209, 22)
        Me.mnuDeposits.Text = "Καταθέσεων"
        '
        'mnuBills
        '
        Me.mnuBills.Name = "mnuBills"
        Me.mnuBills.Size = New System.Drawing.Size(209, 22)
        Me.mnuBills.Text = "Πρόχειρο παραστατικών"
        '
        'mnuCancellations
        '
        Me.mnuCancellations.Name = "mnuCancellations"
        Me.mnuCancellations.Size = New System.Drawing.Size(209, 22)
        Me.mnuCancellations.Text = "Ακυρώσεων"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(206, 6)
        '
        'mnuCashMems
        '
        Me.mnuCashMems.Name = "mnuCashMems"
        Me.mnuCashMems.Size = New System.Drawing.Size(209, 22)
        Me.mnuCashMems.Text = "Εισφορών μελών"
        '
        'mnuCashFriends
        '
        Me.mnuCashFriends.Name = "mnuCashFriends"
        Me.mnuCashFriends.Size = New System.Drawing.Size(209, 22)
        Me.mnuCashFriends.Text = "Εισφορών φίλων"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(295, 6)
        '
        'mnuTaxes
        '
        Me.mnuTaxes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCertifs, Me.mnuStatements, Me.mnuTempStatements, Me.ToolStripSeparator16, Me.mnuMTPY, Me.mnuMTPYCertifs, Me.ToolStripSeparator17, Me.mnuIKA, Me.mnuIKACertifs})
        Me.mnuTaxes.Name = "mnuTaxes"
        Me.mnuTaxes.Size = New System.Drawing.Size(298, 22)
        Me.mnuTaxes.Text = "Φόροι και κρατήσεις"
        '
        'mnuCertifs
        '
        Me.mnuCertifs.Name = "mnuCertifs"
        Me.mnuCertifs.Size = New System.Drawing.Size(220, 22)
        Me.mnuCertifs.Text = "Βεβαιώσεις παρακράτησης"
        '
        'mnuStatements
        '
        Me.mnuStatements.Name = "mnuStatements"
        Me.mnuStatements.Size = New System.Drawing.Size(220, 22)
        Me.mnuStatements.Text = "Δηλώσεις απόδοσης"
        '
        'mnuTempStatements
        '
        Me.mnuTempStatements.Name = "mnuTempStatements"
        Me.mnuTempStatements.Size = New System.Drawing.Size(220, 22)
        Me.mnuTempStatements.Text = "Προσωρινές δηλώσεις"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(217, 6)
        '
        'mnuMTPY
        '
        Me.mnuMTPY.Name = "mnuMTPY"
        Me.mnuMTPY.Size = New System.Drawing.Size(220, 22)
        Me.mnuMTPY.Text = "Δηλώσεις Μ.Τ.Π.Υ"
        '
        'mnuMTPYCertifs
        '
        Me.mnuMTPYCertifs.Name = "mnuMTPYCertifs"
        Me.mnuMTPYCertifs.Size = New System.Drawing.Size(220, 22)
        Me.mnuMTPYCertifs.Text = "Βεβαιώσεις Μ.Τ.Π.Υ."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(217, 6)
        '
        'mnuIKA
        '
        Me.mnuIKA.Name = "mnuIKA"
        Me.mnuIKA.Size = New System.Drawing.Size(220, 22)
        Me.mnuIKA.Text = "Δηλώσεις Ι.Κ.Α. - Ε.Τ.Α.Μ."
        '
        'mnuIKACertifs
        '
        Me.mnuIKACertifs.Name = "mnuIKACertifs"
        Me.mnuIKACertifs.Size = New System.Drawing.Size(220, 22)
        Me.mnuIKACertifs.Text = "Βεβαιώσεις Ι.Κ.Α. - Ε.Τ.Α.Μ."
        '
        'mnuDocTemplates
        '
        Me.mnuDocTemplates.Name = "mnuDocTemplates"
        Me.mnuDocTemplates.Size = New System.Drawing.Size(298, 22)
        Me.mnuDocTemplates.Text = "Υποδείγματα εγγράφων"
        '
        'mnuAssets
        '
        Me.mnuAssets.Name = "mnuAssets"
        Me.mnuAssets.Size = New System.Drawing.Size(298, 22)
        Me.mnuAssets.Text = "Μητρώο παγίων"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(295, 6)
        '
        'mnuBudget
        '
        Me.mnuBudget.Name = "mnuBudget"
        Me.mnuBudget.Size = New System.Drawing.Size(298, 22)
        Me.mnuBudget.Text = "Εκτέλεση προϋπολογισμού"
        '
        'mnuModifyBudget
        '
        Me.mnuModifyBudget.Name = "mnuModifyBudget"
        Me.mnuModifyBudget.Size = New System.Drawing.Size(298, 22)
        Me.mnuModifyBudget.Text = "Τροποποίηση προϋπολογισμού"
        '
        'mnuModifsReport
        '
        Me.mnuModifsReport.Name = "mnuModifsReport"
        Me.mnuModifsReport.Size = New System.Drawing.Size(298, 22)
        Me.mnuModifsReport.Text = "Ιστορικό τροποποιήσεων"
        '
        'mnuBudgetHistory
        '
        Me.mnuBudgetHistory.Name = "mnuBudgetHistory"
        Me.mnuBudgetHistory.Size = New System.Drawing.Size(298, 22)
        Me.mnuBudgetHistory.Text = "Ιστορικό προϋπολογισμού"
        '
        'mnuBudgetDraft
        '
        Me.mnuBudgetDraft.Name = "mnuBudgetDraft"
        Me.mnuBudgetDraft.Size = New System.Drawing.Size(298, 22)
        Me.mnuBudgetDraft.Text = "Κατάρτιση  προϋπολογισμού επόμ. έτους"
        '
        'mnuBudgetImage
        '
        Me.mnuBudgetImage.Name = "mnuBudgetImage"
        Me.mnuBudgetImage.Size = New System.Drawing.Size(298, 22)
        Me.mnuBudgetImage.Text = "Πρόχειρος απολογισμός (με κριτήρια)"
        '
        'mnuAssessment
        '
        Me.mnuAssessment.Name = "mnuAssessment"
        Me.mnuAssessment.Size = New System.Drawing.Size(298, 22)
        Me.mnuAssessment.Text = "Απολογισμός"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(295, 6)
        '
        'mnuCashBook
        '
        Me.mnuCashBook.Name = "mnuCashBook"
        Me.mnuCashBook.Size = New System.Drawing.Size(298, 22)
        Me.mnuCashBook.Text = "Βιβλίο ταμείου"
        '
        'mnuMovements
        '
        Me.mnuMovements.Name = "mnuMovements"
        Me.mnuMovements.Size = New System.Drawing.Size(298, 22)
        Me.mnuMovements.Text = "Έσοδα - Έξοδα"
        '
        'mnuLaborOutcomes
        '
        Me.mnuLaborOutcomes.Name = "mnuLaborOutcomes"
        Me.mnuLaborOutcomes.Size = New System.Drawing.Size(298, 22)
        Me.mnuLaborOutcomes.Text = "Δαπάνες μονάδων"
        '
        'mnuMevesByReason
        '
        Me.mnuMevesByReason.Name = "mnuMevesByReason"
        Me.mnuMevesByReason.Size = New System.Drawing.Size(298, 22)
        Me.mnuMevesByReason.Text = "Κινήσεις κατά αιτιολογία"
        '
        'mnuMovementsAnalisys
        '
        Me.mnuMovementsAnalisys.Name = "mnuMovementsAnalisys"
        Me.mnuMovementsAnalisys.Size = New System.Drawing.Size(298, 22)
        Me.mnuMovementsAnalisys.Text = "Στατιστικά εσόδων - εξόδων"
        '
        'mnuSumCustSup
        '
        Me.mnuSumCustSup.Name = "mnuSumCustSup"
        Me.mnuSumCustSup.Size = New System.Drawing.Size(298, 22)
        Me.mnuSumCustSup.Text = "Κατάσταση προμηθευτών - πελάτων"
        '
        'mnuInOutReport
        '
        Me.mnuInOutReport.Name = "mnuInOutReport"
        Me.mnuInOutReport.Size = New System.Drawing.Size(298, 22)
        Me.mnuInOutReport.Text = "Κατάσταση εσόδων - εξόδων"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(295, 6)
        '
        'mnuRestAnalysis
        '
        Me.mnuRestAnalysis.Name = "mnuRestAnalysis"
        Me.mnuRestAnalysis.Size = New System.Drawing.Size(298, 22)
        Me.mnuRestAnalysis.Text = "Ανάλυση χρηματικού υπολοίπου"
        '
        'mnuActivateBudget
        '
        Me.mnuActivateBudget.Name = "mnuActivateBudget"
        Me.mnuActivateBudget.Size = New System.Drawing.Size(298, 22)
        Me.mnuActivateBudget.Text = "Ενεργοποίηση οικονομικής χρήσης"
        '
        'mnuCloseBudget
        '
        Me.mnuCloseBudget.Name = "mnuCloseBudget"
        Me.mnuCloseBudget.Size = New System.Drawing.Size(298, 22)
        Me.mnuCloseBudget.Text = "Κλείσιμο οικονομικής χρήσης"
        '
        'mnuAdmin
        '
        Me.mnuAdmin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOrganization, Me.mnuChangeNames, Me.mnuDefaultReason, Me.mnuPriceList, Me.mnuReceiptTemplates, Me.mnuBooks, Me.mnuWorkFlow, Me.ToolStripSeparator1, Me.mnuMemberFields, Me.mnuFriendFields, Me.ToolStripSeparator12, Me.mnuLog, Me.mnuErrorLog, Me.mnuExecSQL, Me.ToolStripSeparator6, Me.mnuUsers, Me.mnuCatalog, Me.ToolStripSeparator7, Me.mnuSumCustSupCodes, Me.mnuGroupInOut, Me.mnuBudgetDrawing, Me.mnuBudgets})
        Me.mnuAdmin.Name = "mnuAdmin"
        Me.mnuAdmin.Size = New System.Drawing.Size(75, 20)
        Me.mnuAdmin.Text = "Διαχείριση"
        '
        'mnuOrganization
        '
        Me.mnuOrganization.Name = "mnuOrganization"
        Me.mnuOrganization.Size = New System.Drawing.Size(292, 22)
        Me.mnuOrganization.Text = "Στοιχείων οργανισμού"
        '
        'mnuChangeNames
        '
        Me.mnuChangeNames.Name = "mnuChangeNames"
        Me.mnuChangeNames.Size = New System.Drawing.Size(292, 22)
        Me.mnuChangeNames.Text = "Αλλαγή ονομασιών"
        '
        'mnuDefaultReason
        '
        Me.mnuDefaultReason.Name = "mnuDefaultReason"
        Me.mnuDefaultReason.Size = New System.Drawing.Size(292, 22)
        Me.mnuDefaultReason.Text = "Αιτιολογιών ΑΠ.Δ."
        '
        'mnuPriceList
        '
        Me.mnuPriceList.Name = "mnuPriceList"
        Me.mnuPriceList.Size = New System.Drawing.Size(292, 22)
        Me.mnuPriceList.Text = "Τιμοκαταλόγου εισφορών"
        '
        'mnuReceiptTemplates
        '
        Me.mnuReceiptTemplates.Name = "mnuReceiptTemplates"
        Me.mnuReceiptTemplates.Size = New System.Drawing.Size(292, 22)
        Me.mnuReceiptTemplates.Text = "Υποδειγμάτων αποδείξεων είσπραξης"
        '
        'mnuBooks
        '
        Me.mnuBooks.Name = "mnuBooks"
        Me.mnuBooks.Size = New System.Drawing.Size(292, 22)
        Me.mnuBooks.Text = "Δανειστικής βιβλιοθήκης"
        '
        'mnuWorkFlow
        '
        Me.mnuWorkFlow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAssignments, Me.mnuSendReceive})
        Me.mnuWorkFlow.Name = "mnuWorkFlow"
        Me.mnuWorkFlow.Size = New System.Drawing.Size(292, 22)
        Me.mnuWorkFlow.Text = "Ροής εργασιών"
        '
        'mnuAssignments
        '
        Me.mnuAssignments.Name = "mnuAssignments"
        Me.mnuAssignments.Size = New System.Drawing.Size(251, 22)
        Me.mnuAssignments.Text = "Αναθέσεις εργασιών"
        '
        'mnuSendReceive
        '
        Me.mnuSendReceive.Name = "mnuSendReceive"
        Me.mnuSendReceive.Size = New System.Drawing.Size(251, 22)
        Me.mnuSendReceive.Text = "Αποστολή / παραλαβή κινήσεων"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(289, 6)
        '
        'mnuMemberFields
        '
        Me.mnuMemberFields.Name = "mnuMemberFields"
        Me.mnuMemberFields.Size = New System.Drawing.Size(292, 22)
        Me.mnuMemberFields.Text = "Σχεδίαση μητρώου μελών"
        '
        'mnuFriendFields
        '
        Me.mnuFriendFields.Name = "mnuFriendFields"
        Me.mnuFriendFields.Size = New System.Drawing.Size(292, 22)
        Me.mnuFriendFields.Text = "Σχεδίαση καταλόγου φίλων"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(289, 6)
        '
        'mnuLog
        '
        Me.mnuLog.Name = "mnuLog"
        Me.mnuLog.Size = New System.Drawing.Size(292, 22)
        Me.mnuLog.Text = "Αρχείου καταγραφής ενεργειών"
        '
        'mnuErrorLog
        '
        Me.mnuErrorLog.Name = "mnuErrorLog"
        Me.mnuErrorLog.Size = New System.Drawing.Size(292, 22)
        Me.mnuErrorLog.Text = "Καταγραφής συμβάντων"
        '
        'mnuExecSQL
        '
        Me.mnuExecSQL.Name = "mnuExecSQL"
        Me.mnuExecSQL.Size = New System.Drawing.Size(292, 22)
        Me.mnuExecSQL.Text = "Εκτέλεση SQL Script"
        Me.mnuExecSQL.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(289, 6)
        '
        'mnuUsers
        '
        Me.mnuUsers.Name = "mnuUsers"
        Me.mnuUsers.Size = New System.Drawing.Size(292, 22)
        Me.mnuUsers.Text = "Χρηστών"
        '
        'mnuCatalog
        '
        Me.mnuCatalog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMembers, Me.mnuFriends, Me.mnuSuppliers, Me.ToolStripSeparator4, Me.mnuSupplierCategories, Me.mnuFundSources, Me.mnuIncomeSources, Me.mnuIncomeTypes, Me.mnuOutcomeTypes, Me.mnuInvoiceTypes, Me.mnuBankAccounts, Me.ToolStripSeparator14, Me.mnuAssetStates, Me.mnuAssetSources, Me.mnuAssetCategories, Me.ToolStripSeparator15, Me.mnuAuthors, Me.mnuTags})
        Me.mnuCatalog.Name = "mnuCatalog"
        Me.mnuCatalog.Size = New System.Drawing.Size(292, 22)
        Me.mnuCatalog.Text = "Καταλόγου"
        '
        'mnuMembers
        '
        Me.mnuMembers.Name = "mnuMembers"
        Me.mnuMembers.Size = New System.Drawing.Size(272, 22)
        Me.mnuMembers.Text = "Μητρώο Μελών"
        '
        'mnuFriends
        '
        Me.mnuFriends.Name = "mnuFriends"
        Me.mnuFriends.Size = New System.Drawing.Size(272, 22)
        Me.mnuFriends.Text = "Φίλων"
        '
        'mnuSuppliers
        '
        Me.mnuSuppliers.Name = "mnuSuppliers"
        Me.mnuSuppliers.Size = New System.Drawing.Size(272, 22)
        Me.mnuSuppliers.Text = "Συναλλασσομένων"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(269, 6)
        '
        'mnuSupplierCategories
        '
        Me.mnuSupplierCategories.Name = "mnuSupplierCategories"
        Me.mnuSupplierCategories.Size = New System.Drawing.Size(272, 22)
        Me.mnuSupplierCategories.Text = "Επαγγελμάτων"
        '
        'mnuFundSources
        '
        Me.mnuFundSources.Name = "mnuFundSources"
        Me.mnuFundSources.Size = New System.Drawing.Size(272, 22)
        Me.mnuFundSources.Text = "Ονομασιών χρηματικού υπολοίπου"
        '
        'mnuIncomeSources
        '
        Me.mnuIncomeSources.Name = "mnuIncomeSources"
        Me.mnuIncomeSources.Size = New System.Drawing.Size(272, 22)
        Me.mnuIncomeSources.Text = "Ονομασιών προέλευσης εσόδων"
        '
        'mnuIncomeTypes
        '
        Me.mnuIncomeTypes.Name = "mnuIncomeTypes"
        Me.mnuIncomeTypes.Size = New System.Drawing.Size(272, 22)
        Me.mnuIncomeTypes.Text = "Αιτιολογιών ενταλμάτων είσπραξης"
        '
        'mnuOutcomeTypes
        '
        Me.mnuOutcomeTypes.Name = "mnuOutcomeTypes"
        Me.mnuOutcomeTypes.Size = New System.Drawing.Size(272, 22)
        Me.mnuOutcomeTypes.Text = "Αιτιολογιών ενταλμάτων πληρωμής"
        '
        'mnuInvoiceTypes
        '
        Me.mnuInvoiceTypes.Name = "mnuInvoiceTypes"
        Me.mnuInvoiceTypes.Size = New System.Drawing.Size(272, 22)
        Me.mnuInvoiceTypes.Text = "Ειδών παραστατικού"
        '
        'mnuBankAccounts
        '
        Me.mnuBankAccounts.Name = "mnuBankAccounts"
        Me.mnuBankAccounts.Size = New System.Drawing.Size(272, 22)
        Me.mnuBankAccounts.Text = "Τραπεζικών λογαριασμών"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(269, 6)
        '
        'mnuAssetStates
        '
        Me.mnuAssetStates.Name = "mnuAssetStates"
        Me.mnuAssetStates.Size = New System.Drawing.Size(272, 22)
        Me.mnuAssetStates.Text = "Καταστάσεων παγίου"
        '
        'mnuAssetSources
        '
        Me.mnuAssetSources.Name = "mnuAssetSources"
        Me.mnuAssetSources.Size = New System.Drawing.Size(272, 22)
        Me.mnuAssetSources.Text = "Προέλευσης παγίων"
        '
        'mnuAssetCategories
        '
        Me.mnuAssetCategories.Name = "mnuAssetCategories"
        Me.mnuAssetCategories.Size = New System.Drawing.Size(272, 22)
        Me.mnuAssetCategories.Text = "Κατηγοριών παγίων"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(269, 6)
        '
        'mnuAuthors
        '
        Me.mnuAuthors.Name = "mnuAuthors"
        Me.mnuAuthors.Size = New System.Drawing.Size(272, 22)
        Me.mnuAuthors.Text = "Συγγραφέων"
        '
        'mnuTags
        '
        Me.mnuTags.Name = "mnuTags"
        Me.mnuTags.Size = New System.Drawing.Size(272, 22)
        Me.mnuTags.Text = "Λέξεων κλειδιά (tags)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(289, 6)
        '
        'mnuSumCustSupCodes
        '
        Me.mnuSumCustSupCodes.Name = "mnuSumCustSupCodes"
        Me.mnuSumCustSupCodes.Size = New System.Drawing.Size(292, 22)
        Me.mnuSumCustSupCodes.Text = "Κωδικοί συγκεντρωτικών καταστάσεων"
        '
        'mnuGroupInOut
        '
        Me.mnuGroupInOut.Name = "mnuGroupInOut"
        Me.mnuGroupInOut.Size = New System.Drawing.Size(292, 22)
        Me.mnuGroupInOut.Text = "Ομαδοποίηση εσόδων - εξόδων"
        '
        'mnuBudgetDrawing
        '
        Me.mnuBudgetDrawing.Name = "mnuBudgetDrawing"
        Me.mnuBudgetDrawing.Size = New System.Drawing.Size(292, 22)
        Me.mnuBudgetDrawing.Text = "Κεφαλαίων προϋπολογισμού"
        '
        'mnuBudgets
        '
        Me.mnuBudgets.Name = "mnuBudgets"
        Me.mnuBudgets.Size = New System.Drawing.Size(292, 22)
        Me.mnuBudgets.Text = "Οικονομικών χρήσεων"
        '
        'mnuWindow
        '
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(77, 20)
        Me.mnuWindow.Text = "Παράθυρο"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.mnuLicense, Me.mnuCheckForUpdates, Me.mnuManual, Me.ToolStripSeparator11, Me.mnuClientsPath})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(62, 20)
        Me.mnuHelp.Text = "Βοήθεια"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(214, 22)
        Me.mnuAbout.Text = "Πληροφορίες λογισμικού"
        '
        'mnuLicense
        '
        Me.mnuLicense.Name = "mnuLicense"
        Me.mnuLicense.Size = New System.Drawing.Size(214, 22)
        Me.mnuLicense.Text = "Άδεια χρήσης"
        '
        'mnuCheckForUpdates
        '
        Me.mnuCheckForUpdates.Name = "mnuCheckForUpdates"
        Me.mnuCheckForUpdates.Size = New System.Drawing.Size(214, 22)
        Me.mnuCheckForUpdates.Text = "Έλεγχος για νέες εκδόσεις"
        '
        'mnuManual
        '
        Me.mnuManual.Name = "mnuManual"
        Me.mnuManual.Size = New System.Drawing.Size(214, 22)
        Me.mnuManual.Text = "Οδηγίες χρήσης"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(211, 6)
        '
        'mnuClientsPath
        '
        Me.mnuClientsPath.Name = "mnuClientsPath"
        Me.mnuClientsPath.Size = New System.Drawing.Size(214, 22)
        Me.mnuClientsPath.Text = "Θέση αρχείων δεδομένων"
        '
        'TS1
        '
        Me.TS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnSave, Me.btnDelete, Me.btnPrint, Me.SEP01, Me.btnMembers, Me.btnFriends, Me.btnSuppliers, Me.SEP002, Me.btnBudget, Me.btnCashBook, Me.SEP003, Me.cboBudgetYears})
        Me.TS1.Location = New System.Drawing.Point(0, 24)
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(889, 25)
        Me.TS1.TabIndex = 6
        '
        'btnNew
        '
        Me.btnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(23, 22)
        Me.btnNew.ToolTipText = "Νέο..."
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 22)
        Me.btnSave.ToolTipText = "Αποθήκευση"
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnDelete.ToolTipText = "Διαγραφή"
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 22)
        Me.btnPrint.Text = "Εκτύπωση"
        '
        'SEP01
        '
        Me.SEP01.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.SEP01.Name = "SEP01"
        Me.SEP01.Size = New System.Drawing.Size(6, 25)
        '
        'btnMembers
        '
        Me.btnMembers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMembers.Image = CType(resources.GetObject("btnMembers.Image"), System.Drawing.Image)
        Me.btnMembers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMembers.Name = "btnMembers"
        Me.btnMembers.Size = New System.Drawing.Size(23, 22)
        Me.btnMembers.Text = "ToolStripButton1"
        '
        'btnFriends
        '
        Me.btnFriends.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFriends.Image = CType(resources.GetObject("btnFriends.Image"), System.Drawing.Image)
        Me.btnFriends.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFriends.Name = "btnFriends"
        Me.btnFriends.Size = New System.Drawing.Size(23, 22)
        Me.btnFriends.Text = "ToolStripButton2"
        '
        'btnSuppliers
        '
        Me.btnSuppliers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSuppliers.Image = CType(resources.GetObject("btnSuppliers.Image"), System.Drawing.Image)
        Me.btnSuppliers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSuppliers.Name = "btnSuppliers"
        Me.btnSuppliers.Size = New System.Drawing.Size(23, 22)
        Me.btnSuppliers.Text = "ToolStripButton3"
        '
        'SEP002
        '
        Me.SEP002.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.SEP002.Name = "SEP002"
        Me.SEP002.Size = New System.Drawing.Size(6, 25)
        '
        'btnBudget
        '
        Me.btnBudget.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBudget.Image = CType(resources.GetObject("btnBudget.Image"), System.Drawing.Image)
        Me.btnBudget.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBudget.Name = "btnBudget"
        Me.btnBudget.Size = New System.Drawing.Size(23, 22)
        Me.btnBudget.Text = "ToolStripButton1"
        '
        'btnCashBook
        '
        Me.btnCashBook.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCashBook.Image = CType(resources.GetObject("btnCashBook.Image"), System.Drawing.Image)
        Me.btnCashBook.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCashBook.Name = "btnCashBook"
        Me.btnCashBook.Size = New System.Drawing.Size(23, 22)
        Me.btnCashBook.Text = "ToolStripButton2"
        '
        'SEP003
        '
        Me.SEP003.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.SEP003.Name = "SEP003"
        Me.SEP003.Size = New System.Drawing.Size(6, 25)
        '
        'cboBudgetYears
        '
        Me.cboBudgetYears.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetYears.Name = "cboBudgetYears"
        Me.cboBudgetYears.Size = New System.Drawing.Size(180, 25)
        Me.cboBudgetYears.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'IML
        '
        Me.IML.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IML.ImageSize = New System.Drawing.Size(16, 16)
        Me.IML.TransparentColor = System.Drawing.Color.Transparent
        '
        'NOTIF
        '
        Me.NOTIF.Visible = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(889, 560)
        Me.Controls.Add(Me.TS1)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.STS)
        Me.IsMdiContainer = True
        ' Mono fills the Παράθυρο list (MdiWindowListItem) only from the form's MainMenuStrip.
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.STS.ResumeLayout(False)
        Me.STS.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.TS1.ResumeLayout(False)
        Me.TS1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
