<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutcomeMTPY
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
        Me.cboChild = New System.Windows.Forms.ComboBox()
        Me.lblSupplier = New System.Windows.Forms.Label()
        Me.lblAmountText = New System.Windows.Forms.Label()
        Me.DateBill = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboOutcomeType = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnSuppliers = New System.Windows.Forms.Button()
        Me.DateOutcome = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblForecastRest = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboInvoiceType = New System.Windows.Forms.ComboBox()
        Me.txtReceipt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(469, 40)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(433, 21)
        Me.cboChild.TabIndex = 144
        '
        'lblSupplier
        '
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(156, 113)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(747, 20)
        Me.lblSupplier.TabIndex = 143
        Me.lblSupplier.Text = "...."
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAmountText
        '
        Me.lblAmountText.Location = New System.Drawing.Point(289, 192)
        Me.lblAmountText.Name = "lblAmountText"
        Me.lblAmountText.Size = New System.Drawing.Size(613, 20)
        Me.lblAmountText.TabIndex = 142
        Me.lblAmountText.Text = "..."
        Me.lblAmountText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateBill
        '
        Me.DateBill.Checked = False
        Me.DateBill.Location = New System.Drawing.Point(670, 140)
        Me.DateBill.Name = "DateBill"
        Me.DateBill.ShowCheckBox = True
        Me.DateBill.Size = New System.Drawing.Size(232, 20)
        Me.DateBill.TabIndex = 129
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(623, 144)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 141
        Me.Label13.Text = "Ημ/νία:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(62, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "Αιτιολογία:"
        '
        'cboOutcomeType
        '
        Me.cboOutcomeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOutcomeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOutcomeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOutcomeType.FormattingEnabled = True
        Me.cboOutcomeType.Location = New System.Drawing.Point(127, 85)
        Me.cboOutcomeType.MaxLength = 100
        Me.cboOutcomeType.Name = "cboOutcomeType"
        Me.cboOutcomeType.Size = New System.Drawing.Size(776, 21)
        Me.cboOutcomeType.TabIndex = 125
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(35, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 139
        Me.Label9.Text = "Κεφ. προϋπ/μού:"
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(127, 166)
        Me.txtComments.MaxLength = 150
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(776, 20)
        Me.txtComments.TabIndex = 130
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 138
        Me.Label8.Text = "Γεν. παρατηρήσεις:"
        '
        'btnSuppliers
        '
        Me.btnSuppliers.Location = New System.Drawing.Point(127, 112)
        Me.btnSuppliers.Name = "btnSuppliers"
        Me.btnSuppliers.Size = New System.Drawing.Size(23, 23)
        Me.btnSuppliers.TabIndex = 126
        Me.btnSuppliers.Text = "..."
        Me.btnSuppliers.UseVisualStyleBackColor = True
        '
        'DateOutcome
        '
        Me.DateOutcome.Location = New System.Drawing.Point(127, 13)
        Me.DateOutcome.Name = "DateOutcome"
        Me.DateOutcome.Size = New System.Drawing.Size(223, 20)
        Me.DateOutcome.TabIndex = 123
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(55, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 137
        Me.Label7.Text = "Ημερομηνία:"
        '
        'lblForecastRest
        '
        Me.lblForecastRest.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblForecastRest.Location = New System.Drawing.Point(127, 61)
        Me.lblForecastRest.Name = "lblForecastRest"
        Me.lblForecastRest.Size = New System.Drawing.Size(776, 21)
        Me.lblForecastRest.TabIndex = 136
        Me.lblForecastRest.Text = "..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(339, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 135
        Me.Label5.Text = "Αρ:"
        '
        'txtAmount
        '
        Me.txtAmount.Enabled = False
        Me.txtAmount.Location = New System.Drawing.Point(127, 192)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(156, 20)
        Me.txtAmount.TabIndex = 131
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 195)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 134
        Me.Label4.Text = "Πληρωτέο ποσό:"
        '
        'cboInvoiceType
        '
        Me.cboInvoiceType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceType.FormattingEnabled = True
        Me.cboInvoiceType.Location = New System.Drawing.Point(127, 140)
        Me.cboInvoiceType.Name = "cboInvoiceType"
        Me.cboInvoiceType.Size = New System.Drawing.Size(213, 21)
        Me.cboInvoiceType.TabIndex = 127
        '
        'txtReceipt
        '
        Me.txtReceipt.Location = New System.Drawing.Point(364, 140)
        Me.txtReceipt.MaxLength = 50
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(253, 20)
        Me.txtReceipt.TabIndex = 128
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "Είδος παραστατικού:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(47, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Προμηθευτής:"
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(127, 40)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(336, 21)
        Me.cboBudgetCodes.TabIndex = 124
        '
        'frmOutcomeMTPY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 224)
        Me.Controls.Add(Me.cboChild)
        Me.Controls.Add(Me.lblSupplier)
        Me.Controls.Add(Me.lblAmountText)
        Me.Controls.Add(Me.DateBill)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboOutcomeType)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnSuppliers)
        Me.Controls.Add(Me.DateOutcome)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblForecastRest)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboInvoiceType)
        Me.Controls.Add(Me.txtReceipt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboBudgetCodes)
        Me.Name = "frmOutcomeMTPY"
        Me.Text = "frmOutcomeMTPY"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents lblAmountText As System.Windows.Forms.Label
    Friend WithEvents DateBill As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboOutcomeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnSuppliers As System.Windows.Forms.Button
    Friend WithEvents DateOutcome As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblForecastRest As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboInvoiceType As System.Windows.Forms.ComboBox
    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
End Class
