<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBill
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
        Me.txtFPA = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnSuppliers = New System.Windows.Forms.Button
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.DateBill = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboInvoiceType = New System.Windows.Forms.ComboBox
        Me.txtReceipt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkPaid = New System.Windows.Forms.CheckBox
        Me.lblInfo = New System.Windows.Forms.Label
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
        Me.lblTaxHint = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTaxPercent = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.chkToSupCustReport = New System.Windows.Forms.CheckBox
        Me.pnlBill = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.pnlOutcome = New System.Windows.Forms.Panel
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboOutcomeType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.pnlTax.SuspendLayout()
        Me.pnlBill.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFPA
        '
        Me.txtFPA.Location = New System.Drawing.Point(484, 121)
        Me.txtFPA.MaxLength = 12
        Me.txtFPA.Name = "txtFPA"
        Me.txtFPA.Size = New System.Drawing.Size(209, 20)
        Me.txtFPA.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(406, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Ποσό Φ.Π.Α.:"
        '
        'btnSuppliers
        '
        Me.btnSuppliers.Location = New System.Drawing.Point(120, 63)
        Me.btnSuppliers.Name = "btnSuppliers"
        Me.btnSuppliers.Size = New System.Drawing.Size(23, 23)
        Me.btnSuppliers.TabIndex = 2
        Me.btnSuppliers.Text = "..."
        Me.btnSuppliers.UseVisualStyleBackColor = True
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(349, 34)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 1
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'lblSupplier
        '
        Me.lblSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(152, 63)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(720, 20)
        Me.lblSupplier.TabIndex = 42
        Me.lblSupplier.Text = "Supplier..."
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateBill
        '
        Me.DateBill.Location = New System.Drawing.Point(120, 32)
        Me.DateBill.Name = "DateBill"
        Me.DateBill.Size = New System.Drawing.Size(223, 20)
        Me.DateBill.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(49, 38)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Ημερομηνία:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(400, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Αρ παρ/κού:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(120, 124)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(264, 20)
        Me.txtAmount.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Συνολικό ποσό:"
        '
        'cboInvoiceType
        '
        Me.cboInvoiceType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceType.FormattingEnabled = True
        Me.cboInvoiceType.Location = New System.Drawing.Point(120, 95)
        Me.cboInvoiceType.Name = "cboInvoiceType"
        Me.cboInvoiceType.Size = New System.Drawing.Size(264, 21)
        Me.cboInvoiceType.TabIndex = 3
        '
        'txtReceipt
        '
        Me.txtReceipt.Location = New System.Drawing.Point(484, 95)
        Me.txtReceipt.MaxLength = 50
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(209, 20)
        Me.txtReceipt.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Είδος παραστατικού:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Προμηθευτής:"
        '
        'chkPaid
        '
        Me.chkPaid.AutoSize = True
        Me.chkPaid.Location = New System.Drawing.Point(484, 150)
        Me.chkPaid.Name = "chkPaid"
        Me.chkPaid.Size = New System.Drawing.Size(85, 17)
        Me.chkPaid.TabIndex = 8
        Me.chkPaid.Text = "Εξοφλήθηκε"
        Me.chkPaid.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(884, 23)
        Me.lblInfo.TabIndex = 46
        Me.lblInfo.Text = "Label1"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.pnlTax.Controls.Add(Me.lblTaxHint)
        Me.pnlTax.Controls.Add(Me.Label10)
        Me.pnlTax.Controls.Add(Me.txtTaxPercent)
        Me.pnlTax.Controls.Add(Me.Label17)
        Me.pnlTax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTax.Location = New System.Drawing.Point(0, 288)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(884, 96)
        Me.pnlTax.TabIndex = 2
        '
        'lblIKAEmployeeAmount
        '
        Me.lblIKAEmployeeAmount.AutoSize = True
        Me.lblIKAEmployeeAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblIKAEmployeeAmount.ForeColor = System.Drawing.Color.Black
        Me.lblIKAEmployeeAmount.Location = New System.Drawing.Point(757, 61)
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
        Me.lblIKAEmployerAmount.Location = New System.Drawing.Point(436, 61)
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
        Me.lblMTPYAmount.Location = New System.Drawing.Point(133, 61)
        Me.lblMTPYAmount.Name = "lblMTPYAmount"
        Me.lblMTPYAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblMTPYAmount.TabIndex = 119
        Me.lblMTPYAmount.Text = "...."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(535, 61)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(151, 13)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργαζόμενου:"
        '
        'txtIKAEmployeePercent
        '
        Me.txtIKAEmployeePercent.Location = New System.Drawing.Point(689, 57)
        Me.txtIKAEmployeePercent.MaxLength = 6
        Me.txtIKAEmployeePercent.Name = "txtIKAEmployeePercent"
        Me.txtIKAEmployeePercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployeePercent.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(231, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(133, 13)
        Me.Label14.TabIndex = 116
        Me.Label14.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργοδότη:"
        '
        'txtIKAEmployerPercent
        '
        Me.txtIKAEmployerPercent.Location = New System.Drawing.Point(367, 57)
        Me.txtIKAEmployerPercent.MaxLength = 6
        Me.txtIKAEmployerPercent.Name = "txtIKAEmployerPercent"
        Me.txtIKAEmployerPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployerPercent.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 61)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "Μ.Τ.Π.Υ.:"
        '
        'txtMTPYPercent
        '
        Me.txtMTPYPercent.Location = New System.Drawing.Point(65, 57)
        Me.txtMTPYPercent.MaxLength = 6
        Me.txtMTPYPercent.Name = "txtMTPYPercent"
        Me.txtMTPYPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtMTPYPercent.TabIndex = 1
        '
        'lblTaxAmount
        '
        Me.lblTaxAmount.AutoSize = True
        Me.lblTaxAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxAmount.ForeColor = System.Drawing.Color.Black
        Me.lblTaxAmount.Location = New System.Drawing.Point(133, 32)
        Me.lblTaxAmount.Name = "lblTaxAmount"
        Me.lblTaxAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblTaxAmount.TabIndex = 112
        Me.lblTaxAmount.Text = "...."
        '
        'lblTaxHint
        '
        Me.lblTaxHint.AutoSize = True
        Me.lblTaxHint.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblTaxHint.Location = New System.Drawing.Point(281, 32)
        Me.lblTaxHint.Name = "lblTaxHint"
        Me.lblTaxHint.Size = New System.Drawing.Size(19, 13)
        Me.lblTaxHint.TabIndex = 110
        Me.lblTaxHint.Text = "...."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Φόρος:"
        '
        'txtTaxPercent
        '
        Me.txtTaxPercent.Location = New System.Drawing.Point(65, 28)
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
        Me.Label17.Size = New System.Drawing.Size(884, 23)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Στοιχεία παρακράτησης φόρου και λοιπών κρατήσεων"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkToSupCustReport
        '
        Me.chkToSupCustReport.AutoSize = True
        Me.chkToSupCustReport.BackColor = System.Drawing.SystemColors.Control
        Me.chkToSupCustReport.Location = New System.Drawing.Point(120, 150)
        Me.chkToSupCustReport.Name = "chkToSupCustReport"
        Me.chkToSupCustReport.Size = New System.Drawing.Size(330, 17)
        Me.chkToSupCustReport.TabIndex = 7
        Me.chkToSupCustReport.Text = "Να συμπεριληφθεί στην κατάσταση προμηθευτών - πελατών"
        Me.chkToSupCustReport.UseVisualStyleBackColor = False
        '
        'pnlBill
        '
        Me.pnlBill.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBill.Controls.Add(Me.Label23)
        Me.pnlBill.Controls.Add(Me.chkToSupCustReport)
        Me.pnlBill.Controls.Add(Me.chkPaid)
        Me.pnlBill.Controls.Add(Me.Label2)
        Me.pnlBill.Controls.Add(Me.Label3)
        Me.pnlBill.Controls.Add(Me.txtReceipt)
        Me.pnlBill.Controls.Add(Me.cboInvoiceType)
        Me.pnlBill.Controls.Add(Me.txtFPA)
        Me.pnlBill.Controls.Add(Me.Label4)
        Me.pnlBill.Controls.Add(Me.Label6)
        Me.pnlBill.Controls.Add(Me.txtAmount)
        Me.pnlBill.Controls.Add(Me.btnSuppliers)
        Me.pnlBill.Controls.Add(Me.Label5)
        Me.pnlBill.Controls.Add(Me.chkPersistDate)
        Me.pnlBill.Controls.Add(Me.Label7)
        Me.pnlBill.Controls.Add(Me.lblSupplier)
        Me.pnlBill.Controls.Add(Me.DateBill)
        Me.pnlBill.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBill.Location = New System.Drawing.Point(0, 23)
        Me.pnlBill.Name = "pnlBill"
        Me.pnlBill.Size = New System.Drawing.Size(884, 182)
        Me.pnlBill.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Gainsboro
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(884, 23)
        Me.Label23.TabIndex = 106
        Me.Label23.Text = "Στοιχεία παραστατικού"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOutcome
        '
        Me.pnlOutcome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlOutcome.Controls.Add(Me.cboChild)
        Me.pnlOutcome.Controls.Add(Me.Label1)
        Me.pnlOutcome.Controls.Add(Me.cboOutcomeType)
        Me.pnlOutcome.Controls.Add(Me.Label13)
        Me.pnlOutcome.Controls.Add(Me.cboBudgetCodes)
        Me.pnlOutcome.Controls.Add(Me.Label16)
        Me.pnlOutcome.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutcome.Location = New System.Drawing.Point(0, 205)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(884, 83)
        Me.pnlOutcome.TabIndex = 1
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(473, 29)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(404, 21)
        Me.cboChild.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 56)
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
        Me.cboOutcomeType.Location = New System.Drawing.Point(101, 52)
        Me.cboOutcomeType.MaxLength = 100
        Me.cboOutcomeType.Name = "cboOutcomeType"
        Me.cboOutcomeType.Size = New System.Drawing.Size(776, 21)
        Me.cboOutcomeType.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 13)
        Me.Label13.TabIndex = 111
        Me.Label13.Text = "Κεφ. προϋπ/μού:"
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(101, 29)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(367, 21)
        Me.cboBudgetCodes.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Gainsboro
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(884, 23)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "Στοιχεία προϋπολογισμού (υποχρεωτικό μόνο για μαζική εξόφληση / ενταλματοποίηση)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 384)
        Me.Controls.Add(Me.pnlTax)
        Me.Controls.Add(Me.pnlOutcome)
        Me.Controls.Add(Me.pnlBill)
        Me.Controls.Add(Me.lblInfo)
        Me.KeyPreview = True
        Me.Name = "frmBill"
        Me.Text = "frmBill"
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        Me.pnlBill.ResumeLayout(False)
        Me.pnlBill.PerformLayout()
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtFPA As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSuppliers As System.Windows.Forms.Button
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents DateBill As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboInvoiceType As System.Windows.Forms.ComboBox
    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPaid As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pnlTax As System.Windows.Forms.Panel
    Friend WithEvents lblIKAEmployeeAmount As System.Windows.Forms.Label
    Friend WithEvents lblIKAEmployerAmount As System.Windows.Forms.Label
    Friend WithEvents lblMTPYAmount As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtIKAEmployeePercent As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtIKAEmployerPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMTPYPercent As System.Windows.Forms.TextBox
    Friend WithEvents lblTaxAmount As System.Windows.Forms.Label
    Friend WithEvents lblTaxHint As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTaxPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkToSupCustReport As System.Windows.Forms.CheckBox
    Friend WithEvents pnlBill As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents pnlOutcome As System.Windows.Forms.Panel
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboOutcomeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class
