Partial Class frmIncome
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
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
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblTempSumary = New System.Windows.Forms.Label
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.btnAddToTemp = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblCancelled = New System.Windows.Forms.Label
        Me.lblPayable = New System.Windows.Forms.Label
        Me.pnlIncome = New System.Windows.Forms.Panel
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.btnNewType = New System.Windows.Forms.Button
        Me.cboIncomeType = New System.Windows.Forms.ComboBox
        Me.lblReceipt = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.DateIncome = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboIncomeSource = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlPayer = New System.Windows.Forms.Panel
        Me.lblPayer = New System.Windows.Forms.Label
        Me.txtFPA = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtReceipt = New System.Windows.Forms.TextBox
        Me.lblBill = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.btnPayer = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.BGW = New System.ComponentModel.BackgroundWorker
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlIncome.SuspendLayout()
        Me.pnlPayer.SuspendLayout()
        Me.SuspendLayout()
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
        Me.grdInvoices.Size = New System.Drawing.Size(924, 233)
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
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdInvoices)
        Me.pnlBottom.Controls.Add(Me.lblTempSumary)
        Me.pnlBottom.Controls.Add(Me.pnlControl)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 300)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(924, 284)
        Me.pnlBottom.TabIndex = 33
        '
        'lblTempSumary
        '
        Me.lblTempSumary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTempSumary.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTempSumary.Location = New System.Drawing.Point(0, 28)
        Me.lblTempSumary.Name = "lblTempSumary"
        Me.lblTempSumary.Size = New System.Drawing.Size(924, 23)
        Me.lblTempSumary.TabIndex = 10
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
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.lblCancelled)
        Me.pnlTop.Controls.Add(Me.lblPayable)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.pnlTop.Size = New System.Drawing.Size(924, 50)
        Me.pnlTop.TabIndex = 87
        '
        'lblCancelled
        '
        Me.lblCancelled.BackColor = System.Drawing.Color.Maroon
        Me.lblCancelled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCancelled.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCancelled.ForeColor = System.Drawing.Color.White
        Me.lblCancelled.Location = New System.Drawing.Point(208, 0)
        Me.lblCancelled.Name = "lblCancelled"
        Me.lblCancelled.Size = New System.Drawing.Size(716, 48)
        Me.lblCancelled.TabIndex = 1
        Me.lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
        Me.lblCancelled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPayable
        '
        Me.lblPayable.BackColor = System.Drawing.Color.Ivory
        Me.lblPayable.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblPayable.Location = New System.Drawing.Point(0, 0)
        Me.lblPayable.Name = "lblPayable"
        Me.lblPayable.Size = New System.Drawing.Size(208, 48)
        Me.lblPayable.TabIndex = 0
        Me.lblPayable.Text = "..."
        Me.lblPayable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlIncome
        '
        Me.pnlIncome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlIncome.Controls.Add(Me.cboChild)
        Me.pnlIncome.Controls.Add(Me.btnNewType)
        Me.pnlIncome.Controls.Add(Me.cboIncomeType)
        Me.pnlIncome.Controls.Add(Me.lblReceipt)
        Me.pnlIncome.Controls.Add(Me.Label8)
        Me.pnlIncome.Controls.Add(Me.Label1)
        Me.pnlIncome.Controls.Add(Me.txtComments)
        Me.pnlIncome.Controls.Add(Me.Label3)
        Me.pnlIncome.Controls.Add(Me.chkPersistDate)
        Me.pnlIncome.Controls.Add(Me.DateIncome)
        Me.pnlIncome.Controls.Add(Me.Label7)
        Me.pnlIncome.Controls.Add(Me.cboIncomeSource)
        Me.pnlIncome.Controls.Add(Me.Label2)
        Me.pnlIncome.Controls.Add(Me.txtAmount)
        Me.pnlIncome.Controls.Add(Me.Label4)
        Me.pnlIncome.Controls.Add(Me.cboBudgetCodes)
        Me.pnlIncome.Controls.Add(Me.Label15)
        Me.pnlIncome.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIncome.Location = New System.Drawing.Point(0, 50)
        Me.pnlIncome.Name = "pnlIncome"
        Me.pnlIncome.Size = New System.Drawing.Size(924, 170)
        Me.pnlIncome.TabIndex = 88
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(473, 53)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(415, 21)
        Me.cboChild.TabIndex = 121
        '
        'btnNewType
        '
        Me.btnNewType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewType.Location = New System.Drawing.Point(894, 75)
        Me.btnNewType.Name = "btnNewType"
        Me.btnNewType.Size = New System.Drawing.Size(24, 24)
        Me.btnNewType.TabIndex = 112
        Me.btnNewType.UseVisualStyleBackColor = True
        '
        'cboIncomeType
        '
        Me.cboIncomeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIncomeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIncomeType.FormattingEnabled = True
        Me.cboIncomeType.Location = New System.Drawing.Point(100, 76)
        Me.cboIncomeType.Name = "cboIncomeType"
        Me.cboIncomeType.Size = New System.Drawing.Size(788, 21)
        Me.cboIncomeType.TabIndex = 107
        '
        'lblReceipt
        '
        Me.lblReceipt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReceipt.BackColor = System.Drawing.Color.Transparent
        Me.lblReceipt.ForeColor = System.Drawing.Color.Black
        Me.lblReceipt.Location = New System.Drawing.Point(228, 143)
        Me.lblReceipt.Name = "lblReceipt"
        Me.lblReceipt.Size = New System.Drawing.Size(690, 20)
        Me.lblReceipt.TabIndex = 118
        Me.lblReceipt.Text = "...."
        Me.lblReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(33, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "Αιτιολογία:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "Κεφ. προϋπ/μού:"
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(100, 121)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(818, 20)
        Me.txtComments.TabIndex = 109
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Παρατηρήσεις:"
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(329, 30)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 111
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'DateIncome
        '
        Me.DateIncome.Location = New System.Drawing.Point(100, 28)
        Me.DateIncome.Name = "DateIncome"
        Me.DateIncome.Size = New System.Drawing.Size(223, 20)
        Me.DateIncome.TabIndex = 105
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(26, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "Ημερομηνία:"
        '
        'cboIncomeSource
        '
        Me.cboIncomeSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIncomeSource.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeSource.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeSource.FormattingEnabled = True
        Me.cboIncomeSource.Location = New System.Drawing.Point(100, 99)
        Me.cboIncomeSource.MaxLength = 100
        Me.cboIncomeSource.Name = "cboIncomeSource"
        Me.cboIncomeSource.Size = New System.Drawing.Size(818, 21)
        Me.cboIncomeSource.TabIndex = 108
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 115
        Me.Label2.Text = "Προέλευση:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(100, 143)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount.TabIndex = 110
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(59, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Ποσό:"
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(100, 53)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(367, 21)
        Me.cboBudgetCodes.TabIndex = 106
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(924, 23)
        Me.Label15.TabIndex = 104
        Me.Label15.Text = "Στοιχεία εντάλματος"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPayer
        '
        Me.pnlPayer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlPayer.Controls.Add(Me.lblPayer)
        Me.pnlPayer.Controls.Add(Me.txtFPA)
        Me.pnlPayer.Controls.Add(Me.Label6)
        Me.pnlPayer.Controls.Add(Me.txtReceipt)
        Me.pnlPayer.Controls.Add(Me.lblBill)
        Me.pnlPayer.Controls.Add(Me.lblCustomer)
        Me.pnlPayer.Controls.Add(Me.btnPayer)
        Me.pnlPayer.Controls.Add(Me.Label16)
        Me.pnlPayer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPayer.Location = New System.Drawing.Point(0, 220)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(924, 80)
        Me.pnlPayer.TabIndex = 89
        '
        'lblPayer
        '
        Me.lblPayer.AutoSize = True
        Me.lblPayer.Location = New System.Drawing.Point(42, 31)
        Me.lblPayer.Name = "lblPayer"
        Me.lblPayer.Size = New System.Drawing.Size(53, 13)
        Me.lblPayer.TabIndex = 120
        Me.lblPayer.Text = "Πελάτης:"
        '
        'txtFPA
        '
        Me.txtFPA.Location = New System.Drawing.Point(493, 52)
        Me.txtFPA.MaxLength = 12
        Me.txtFPA.Name = "txtFPA"
        Me.txtFPA.Size = New System.Drawing.Size(128, 20)
        Me.txtFPA.TabIndex = 108
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(418, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 111
        Me.Label6.Text = "Ποσό Φ.Π.Α.:"
        '
        'txtReceipt
        '
        Me.txtReceipt.Location = New System.Drawing.Point(100, 52)
        Me.txtReceipt.MaxLength = 50
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(312, 20)
        Me.txtReceipt.TabIndex = 107
        '
        'lblBill
        '
        Me.lblBill.AutoSize = True
        Me.lblBill.Location = New System.Drawing.Point(18, 56)
        Me.lblBill.Name = "lblBill"
        Me.lblBill.Size = New System.Drawing.Size(77, 13)
        Me.lblBill.TabIndex = 110
        Me.lblBill.Text = "Παραστατικό:"
        '
        'lblCustomer
        '
        Me.lblCustomer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCustomer.ForeColor = System.Drawing.Color.Black
        Me.lblCustomer.Location = New System.Drawing.Point(142, 27)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(776, 20)
        Me.lblCustomer.TabIndex = 109
        Me.lblCustomer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPayer
        '
        Me.btnPayer.Location = New System.Drawing.Point(100, 26)
        Me.btnPayer.Name = "btnPayer"
        Me.btnPayer.Size = New System.Drawing.Size(36, 23)
        Me.btnPayer.TabIndex = 106
        Me.btnPayer.Text = "...."
        Me.btnPayer.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Gainsboro
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(924, 23)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "Στοιχεία μέλους, φίλου ή πελάτη από τον οποίο εισπράχθηκε το ανωτέρω ποσό"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIncome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(924, 584)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlPayer)
        Me.Controls.Add(Me.pnlIncome)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmIncome"
        Me.Text = "frmIncome"
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlIncome.ResumeLayout(False)
        Me.pnlIncome.PerformLayout()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdInvoices As System.Windows.Forms.DataGridView
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnAddToTemp As System.Windows.Forms.Button
End Class
