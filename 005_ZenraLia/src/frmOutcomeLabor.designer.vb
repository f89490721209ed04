<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutcomeLabor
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboOutcomeType = New System.Windows.Forms.ComboBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtFPA = New System.Windows.Forms.TextBox
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblForecastRest = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlTax = New System.Windows.Forms.Panel
        Me.lblIKAEmployeeAmount = New System.Windows.Forms.Label
        Me.lblIKAEmployerAmount = New System.Windows.Forms.Label
        Me.lblMTPYAmount = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtIKAEmployeePercent = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtIKAEmployerPercent = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtMTPYPercent = New System.Windows.Forms.TextBox
        Me.lblTaxAmount = New System.Windows.Forms.Label
        Me.txtTaxComments = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTaxHint = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTaxPercent = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboInvoiceType = New System.Windows.Forms.ComboBox
        Me.txtReceipt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlBill = New System.Windows.Forms.Panel
        Me.DateBill = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.DateOutcome = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlOutcome = New System.Windows.Forms.Panel
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.lblPayable = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblRequest = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.lblLabor = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.BGW = New System.ComponentModel.BackgroundWorker
        Me.pnlTax.SuspendLayout()
        Me.pnlBill.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 80)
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
        Me.cboOutcomeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcomeType.FormattingEnabled = True
        Me.cboOutcomeType.Location = New System.Drawing.Point(101, 76)
        Me.cboOutcomeType.MaxLength = 100
        Me.cboOutcomeType.Name = "cboOutcomeType"
        Me.cboOutcomeType.Size = New System.Drawing.Size(816, 21)
        Me.cboOutcomeType.TabIndex = 2
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(101, 126)
        Me.txtComments.MaxLength = 150
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(816, 20)
        Me.txtComments.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "Παρατηρήσεις:"
        '
        'txtFPA
        '
        Me.txtFPA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFPA.Enabled = False
        Me.txtFPA.Location = New System.Drawing.Point(439, 28)
        Me.txtFPA.MaxLength = 12
        Me.txtFPA.Name = "txtFPA"
        Me.txtFPA.Size = New System.Drawing.Size(130, 20)
        Me.txtFPA.TabIndex = 2
        '
        'lblSupplier
        '
        Me.lblSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(101, 101)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(816, 20)
        Me.lblSupplier.TabIndex = 117
        Me.lblSupplier.Text = "...."
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Προμηθευτής:"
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "Είδος παρ/κού:"
        '
        'lblForecastRest
        '
        Me.lblForecastRest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblForecastRest.BackColor = System.Drawing.Color.Transparent
        Me.lblForecastRest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblForecastRest.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblForecastRest.Location = New System.Drawing.Point(453, 28)
        Me.lblForecastRest.Name = "lblForecastRest"
        Me.lblForecastRest.Size = New System.Drawing.Size(464, 20)
        Me.lblForecastRest.TabIndex = 112
        Me.lblForecastRest.Text = "..."
        Me.lblForecastRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 111
        Me.Label9.Text = "Κεφ. προϋπ/μού:"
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
        'pnlTax
        '
        Me.pnlTax.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTax.Controls.Add(Me.lblIKAEmployeeAmount)
        Me.pnlTax.Controls.Add(Me.lblIKAEmployerAmount)
        Me.pnlTax.Controls.Add(Me.lblMTPYAmount)
        Me.pnlTax.Controls.Add(Me.Label19)
        Me.pnlTax.Controls.Add(Me.txtIKAEmployeePercent)
        Me.pnlTax.Controls.Add(Me.Label20)
        Me.pnlTax.Controls.Add(Me.txtIKAEmployerPercent)
        Me.pnlTax.Controls.Add(Me.Label21)
        Me.pnlTax.Controls.Add(Me.txtMTPYPercent)
        Me.pnlTax.Controls.Add(Me.lblTaxAmount)
        Me.pnlTax.Controls.Add(Me.txtTaxComments)
        Me.pnlTax.Controls.Add(Me.Label12)
        Me.pnlTax.Controls.Add(Me.lblTaxHint)
        Me.pnlTax.Controls.Add(Me.Label10)
        Me.pnlTax.Controls.Add(Me.txtTaxPercent)
        Me.pnlTax.Controls.Add(Me.Label17)
        Me.pnlTax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTax.Location = New System.Drawing.Point(0, 314)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(924, 150)
        Me.pnlTax.TabIndex = 54
        '
        'lblIKAEmployeeAmount
        '
        Me.lblIKAEmployeeAmount.AutoSize = True
        Me.lblIKAEmployeeAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblIKAEmployeeAmount.ForeColor = System.Drawing.Color.Black
        Me.lblIKAEmployeeAmount.Location = New System.Drawing.Point(797, 81)
        Me.lblIKAEmployeeAmount.Name = "lblIKAEmployeeAmount"
        Me.lblIKAEmployeeAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblIKAEmployeeAmount.TabIndex = 130
        Me.lblIKAEmployeeAmount.Text = "...."
        '
        'lblIKAEmployerAmount
        '
        Me.lblIKAEmployerAmount.AutoSize = True
        Me.lblIKAEmployerAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblIKAEmployerAmount.ForeColor = System.Drawing.Color.Black
        Me.lblIKAEmployerAmount.Location = New System.Drawing.Point(472, 81)
        Me.lblIKAEmployerAmount.Name = "lblIKAEmployerAmount"
        Me.lblIKAEmployerAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblIKAEmployerAmount.TabIndex = 129
        Me.lblIKAEmployerAmount.Text = "...."
        '
        'lblMTPYAmount
        '
        Me.lblMTPYAmount.AutoSize = True
        Me.lblMTPYAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblMTPYAmount.ForeColor = System.Drawing.Color.Black
        Me.lblMTPYAmount.Location = New System.Drawing.Point(169, 81)
        Me.lblMTPYAmount.Name = "lblMTPYAmount"
        Me.lblMTPYAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblMTPYAmount.TabIndex = 128
        Me.lblMTPYAmount.Text = "...."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(575, 81)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 13)
        Me.Label19.TabIndex = 127
        Me.Label19.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργαζόμενου:"
        '
        'txtIKAEmployeePercent
        '
        Me.txtIKAEmployeePercent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIKAEmployeePercent.Enabled = False
        Me.txtIKAEmployeePercent.Location = New System.Drawing.Point(729, 77)
        Me.txtIKAEmployeePercent.MaxLength = 6
        Me.txtIKAEmployeePercent.Name = "txtIKAEmployeePercent"
        Me.txtIKAEmployeePercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployeePercent.TabIndex = 126
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(267, 81)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(133, 13)
        Me.Label20.TabIndex = 125
        Me.Label20.Text = "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργοδότη:"
        '
        'txtIKAEmployerPercent
        '
        Me.txtIKAEmployerPercent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIKAEmployerPercent.Enabled = False
        Me.txtIKAEmployerPercent.Location = New System.Drawing.Point(403, 77)
        Me.txtIKAEmployerPercent.MaxLength = 6
        Me.txtIKAEmployerPercent.Name = "txtIKAEmployerPercent"
        Me.txtIKAEmployerPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtIKAEmployerPercent.TabIndex = 124
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(47, 81)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(51, 13)
        Me.Label21.TabIndex = 123
        Me.Label21.Text = "Μ.Τ.Π.Υ.:"
        '
        'txtMTPYPercent
        '
        Me.txtMTPYPercent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMTPYPercent.Enabled = False
        Me.txtMTPYPercent.Location = New System.Drawing.Point(101, 77)
        Me.txtMTPYPercent.MaxLength = 6
        Me.txtMTPYPercent.Name = "txtMTPYPercent"
        Me.txtMTPYPercent.Size = New System.Drawing.Size(65, 20)
        Me.txtMTPYPercent.TabIndex = 122
        '
        'lblTaxAmount
        '
        Me.lblTaxAmount.AutoSize = True
        Me.lblTaxAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxAmount.ForeColor = System.Drawing.Color.Black
        Me.lblTaxAmount.Location = New System.Drawing.Point(170, 32)
        Me.lblTaxAmount.Name = "lblTaxAmount"
        Me.lblTaxAmount.Size = New System.Drawing.Size(19, 13)
        Me.lblTaxAmount.TabIndex = 112
        Me.lblTaxAmount.Text = "...."
        '
        'txtTaxComments
        '
        Me.txtTaxComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaxComments.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTaxComments.Enabled = False
        Me.txtTaxComments.Location = New System.Drawing.Point(101, 51)
        Me.txtTaxComments.MaxLength = 150
        Me.txtTaxComments.Name = "txtTaxComments"
        Me.txtTaxComments.Size = New System.Drawing.Size(816, 20)
        Me.txtTaxComments.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 55)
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
        Me.lblTaxHint.Location = New System.Drawing.Point(320, 32)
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
        Me.txtTaxPercent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTaxPercent.Enabled = False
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
        Me.Label17.Text = "Στοιχεία παρακράτησης φόρου"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAmount.Enabled = False
        Me.txtAmount.Location = New System.Drawing.Point(439, 52)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(130, 20)
        Me.txtAmount.TabIndex = 3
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
        'cboInvoiceType
        '
        Me.cboInvoiceType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceType.FormattingEnabled = True
        Me.cboInvoiceType.Location = New System.Drawing.Point(101, 28)
        Me.cboInvoiceType.Name = "cboInvoiceType"
        Me.cboInvoiceType.Size = New System.Drawing.Size(250, 21)
        Me.cboInvoiceType.TabIndex = 0
        '
        'txtReceipt
        '
        Me.txtReceipt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtReceipt.Enabled = False
        Me.txtReceipt.Location = New System.Drawing.Point(101, 52)
        Me.txtReceipt.MaxLength = 50
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(250, 20)
        Me.txtReceipt.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 117
        Me.Label5.Text = "Αρ παρ/κού:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(354, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Συνολικό ποσό:"
        '
        'pnlBill
        '
        Me.pnlBill.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBill.Controls.Add(Me.DateBill)
        Me.pnlBill.Controls.Add(Me.Label13)
        Me.pnlBill.Controls.Add(Me.Label3)
        Me.pnlBill.Controls.Add(Me.txtFPA)
        Me.pnlBill.Controls.Add(Me.Label6)
        Me.pnlBill.Controls.Add(Me.txtAmount)
        Me.pnlBill.Controls.Add(Me.txtReceipt)
        Me.pnlBill.Controls.Add(Me.Label5)
        Me.pnlBill.Controls.Add(Me.Label4)
        Me.pnlBill.Controls.Add(Me.cboInvoiceType)
        Me.pnlBill.Controls.Add(Me.Label16)
        Me.pnlBill.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBill.Location = New System.Drawing.Point(0, 233)
        Me.pnlBill.Name = "pnlBill"
        Me.pnlBill.Size = New System.Drawing.Size(924, 81)
        Me.pnlBill.TabIndex = 53
        '
        'DateBill
        '
        Me.DateBill.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DateBill.Enabled = False
        Me.DateBill.Location = New System.Drawing.Point(632, 28)
        Me.DateBill.MaxLength = 50
        Me.DateBill.Name = "DateBill"
        Me.DateBill.Size = New System.Drawing.Size(250, 20)
        Me.DateBill.TabIndex = 121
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
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(101, 53)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(367, 21)
        Me.cboBudgetCodes.TabIndex = 1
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
        'pnlOutcome
        '
        Me.pnlOutcome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlOutcome.Controls.Add(Me.cboChild)
        Me.pnlOutcome.Controls.Add(Me.Label1)
        Me.pnlOutcome.Controls.Add(Me.cboOutcomeType)
        Me.pnlOutcome.Controls.Add(Me.txtComments)
        Me.pnlOutcome.Controls.Add(Me.Label8)
        Me.pnlOutcome.Controls.Add(Me.lblSupplier)
        Me.pnlOutcome.Controls.Add(Me.Label2)
        Me.pnlOutcome.Controls.Add(Me.lblForecastRest)
        Me.pnlOutcome.Controls.Add(Me.Label9)
        Me.pnlOutcome.Controls.Add(Me.cboBudgetCodes)
        Me.pnlOutcome.Controls.Add(Me.DateOutcome)
        Me.pnlOutcome.Controls.Add(Me.Label7)
        Me.pnlOutcome.Controls.Add(Me.Label15)
        Me.pnlOutcome.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutcome.Location = New System.Drawing.Point(0, 79)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(924, 154)
        Me.pnlOutcome.TabIndex = 52
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(474, 53)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(443, 21)
        Me.cboChild.TabIndex = 121
        '
        'lblPayable
        '
        Me.lblPayable.BackColor = System.Drawing.Color.Ivory
        Me.lblPayable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblPayable.Location = New System.Drawing.Point(0, 0)
        Me.lblPayable.Name = "lblPayable"
        Me.lblPayable.Size = New System.Drawing.Size(222, 77)
        Me.lblPayable.TabIndex = 1
        Me.lblPayable.Text = "..."
        Me.lblPayable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Beige
        Me.pnlTop.Controls.Add(Me.lblRequest)
        Me.pnlTop.Controls.Add(Me.lblState)
        Me.pnlTop.Controls.Add(Me.lblLabor)
        Me.pnlTop.Controls.Add(Me.Label18)
        Me.pnlTop.Controls.Add(Me.Label14)
        Me.pnlTop.Controls.Add(Me.Label11)
        Me.pnlTop.Controls.Add(Me.pnlDisplay)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.pnlTop.Size = New System.Drawing.Size(924, 79)
        Me.pnlTop.TabIndex = 56
        '
        'lblRequest
        '
        Me.lblRequest.AutoSize = True
        Me.lblRequest.Location = New System.Drawing.Point(310, 57)
        Me.lblRequest.Name = "lblRequest"
        Me.lblRequest.Size = New System.Drawing.Size(19, 13)
        Me.lblRequest.TabIndex = 6
        Me.lblRequest.Text = "...."
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(310, 33)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(19, 13)
        Me.lblState.TabIndex = 5
        Me.lblState.Text = "...."
        '
        'lblLabor
        '
        Me.lblLabor.AutoSize = True
        Me.lblLabor.Location = New System.Drawing.Point(310, 9)
        Me.lblLabor.Name = "lblLabor"
        Me.lblLabor.Size = New System.Drawing.Size(19, 13)
        Me.lblLabor.TabIndex = 4
        Me.lblLabor.Text = "...."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(259, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Αίτημα:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(235, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Κατάσταση:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(244, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Μονάδα:"
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Controls.Add(Me.lblPayable)
        Me.pnlDisplay.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDisplay.Location = New System.Drawing.Point(0, 0)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(222, 77)
        Me.pnlDisplay.TabIndex = 0
        '
        'BGW
        '
        '
        'frmOutcomeLabor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 464)
        Me.Controls.Add(Me.pnlTax)
        Me.Controls.Add(Me.pnlBill)
        Me.Controls.Add(Me.pnlOutcome)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmOutcomeLabor"
        Me.Text = "frmOutcomeLabor"
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        Me.pnlBill.ResumeLayout(False)
        Me.pnlBill.PerformLayout()
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlDisplay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboOutcomeType As System.Windows.Forms.ComboBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFPA As System.Windows.Forms.TextBox
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblForecastRest As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlTax As System.Windows.Forms.Panel
    Friend WithEvents lblTaxAmount As System.Windows.Forms.Label
    Friend WithEvents txtTaxComments As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTaxHint As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTaxPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboInvoiceType As System.Windows.Forms.ComboBox
    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlBill As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents DateOutcome As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlOutcome As System.Windows.Forms.Panel
    Friend WithEvents lblPayable As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlDisplay As System.Windows.Forms.Panel
    Friend WithEvents DateBill As System.Windows.Forms.TextBox
    Friend WithEvents lblRequest As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblLabor As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblIKAEmployeeAmount As System.Windows.Forms.Label
    Friend WithEvents lblIKAEmployerAmount As System.Windows.Forms.Label
    Friend WithEvents lblMTPYAmount As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtIKAEmployeePercent As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtIKAEmployerPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMTPYPercent As System.Windows.Forms.TextBox
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
End Class
