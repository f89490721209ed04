<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriceItem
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.cboIncomeType = New System.Windows.Forms.ComboBox()
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox()
        Me.NumMonths = New System.Windows.Forms.NumericUpDown()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.DateStart = New System.Windows.Forms.DateTimePicker()
        Me.DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkUnpredictable = New System.Windows.Forms.CheckBox()
        CType(Me.NumMonths, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ονομασία"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Κεφάλαιο προϋπολογισμού"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Αιτιολογία"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Καταβολή εισφοράς κάθε:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(266, 228)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Ποσό εισφοράς:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(67, 259)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Ημερ. έναρξης:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(81, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Ημερ. λήξης:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(5, 86)
        Me.txtTitle.MaxLength = 100
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(521, 20)
        Me.txtTitle.TabIndex = 0
        '
        'cboIncomeType
        '
        Me.cboIncomeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIncomeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIncomeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIncomeType.FormattingEnabled = True
        Me.cboIncomeType.Location = New System.Drawing.Point(5, 166)
        Me.cboIncomeType.Name = "cboIncomeType"
        Me.cboIncomeType.Size = New System.Drawing.Size(521, 21)
        Me.cboIncomeType.TabIndex = 2
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(5, 126)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(521, 21)
        Me.cboBudgetCodes.TabIndex = 1
        '
        'NumMonths
        '
        Me.NumMonths.Location = New System.Drawing.Point(152, 224)
        Me.NumMonths.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumMonths.Name = "NumMonths"
        Me.NumMonths.Size = New System.Drawing.Size(62, 20)
        Me.NumMonths.TabIndex = 3
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(356, 224)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(170, 20)
        Me.txtAmount.TabIndex = 4
        '
        'DateStart
        '
        Me.DateStart.Checked = False
        Me.DateStart.Location = New System.Drawing.Point(152, 255)
        Me.DateStart.Name = "DateStart"
        Me.DateStart.ShowCheckBox = True
        Me.DateStart.Size = New System.Drawing.Size(374, 20)
        Me.DateStart.TabIndex = 5
        '
        'DateEnd
        '
        Me.DateEnd.Checked = False
        Me.DateEnd.Location = New System.Drawing.Point(152, 284)
        Me.DateEnd.Name = "DateEnd"
        Me.DateEnd.ShowCheckBox = True
        Me.DateEnd.Size = New System.Drawing.Size(374, 20)
        Me.DateEnd.TabIndex = 6
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(148, 322)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(243, 28)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Αποθήκευση"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(539, 62)
        Me.lblInfo.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(217, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "μήνες"
        '
        'chkUnpredictable
        '
        Me.chkUnpredictable.AutoSize = True
        Me.chkUnpredictable.Location = New System.Drawing.Point(152, 201)
        Me.chkUnpredictable.Name = "chkUnpredictable"
        Me.chkUnpredictable.Size = New System.Drawing.Size(211, 17)
        Me.chkUnpredictable.TabIndex = 17
        Me.chkUnpredictable.Text = "Η εισφορά αυτή είναι μη προβλέψιμη"
        Me.chkUnpredictable.UseVisualStyleBackColor = True
        '
        'frmPriceItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 381)
        Me.Controls.Add(Me.chkUnpredictable)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.DateEnd)
        Me.Controls.Add(Me.DateStart)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.NumMonths)
        Me.Controls.Add(Me.cboIncomeType)
        Me.Controls.Add(Me.cboBudgetCodes)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPriceItem"
        Me.Text = "frmPriceItem"
        CType(Me.NumMonths, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents cboIncomeType As System.Windows.Forms.ComboBox
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents NumMonths As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkUnpredictable As System.Windows.Forms.CheckBox
End Class
