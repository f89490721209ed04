<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVouchers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.cboCancelled = New System.Windows.Forms.ComboBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel
        Me.pnlAmount = New System.Windows.Forms.Panel
        Me.txtAmountTo = New System.Windows.Forms.TextBox
        Me.txtAmountFrom = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlPeriod = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.pnlOutcome = New System.Windows.Forms.Panel
        Me.cboOutcomeType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.btnSupplier = New System.Windows.Forms.Button
        Me.cboOutcomeCodes = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtReceiptTo = New System.Windows.Forms.TextBox
        Me.txtReceiptFrom = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.rdoIncome = New System.Windows.Forms.RadioButton
        Me.rdoOutcome = New System.Windows.Forms.RadioButton
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lblVoucherType = New System.Windows.Forms.Label
        Me.pnlIncome = New System.Windows.Forms.Panel
        Me.cboIncomeTypes = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.chkOnlyReceipts = New System.Windows.Forms.CheckBox
        Me.lblMember = New System.Windows.Forms.Label
        Me.btnMember = New System.Windows.Forms.Button
        Me.lblMEM = New System.Windows.Forms.Label
        Me.cboIncomeSource = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboIncomeCodes = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.grdVouchers = New System.Windows.Forms.DataGridView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCancelReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDoPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.lblVouchers = New System.Windows.Forms.Label
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.pnlTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlAmount.SuspendLayout()
        Me.pnlPeriod.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.pnlIncome.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.grdVouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.cboCancelled)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.pnlAmount)
        Me.pnlTop.Controls.Add(Me.pnlPeriod)
        Me.pnlTop.Controls.Add(Me.pnlOutcome)
        Me.pnlTop.Controls.Add(Me.rdoIncome)
        Me.pnlTop.Controls.Add(Me.rdoOutcome)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Controls.Add(Me.lblVoucherType)
        Me.pnlTop.Controls.Add(Me.pnlIncome)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(974, 394)
        Me.pnlTop.TabIndex = 0
        '
        'cboCancelled
        '
        Me.cboCancelled.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCancelled.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCancelled.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCancelled.FormattingEnabled = True
        Me.cboCancelled.Location = New System.Drawing.Point(277, 365)
        Me.cboCancelled.Name = "cboCancelled"
        Me.cboCancelled.Size = New System.Drawing.Size(192, 21)
        Me.cboCancelled.TabIndex = 48
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(974, 25)
        Me.pnlSearch.TabIndex = 45
        '
        'lnkSearchForm
        '
        Me.lnkSearchForm.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lnkSearchForm.AutoSize = True
        Me.lnkSearchForm.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSearchForm.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lnkSearchForm.Location = New System.Drawing.Point(7, 6)
        Me.lnkSearchForm.Name = "lnkSearchForm"
        Me.lnkSearchForm.Size = New System.Drawing.Size(178, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης ενταλμάτων"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'pnlAmount
        '
        Me.pnlAmount.Controls.Add(Me.txtAmountTo)
        Me.pnlAmount.Controls.Add(Me.txtAmountFrom)
        Me.pnlAmount.Controls.Add(Me.Label6)
        Me.pnlAmount.Controls.Add(Me.Label7)
        Me.pnlAmount.Controls.Add(Me.Label5)
        Me.pnlAmount.Location = New System.Drawing.Point(6, 332)
        Me.pnlAmount.Name = "pnlAmount"
        Me.pnlAmount.Size = New System.Drawing.Size(635, 30)
        Me.pnlAmount.TabIndex = 40
        '
        'txtAmountTo
        '
        Me.txtAmountTo.Location = New System.Drawing.Point(299, 3)
        Me.txtAmountTo.MaxLength = 20
        Me.txtAmountTo.Name = "txtAmountTo"
        Me.txtAmountTo.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountTo.TabIndex = 18
        '
        'txtAmountFrom
        '
        Me.txtAmountFrom.Location = New System.Drawing.Point(146, 3)
        Me.txtAmountFrom.MaxLength = 20
        Me.txtAmountFrom.Name = "txtAmountFrom"
        Me.txtAmountFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountFrom.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(261, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "έως"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(111, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "από"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.Location = New System.Drawing.Point(72, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Ποσό"
        '
        'pnlPeriod
        '
        Me.pnlPeriod.Controls.Add(Me.Label2)
        Me.pnlPeriod.Controls.Add(Me.Label4)
        Me.pnlPeriod.Controls.Add(Me.Label1)
        Me.pnlPeriod.Controls.Add(Me.DateTo)
        Me.pnlPeriod.Controls.Add(Me.DateFrom)
        Me.pnlPeriod.Location = New System.Drawing.Point(6, 296)
        Me.pnlPeriod.Name = "pnlPeriod"
        Me.pnlPeriod.Size = New System.Drawing.Size(635, 30)
        Me.pnlPeriod.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "έως"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.Location = New System.Drawing.Point(7, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Περίοδος έκδοσης"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(111, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(299, 3)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 10
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(146, 3)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 9
        '
        'pnlOutcome
        '
        Me.pnlOutcome.Controls.Add(Me.cboOutcomeType)
        Me.pnlOutcome.Controls.Add(Me.Label3)
        Me.pnlOutcome.Controls.Add(Me.lblSupplier)
        Me.pnlOutcome.Controls.Add(Me.btnSupplier)
        Me.pnlOutcome.Controls.Add(Me.cboOutcomeCodes)
        Me.pnlOutcome.Controls.Add(Me.Label14)
        Me.pnlOutcome.Controls.Add(Me.Label8)
        Me.pnlOutcome.Controls.Add(Me.txtReceiptTo)
        Me.pnlOutcome.Controls.Add(Me.txtReceiptFrom)
        Me.pnlOutcome.Controls.Add(Me.Label10)
        Me.pnlOutcome.Controls.Add(Me.Label11)
        Me.pnlOutcome.Controls.Add(Me.Label9)
        Me.pnlOutcome.Location = New System.Drawing.Point(6, 161)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(635, 129)
        Me.pnlOutcome.TabIndex = 37
        Me.pnlOutcome.Visible = False
        '
        'cboOutcomeType
        '
        Me.cboOutcomeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOutcomeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOutcomeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcomeType.FormattingEnabled = True
        Me.cboOutcomeType.Location = New System.Drawing.Point(93, 29)
        Me.cboOutcomeType.Name = "cboOutcomeType"
        Me.cboOutcomeType.Size = New System.Drawing.Size(539, 21)
        Me.cboOutcomeType.TabIndex = 47
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Αιτιολογία:"
        '
        'lblSupplier
        '
        Me.lblSupplier.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblSupplier.Location = New System.Drawing.Point(146, 60)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(480, 33)
        Me.lblSupplier.TabIndex = 45
        Me.lblSupplier.Text = "Όλοι οι προμηθευτές"
        '
        'btnSupplier
        '
        Me.btnSupplier.Location = New System.Drawing.Point(93, 56)
        Me.btnSupplier.Name = "btnSupplier"
        Me.btnSupplier.Size = New System.Drawing.Size(44, 23)
        Me.btnSupplier.TabIndex = 44
        Me.btnSupplier.Text = "...."
        Me.btnSupplier.UseVisualStyleBackColor = True
        '
        'cboOutcomeCodes
        '
        Me.cboOutcomeCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOutcomeCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOutcomeCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcomeCodes.FormattingEnabled = True
        Me.cboOutcomeCodes.Location = New System.Drawing.Point(93, 5)
        Me.cboOutcomeCodes.Name = "cboOutcomeCodes"
        Me.cboOutcomeCodes.Size = New System.Drawing.Size(539, 21)
        Me.cboOutcomeCodes.TabIndex = 43
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 13)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Κεφ. προϋπ/μού:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Προμηθευτής:"
        '
        'txtReceiptTo
        '
        Me.txtReceiptTo.Location = New System.Drawing.Point(299, 100)
        Me.txtReceiptTo.MaxLength = 20
        Me.txtReceiptTo.Name = "txtReceiptTo"
        Me.txtReceiptTo.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptTo.TabIndex = 39
        '
        'txtReceiptFrom
        '
        Me.txtReceiptFrom.Location = New System.Drawing.Point(146, 100)
        Me.txtReceiptFrom.MaxLength = 20
        Me.txtReceiptFrom.Name = "txtReceiptFrom"
        Me.txtReceiptFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptFrom.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(261, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "έως"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(111, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "από"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label9.Location = New System.Drawing.Point(31, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Παραστατικό"
        '
        'rdoIncome
        '
        Me.rdoIncome.AutoSize = True
        Me.rdoIncome.Location = New System.Drawing.Point(193, 367)
        Me.rdoIncome.Name = "rdoIncome"
        Me.rdoIncome.Size = New System.Drawing.Size(77, 17)
        Me.rdoIncome.TabIndex = 24
        Me.rdoIncome.Text = "Είσπραξης"
        Me.rdoIncome.UseVisualStyleBackColor = True
        '
        'rdoOutcome
        '
        Me.rdoOutcome.AutoSize = True
        Me.rdoOutcome.Checked = True
        Me.rdoOutcome.Location = New System.Drawing.Point(110, 367)
        Me.rdoOutcome.Name = "rdoOutcome"
        Me.rdoOutcome.Size = New System.Drawing.Size(75, 17)
        Me.rdoOutcome.TabIndex = 23
        Me.rdoOutcome.TabStop = True
        Me.rdoOutcome.Text = "Πληρωμής"
        Me.rdoOutcome.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(557, 364)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(475, 364)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lblVoucherType
        '
        Me.lblVoucherType.AutoSize = True
        Me.lblVoucherType.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblVoucherType.Location = New System.Drawing.Point(6, 369)
        Me.lblVoucherType.Name = "lblVoucherType"
        Me.lblVoucherType.Size = New System.Drawing.Size(100, 13)
        Me.lblVoucherType.TabIndex = 7
        Me.lblVoucherType.Text = "Είδος ενταλμάτων"
        '
        'pnlIncome
        '
        Me.pnlIncome.Controls.Add(Me.cboIncomeTypes)
        Me.pnlIncome.Controls.Add(Me.Label15)
        Me.pnlIncome.Controls.Add(Me.chkOnlyReceipts)
        Me.pnlIncome.Controls.Add(Me.lblMember)
        Me.pnlIncome.Controls.Add(Me.btnMember)
        Me.pnlIncome.Controls.Add(Me.lblMEM)
        Me.pnlIncome.Controls.Add(Me.cboIncomeSource)
        Me.pnlIncome.Controls.Add(Me.Label12)
        Me.pnlIncome.Controls.Add(Me.cboIncomeCodes)
        Me.pnlIncome.Controls.Add(Me.Label13)
        Me.pnlIncome.Location = New System.Drawing.Point(6, 26)
        Me.pnlIncome.Name = "pnlIncome"
        Me.pnlIncome.Size = New System.Drawing.Size(635, 131)
        Me.pnlIncome.TabIndex = 38
        '
        'cboIncomeTypes
        '
        Me.cboIncomeTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIncomeTypes.FormattingEnabled = True
        Me.cboIncomeTypes.Location = New System.Drawing.Point(93, 28)
        Me.cboIncomeTypes.Name = "cboIncomeTypes"
        Me.cboIncomeTypes.Size = New System.Drawing.Size(539, 21)
        Me.cboIncomeTypes.TabIndex = 56
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 57
        Me.Label15.Text = "Αιτιολογία:"
        '
        'chkOnlyReceipts
        '
        Me.chkOnlyReceipts.AutoSize = True
        Me.chkOnlyReceipts.Location = New System.Drawing.Point(93, 109)
        Me.chkOnlyReceipts.Name = "chkOnlyReceipts"
        Me.chkOnlyReceipts.Size = New System.Drawing.Size(186, 17)
        Me.chkOnlyReceipts.TabIndex = 55
        Me.chkOnlyReceipts.Text = "Μόνο από αποδείξεις είσπραξης"
        Me.chkOnlyReceipts.UseVisualStyleBackColor = True
        '
        'lblMember
        '
        Me.lblMember.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMember.Location = New System.Drawing.Point(143, 53)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(421, 23)
        Me.lblMember.TabIndex = 47
        Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMember
        '
        Me.btnMember.Location = New System.Drawing.Point(93, 53)
        Me.btnMember.Name = "btnMember"
        Me.btnMember.Size = New System.Drawing.Size(44, 23)
        Me.btnMember.TabIndex = 46
        Me.btnMember.Text = "...."
        Me.btnMember.UseVisualStyleBackColor = True
        '
        'lblMEM
        '
        Me.lblMEM.AutoSize = True
        Me.lblMEM.Location = New System.Drawing.Point(48, 58)
        Me.lblMEM.Name = "lblMEM"
        Me.lblMEM.Size = New System.Drawing.Size(41, 13)
        Me.lblMEM.TabIndex = 42
        Me.lblMEM.Text = "Μέλος:"
        '
        'cboIncomeSource
        '
        Me.cboIncomeSource.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeSource.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIncomeSource.FormattingEnabled = True
        Me.cboIncomeSource.Location = New System.Drawing.Point(93, 82)
        Me.cboIncomeSource.Name = "cboIncomeSource"
        Me.cboIncomeSource.Size = New System.Drawing.Size(539, 21)
        Me.cboIncomeSource.TabIndex = 38
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(14, 85)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Πηγή εσόδου:"
        '
        'cboIncomeCodes
        '
        Me.cboIncomeCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIncomeCodes.FormattingEnabled = True
        Me.cboIncomeCodes.Location = New System.Drawing.Point(93, 3)
        Me.cboIncomeCodes.Name = "cboIncomeCodes"
        Me.cboIncomeCodes.Size = New System.Drawing.Size(539, 21)
        Me.cboIncomeCodes.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 13)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Κεφ. προϋπ/μού:"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdVouchers)
        Me.pnlMain.Controls.Add(Me.lblVouchers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 394)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(974, 190)
        Me.pnlMain.TabIndex = 1
        '
        'grdVouchers
        '
        Me.grdVouchers.AllowUserToAddRows = False
        Me.grdVouchers.AllowUserToDeleteRows = False
        Me.grdVouchers.BackgroundColor = System.Drawing.Color.White
        Me.grdVouchers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdVouchers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVouchers.ContextMenuStrip = Me.MNU
        Me.grdVouchers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdVouchers.Location = New System.Drawing.Point(0, 23)
        Me.grdVouchers.MultiSelect = False
        Me.grdVouchers.Name = "grdVouchers"
        Me.grdVouchers.Size = New System.Drawing.Size(974, 167)
        Me.grdVouchers.TabIndex = 3
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuPrint, Me.mnuCancelReport, Me.ToolStripSeparator1, Me.mnuCancel, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuExportToExcel, Me.mnuExport, Me.mnuDoPrint})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(193, 192)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(192, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(192, 22)
        Me.mnuPrint.Text = "Επισκόπηση"
        '
        'mnuCancelReport
        '
        Me.mnuCancelReport.Name = "mnuCancelReport"
        Me.mnuCancelReport.Size = New System.Drawing.Size(192, 22)
        Me.mnuCancelReport.Text = "Ακυρωτικό σημείωμα"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(192, 22)
        Me.mnuCancel.Text = "Ακύρωση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(192, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(192, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(192, 22)
        Me.mnuExport.Text = "Εξαγωγή σε PDF"
        '
        'mnuDoPrint
        '
        Me.mnuDoPrint.Name = "mnuDoPrint"
        Me.mnuDoPrint.Size = New System.Drawing.Size(192, 22)
        Me.mnuDoPrint.Text = "Εκτύπωση"
        '
        'lblVouchers
        '
        Me.lblVouchers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblVouchers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVouchers.Location = New System.Drawing.Point(0, 0)
        Me.lblVouchers.Name = "lblVouchers"
        Me.lblVouchers.Size = New System.Drawing.Size(974, 23)
        Me.lblVouchers.TabIndex = 2
        Me.lblVouchers.Text = "Κατάλογος ενταλμάτων"
        Me.lblVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmVouchers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmVouchers"
        Me.Text = "frmVouchers"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlAmount.ResumeLayout(False)
        Me.pnlAmount.PerformLayout()
        Me.pnlPeriod.ResumeLayout(False)
        Me.pnlPeriod.PerformLayout()
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.pnlIncome.ResumeLayout(False)
        Me.pnlIncome.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grdVouchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblVoucherType As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents rdoIncome As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutcome As System.Windows.Forms.RadioButton
    Friend WithEvents pnlOutcome As System.Windows.Forms.Panel
    Friend WithEvents cboOutcomeCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtReceiptTo As System.Windows.Forms.TextBox
    Friend WithEvents txtReceiptFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlIncome As System.Windows.Forms.Panel
    Friend WithEvents lblMEM As System.Windows.Forms.Label
    Friend WithEvents cboIncomeSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboIncomeCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnlPeriod As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlAmount As System.Windows.Forms.Panel
    Friend WithEvents txtAmountTo As System.Windows.Forms.TextBox
    Friend WithEvents txtAmountFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblVouchers As System.Windows.Forms.Label
    Friend WithEvents grdVouchers As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSupplier As System.Windows.Forms.Button
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMember As System.Windows.Forms.Button
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents chkOnlyReceipts As System.Windows.Forms.CheckBox
    Friend WithEvents cboOutcomeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboIncomeTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboCancelled As System.Windows.Forms.ComboBox
    Friend WithEvents mnuCancelReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
End Class
