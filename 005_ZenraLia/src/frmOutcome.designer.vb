Partial Class frmOutcome
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdInvoices = New System.Windows.Forms.DataGridView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEmpty = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCreateInvoices = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTempSumary = New System.Windows.Forms.Label
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.btnAddToTemp = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblCancelled = New System.Windows.Forms.Label
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.lblPayable = New System.Windows.Forms.Label
        Me.pnlOutcome = New System.Windows.Forms.Panel
        Me.chkToSupCustReport = New System.Windows.Forms.CheckBox
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboOutcomeType = New System.Windows.Forms.ComboBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.btnSuppliers = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblForecastRest = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.DateOutcome = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlBill = New System.Windows.Forms.Panel
        Me.DateBill = New System.Windows.Forms.DateTimePicker
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnBillHistory = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblAmountHint = New System.Windows.Forms.Label
        Me.txtFPA = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtReceipt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboInvoiceType = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.pnlTax = New System.Windows.Forms.Panel
        Me.lblIKAEmployeeAmount = New System.Windows.Forms.Label
        Me.lblIKAEmployerAmount = New System.Windows.Forms.Label
        Me.lblMTPYAmount = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtIKAEmployeePercent = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtIKAEmployerPercent = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMTPYPercent = New System.Windows.Forms.TextBox
        Me.lblTaxAmount = New System.Windows.Forms.Label
        Me.txtTaxComments = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTaxHint = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTaxPercent = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.BGW = New System.ComponentModel.BackgroundWorker
        Me.BGWINV = New System.ComponentModel.BackgroundWorker
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlDisplay.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.pnlBill.SuspendLayout()
        Me.pnlTax.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdInvoices)
        Me.pnlBottom.Controls.Add(Me.lblTempSumary)
        Me.pnlBottom.Controls.Add(Me.pnlControl)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 376)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(924, 208)
        Me.pnlBottom.TabIndex = 34
        '
        'grdInvoices
        '
        Me.grdInvoices.AllowUserToAddRows = False
        Me.grdInvoices.AllowUserToDeleteRows = False
        Me.grdInvoices.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdInvoices.ContextMenuStrip = Me.MNU
        Me.grdInvoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdInvoices.Location = New System.Drawing.Point(0, 51)
        Me.grdInvoices.MultiSelect = False
        Me.grdInvoices.Name = "grdInvoices"
        Me.grdInvoices.Size = New System.Drawing.Size(924, 157)
        Me.grdInvoices.TabIndex = 6
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelete, Me.ToolStripSeparator3, Me.mnuExportToExcel, Me.ToolStripSeparator1, Me.mnuSave, Me.mnuEmpty, Me.ToolStripSeparator2, Me.mnuCreateInvoices})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(205, 132)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(204, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(204, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(204, 22)
        Me.mnuSave.Text = "Αποθήκευση προχείρου"
        '
        'mnuEmpty
        '
        Me.mnuEmpty.Name = "mnuEmpty"
        Me.mnuEmpty.Size = New System.Drawing.Size(204, 22)
        Me.mnuEmpty.Text = "Άδειασμα προχείρου"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'mnuCreateInvoices
        '
        Me.mnuCreateInvoices.Name = "mnuCreateInvoices"
        Me.mnuCreateInvoices.Size = New System.Drawing.Size(204, 22)
        Me.mnuCreateInvoices.Text = "Ενταλματοποίηση όλων"
        '
        'lblTempSumary
        '
        Me.lblTempSumary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTempSumary.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTempSumary.Location = New System.Drawing.Point(0, 28)
        Me.lblTempSumary.Name = "lblTempSumary"
        Me.lblTempSumary.Size = New System.Drawing.Size(924, 23)
        Me.lblTempSumary.TabIndex = 9
        Me.lblTempSumary.Text = "...."
        Me.lblTempSumary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlControl.Controls.Add(Me.btnAddToTemp)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(924, 28)
        Me.pnlControl.TabIndex = 8
        '
        'btnAddToTemp
        '
        Me.btnAddToTemp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddToTemp.Location = New System.Drawing.Point(0, 0)
        Me.btnAddToTemp.Name = "btnAddToTemp"
        Me.btnAddToTemp.Size = New System.Drawing.Size(924, 28)
        Me.btnAddToTemp.TabIndex = 0
        Me.btnAddToTemp.Text = "Προσθήκη στο πρόχειρο"
        Me.btnAddToTemp.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblCancelled)
        Me.pnlTop.Controls.Add(Me.pnlDisplay)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.pnlTop.Size = New System.Drawing.Size(924, 50)
        Me.pnlTop.TabIndex = 51
        '
        'lblCancelled
        '
        Me.lblCancelled.BackColor = System.Drawing.Color.Maroon
        Me.lblCancelled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCancelled.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCancelled.ForeColor = System.Drawing.Color.White
        Me.lblCancelled.Location = New System.Drawing.Point(222, 0)
        Me.lblCancelled.Name = "lblCancelled"
        Me.lblCancelled.Size = New System.Drawing.Size(702, 48)
        Me.lblCancelled.TabIndex = 42
        Me.lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
        Me.lblCancelled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Controls.Add(Me.lblPayable)
        Me.pnlDisplay.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDisplay.Location = New System.Drawing.Point(0, 0)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(222, 48)
        Me.pnlDisplay.TabIndex = 0
        '
        'lblPayable
        '
        Me.lblPayable.BackColor = System.Drawing.Color.Ivory
        Me.lblPayable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblPayable.Location = New System.Drawing.Point(0, 0)
        Me.lblPayable.Name = "lblPayable"
        Me.lblPayable.Size = New System.Drawing.Size(222, 48)
        Me.lblPayable.TabIndex = 1
        Me.lblPayable.Text = "..."
        Me.lblPayable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOutcome
        '
        Me.pnlOutcome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlOutcome.Controls.Add(Me.chkToSupCustReport)
        Me.pnlOutcome.Controls.Add(Me.cboChild)
        Me.pnlOutcome.Controls.Add(Me.Label1)
        Me.pnlOutcome.Controls.Add(Me.cboOutcomeType)
        Me.pnlOutcome.Controls.Add(Me.txtComments)
        Me.pnlOutcome.Controls.Add(Me.btnSuppliers)
        Me.pnlOutcome.Controls.Add(Me.Label8)
        Me.pnlOutcome.Controls.Add(Me.lblSupplier)
        Me.pnlOutcome.Controls.Add(Me.Label2)
        Me.pnlOutcome.Controls.Add(Me.lblForecastRest)
        Me.pnlOutcome.Controls.Add(Me.Label9)
        Me.pnlOutcome.Controls.Add(Me.cboBudgetCodes)
        Me.pnlOutcome.Controls.Add(Me.chkPersistDate)
        Me.pnlOutcome.Controls.Add(Me.DateOutcome)
        Me.pnlOutcome.Controls.Add(Me.Label7)
        Me.pnlOutcome.Controls.Add(Me.Label15)
        Me.pnlOutcome.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutcome.Location = New System.Drawing.Point(0, 50)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(924, 145)
        Me.pnlOutcome.TabIndex = 0
        '
        'chkToSupCustReport
        '
        Me.chkToSupCustReport.AutoSize = True
        Me.chkToSupCustReport.BackColor = System.Drawing.Color.Gainsboro
        Me.chkToSupCustReport.Location = New System.Drawing.Point(338, 3)
        Me.chkToSupCustReport.Name = "chkToSupCustReport"
        Me.chkToSupCustReport.Size = New System.Drawing.Size(330, 17)
        Me.chkToSupCustReport.TabIndex = 121
        Me.chkToSupCustReport.Text = "Να συμπεριληφθεί στην κατάσταση προμηθευτών - πελατών"
        Me.chkToSupCustReport.UseVisualStyleBackColor = False
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(473, 49)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(444, 21)
        Me.cboChild.TabIndex = 120
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Αιτιολογία:"
        '
        'cboOutcomeType
        '
        Me.cboOutcomeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOutcomeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOutcomeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOutcomeType.FormattingEnabled = True
        Me.cboOutcomeType.Location = New System.Drawing.Point(101, 72)
        Me.cboOutcomeType.MaxLength = 100
        Me.cboOutcomeType.Name = "cboOutcomeType"
        Me.cboOutcomeType.Size = New System.Drawing.Size(816, 21)
        Me.cboOutcomeType.TabIndex = 2
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(101, 118)
        Me.txtComments.MaxLength = 150
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(816, 20)
        Me.txtComments.TabIndex = 4
        '
        'btnSuppliers
        '
        Me.btnSuppliers.Location = New System.Drawing.Point(101, 94)
        Me.btnSuppliers.Name = "btnSuppliers"
        Me.btnSuppliers.Size = New System.Drawing.Size(36, 23)
        Me.btnSuppliers.TabIndex = 3
        Me.btnSuppliers.Text = "..."
        Me.btnSuppliers.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "Παρατηρήσεις:"
        '
        'lblSupplier
        '
        Me.lblSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(143, 95)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(774, 20)
        Me.lblSupplier.TabIndex = 117
        Me.lblSupplier.Text = "...."
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Προμηθευτής:"
        '
        'lblForecastRest
        '
        Me.lblForecastRest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblForecastRest.BackColor = System.Drawing.Color.Transparent
        Me.lblForecastRest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblForecastRest.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblForecastRest.Location = New System.Drawing.Point(421, 26)
        Me.lblForecastRest.Name = "lblForecastRest"
        Me.lblForecastRest.Size = New System.Drawing.Size(496, 20)
        Me.lblForecastRest.TabIndex = 112
        Me.lblForecastRest.Text = "..."
        Me.lblForecastRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 111
        Me.Label9.Text = "Κεφ. προϋπ/μού:"
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(101, 49)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(367, 21)
        Me.cboBudgetCodes.TabIndex = 1
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(338, 28)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 6
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'DateOutcome
        '
        Me.DateOutcome.Location = New System.Drawing.Point(101, 26)
        Me.DateOutcome.Name = "DateOutcome"
        Me.DateOutcome.Size = New System.Drawing.Size(223, 20)
        Me.DateOutcome.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Ημ/νία:"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(924, 23)
        Me.Label15.TabIndex = 104
        Me.Label15.Text = "Στοιχεία εντάλματος πληρωμής"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBill
        '
        Me.pnlBill.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBill.Controls.Add(Me.DateBill)
        Me.pnlBill.Controls.Add(Me.Label13)
        Me.pnlBill.Controls.Add(Me.btnBillHistory)
        Me.pnlBill.Controls.Add(Me.Label3)
        Me.pnlBill.Controls.Add(Me.lblAmountHint)
        Me.pnlBill.Controls.Add(Me.txtFPA)
        Me.pnlBill.Controls.Add(Me.Label6)
        Me.pnlBill.Controls.Add(Me.txtAmount)
        Me.pnlBill.Controls.Add(Me.txtReceipt)
        Me.pnlBill.Controls.Add(Me.Label5)
        Me.pnlBill.Controls.Add(Me.Label4)
        Me.pnlBill.Controls.Add(Me.cboInvoiceType)
        Me.pnlBill.Controls.Add(Me.Label16)
        Me.pnlBill.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBill.Location = New System.Drawing.Point(0, 195)
        Me.pnlBill.Name = "pnlBill"
        Me.pnlBill.Size = New System.Drawing.Size(924, 81)
        Me.pnlBill.TabIndex = 1
        '
        'DateBill
        '
        Me.DateBill.Checked = False
        Me.DateBill.Location = New System.Drawing.Point(631, 28)
        Me.DateBill.Name = "DateBill"
        Me.DateBill.ShowCheckBox = True
        Me.DateBill.Size = New System.Drawing.Size(232, 20)
        Me.DateBill.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(582, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Ημ/νία:"
        '
        'btnBillHistory
        '
        Me.btnBillHistory.Location = New System.Drawing.Point(869, 28)
        Me.btnBillHistory.Name = "btnBillHistory"
        Me.btnBillHistory.Size = New System.Drawing.Size(48, 43)
        Me.btnBillHistory.TabIndex = 5
        Me.btnBillHistory.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "Είδος παρ/κού:"
        '
        'lblAmountHint
        '
        Me.lblAmountHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblAmountHint.Location = New System.Drawing.Point(575, 51)
        Me.lblAmountHint.Name = "lblAmountHint"
        Me.lblAmountHint.Size = New System.Drawing.Size(288, 20)
        Me.lblAmountHint.TabIndex = 119
        Me.lblAmountHint.Text = "..."
        Me.lblAmountHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFPA
        '
        Me.txtFPA.Location = New System.Drawing.Point(439, 28)
        Me.txtFPA.MaxLength = 12
        Me.txtFPA.Name = "txtFPA"
        Me.txtFPA.Size = New System.Drawing.Size(130, 20)
        Me.txtFPA.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(364, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 118
        Me.Label6.Text = "Ποσό Φ.Π.Α.:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(439, 51)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(130, 20)
        Me.txtAmount.TabIndex = 3
        '
        'txtReceipt
        '
        Me.txtReceipt.Location = New System.Drawing.Point(101, 51)
        Me.txtReceipt.MaxLength = 50
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(250, 20)
        Me.txtReceipt.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 117
        Me.Label5.Text = "Αρ παρ/κού:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(354, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Συνολικό ποσό:"
        '
        'cboInvoiceType
        '
        Me.cboInvoiceType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceType.FormattingEnabled = True
        Me.cboInvoiceType.Location = New System.Drawing.Point(101, 28)
        Me.cboInvoiceType.Name = "cboInvoiceType"
        Me.cboInvoiceType.Size = New System.Drawing.Size(250, 21)
        Me.cboInvoiceType.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Gainsboro
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(924, 23)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "Στοιχεία παραστατικού"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTax
        '
        Me.pnlTax.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTax.Controls.Add(Me.lblIKAEmployeeAmount)
        Me.pnlTax.Controls.Add(Me.lblIKAEmployerAmount)
        Me.pnlTax.Controls.Add(Me.lblMTPYAmount)
        Me.pnlTax.Controls.Add(Me.Label18)
        Me.pnlTax.Controls.Add(Me.txtIKAEmployeePercent)
        Me.pnlTax.Controls.Add(Me.Label14)
        Me.pnlTax.Controls.Add(Me.txtIKAEmployerPercent)
        Me.pnlTax.Controls.Add(Me.Label11)
        Me.pnlTax.Controls.Add(Me.txtMTPYPercent)
        Me.pnlTax.Controls.Add(Me.lblTaxAmount)
        Me.pnlTax.Controls.Add(Me.txtTaxComments)
        Me.pnlTax.Controls.Add(Me.Label12)
        Me.pnlTax.Controls.Add(Me.lblTaxHint)
        Me.pnlTax.Controls.Add(Me.Label10)
        Me.pnlTax.Controls.Add(Me.txtTaxPercent)
        Me.pnlTax.Controls.Add(Me.Label17)
        Me.pnlTax.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTax.Location = New System.Drawing.Point(0, 276)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(924, 100)
        Me.pnlTax.TabIndex = 2
        '
        'lblIKAEmployeeAmount
        '
        Me.lblIKAEmployeeAmount.AutoSize = True
        Me.lblIKAEmployeeAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblIKAEmployeeAmount.ForeColor = System.Drawing.Color.Black
        Me.lblIKAEmployeeAmount.Location = New System.Drawing.Point(793, 77)
        Me.lblIKAEmployeeAmount.Name = "lblIKAEmployeeAmount"
        Me.lblIKAEmployeeAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblIKAEmployeeAmount.TabIndex = 121
        Me.lblIKAEmployeeAmount.Text = "...."
        '
        'lblIKAEmployerAmount
        '
        Me.lblIKAEmployerAmount.AutoSize = True
        Me.lblIKAEmployerAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblIKAEmployerAmount.ForeColor = System.Drawing.Color.Black
        Me.lblIKAEmployerAmount.Location = New System.Drawing.Point(472, 77)
        Me.lblIKAEmployerAmount.Name = "lblIKAEmployerAmount"
        Me.lblIKAEmployerAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblIKAEmployerAmount.TabIndex = 120
        Me.lblIKAEmployerAmount.Text = "...."
        '
        'lblMTPYAmount
        '
        Me.lblMTPYAmount.AutoSize = True
        Me.lblMTPYAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblMTPYAmount.ForeColor = System.Drawing.Color.Black
        Me.lblMTPYAmount.Location = New System.Drawing.Point(169, 77)
        Me.lblMTPYAmount.Name = "lblMTPYAmount"
        Me.lblMTPYAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblMTPYAmount.TabIndex = 119
        Me.lblMTPYAmount.Text = "...."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(571, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(151, 13)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργαζόμενου:"
        '
        'txtIKAEmployeePercent
        '
        Me.txtIKAEmployeePercent.Location = New System.Drawing.Point(725, 73)
        Me.txtIKAEmployeePercent.MaxLength = 6
        Me.txtIKAEmployeePercent.Name = "txtIKAEmployeePercent"
        Me.txtIKAEmployeePercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployeePercent.TabIndex = 117
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(267, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(133, 13)
        Me.Label14.TabIndex = 116
        Me.Label14.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργοδότη:"
        '
        'txtIKAEmployerPercent
        '
        Me.txtIKAEmployerPercent.Location = New System.Drawing.Point(403, 73)
        Me.txtIKAEmployerPercent.MaxLength = 6
        Me.txtIKAEmployerPercent.Name = "txtIKAEmployerPercent"
        Me.txtIKAEmployerPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployerPercent.TabIndex = 115
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(47, 77)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "Μ.Τ.Π.Υ.:"
        '
        'txtMTPYPercent
        '
        Me.txtMTPYPercent.Location = New System.Drawing.Point(101, 73)
        Me.txtMTPYPercent.MaxLength = 6
        Me.txtMTPYPercent.Name = "txtMTPYPercent"
        Me.txtMTPYPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtMTPYPercent.TabIndex = 113
        '
        'lblTaxAmount
        '
        Me.lblTaxAmount.AutoSize = True
        Me.lblTaxAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxAmount.ForeColor = System.Drawing.Color.Black
        Me.lblTaxAmount.Location = New System.Drawing.Point(169, 32)
        Me.lblTaxAmount.Name = "lblTaxAmount"
        Me.lblTaxAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblTaxAmount.TabIndex = 112
        Me.lblTaxAmount.Text = "...."
        '
        'txtTaxComments
        '
        Me.txtTaxComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaxComments.Location = New System.Drawing.Point(101, 50)
        Me.txtTaxComments.MaxLength = 150
        Me.txtTaxComments.Name = "txtTaxComments"
        Me.txtTaxComments.Size = New System.Drawing.Size(816, 20)
        Me.txtTaxComments.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Παρατηρήσεις:"
        '
        'lblTaxHint
        '
        Me.lblTaxHint.AutoSize = True
        Me.lblTaxHint.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblTaxHint.Location = New System.Drawing.Point(317, 32)
        Me.lblTaxHint.Name = "lblTaxHint"
        Me.lblTaxHint.Size = New System.Drawing.Size(19, 13)
        Me.lblTaxHint.TabIndex = 110
        Me.lblTaxHint.Text = "...."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(54, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Φόρος:"
        '
        'txtTaxPercent
        '
        Me.txtTaxPercent.Location = New System.Drawing.Point(101, 28)
        Me.txtTaxPercent.MaxLength = 6
        Me.txtTaxPercent.Name = "txtTaxPercent"
        Me.txtTaxPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtTaxPercent.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Gainsboro
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(924, 23)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Στοιχεία παρακράτησης φόρου και λοιπών κρατήσεων"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOutcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(924, 584)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTax)
        Me.Controls.Add(Me.pnlBill)
        Me.Controls.Add(Me.pnlOutcome)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmOutcome"
        Me.Text = "frmOutcome"
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlDisplay.ResumeLayout(False)
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.pnlBill.ResumeLayout(False)
        Me.pnlBill.PerformLayout()
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
