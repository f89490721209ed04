<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPD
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblAttention = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.DateAPD = New System.Windows.Forms.DateTimePicker
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.btnSuppliers = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblStamp = New System.Windows.Forms.Label
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.lblPayable = New System.Windows.Forms.Label
        Me.pnlAPD = New System.Windows.Forms.Panel
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.txtReason = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlTaxes = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblStampHint = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtStampPercent = New System.Windows.Forms.TextBox
        Me.txtTaxPercent = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.pnlDisplay.SuspendLayout()
        Me.pnlAPD.SuspendLayout()
        Me.pnlTaxes.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Προμηθευτής:"
        '
        'lblSupplier
        '
        Me.lblSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(128, 148)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(544, 45)
        Me.lblSupplier.TabIndex = 5
        Me.lblSupplier.Text = "Supplier..."
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(88, 26)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(134, 20)
        Me.txtAmount.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Μεικτό ποσό:"
        '
        'lblAttention
        '
        Me.lblAttention.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAttention.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAttention.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblAttention.ForeColor = System.Drawing.Color.Red
        Me.lblAttention.Location = New System.Drawing.Point(0, 349)
        Me.lblAttention.Name = "lblAttention"
        Me.lblAttention.Size = New System.Drawing.Size(684, 58)
        Me.lblAttention.TabIndex = 19
        Me.lblAttention.Text = "..."
        Me.lblAttention.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(243, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Ημερομηνία:"
        '
        'DateAPD
        '
        Me.DateAPD.Location = New System.Drawing.Point(316, 26)
        Me.DateAPD.Name = "DateAPD"
        Me.DateAPD.Size = New System.Drawing.Size(223, 20)
        Me.DateAPD.TabIndex = 1
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(545, 28)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 9
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'btnSuppliers
        '
        Me.btnSuppliers.Location = New System.Drawing.Point(86, 144)
        Me.btnSuppliers.Name = "btnSuppliers"
        Me.btnSuppliers.Size = New System.Drawing.Size(36, 23)
        Me.btnSuppliers.TabIndex = 4
        Me.btnSuppliers.Text = "..."
        Me.btnSuppliers.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.lblStamp)
        Me.pnlTop.Controls.Add(Me.pnlDisplay)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.pnlTop.Size = New System.Drawing.Size(684, 71)
        Me.pnlTop.TabIndex = 52
        '
        'lblStamp
        '
        Me.lblStamp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblStamp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStamp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblStamp.Location = New System.Drawing.Point(222, 0)
        Me.lblStamp.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStamp.Name = "lblStamp"
        Me.lblStamp.Padding = New System.Windows.Forms.Padding(8, 4, 8, 4)
        Me.lblStamp.Size = New System.Drawing.Size(462, 69)
        Me.lblStamp.TabIndex = 11
        Me.lblStamp.Text = "Χαρτόσημο..."
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Controls.Add(Me.lblPayable)
        Me.pnlDisplay.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDisplay.Location = New System.Drawing.Point(0, 0)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(222, 69)
        Me.pnlDisplay.TabIndex = 0
        '
        'lblPayable
        '
        Me.lblPayable.BackColor = System.Drawing.Color.Ivory
        Me.lblPayable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblPayable.Location = New System.Drawing.Point(0, 0)
        Me.lblPayable.Name = "lblPayable"
        Me.lblPayable.Size = New System.Drawing.Size(222, 69)
        Me.lblPayable.TabIndex = 1
        Me.lblPayable.Text = "..."
        Me.lblPayable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAPD
        '
        Me.pnlAPD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlAPD.Controls.Add(Me.cboCategory)
        Me.pnlAPD.Controls.Add(Me.txtReason)
        Me.pnlAPD.Controls.Add(Me.Label1)
        Me.pnlAPD.Controls.Add(Me.Label15)
        Me.pnlAPD.Controls.Add(Me.txtAmount)
        Me.pnlAPD.Controls.Add(Me.Label4)
        Me.pnlAPD.Controls.Add(Me.DateAPD)
        Me.pnlAPD.Controls.Add(Me.Label7)
        Me.pnlAPD.Controls.Add(Me.chkPersistDate)
        Me.pnlAPD.Controls.Add(Me.lblSupplier)
        Me.pnlAPD.Controls.Add(Me.Label2)
        Me.pnlAPD.Controls.Add(Me.btnSuppliers)
        Me.pnlAPD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAPD.Location = New System.Drawing.Point(0, 71)
        Me.pnlAPD.Name = "pnlAPD"
        Me.pnlAPD.Size = New System.Drawing.Size(684, 199)
        Me.pnlAPD.TabIndex = 53
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(86, 52)
        Me.cboCategory.MaxLength = 50
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(586, 21)
        Me.cboCategory.TabIndex = 2
        '
        'txtReason
        '
        Me.txtReason.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReason.Location = New System.Drawing.Point(86, 79)
        Me.txtReason.MaxLength = 400
        Me.txtReason.Multiline = True
        Me.txtReason.Name = "txtReason"
        Me.txtReason.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReason.Size = New System.Drawing.Size(586, 62)
        Me.txtReason.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(14, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 41)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Αιτιολογία:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(684, 23)
        Me.Label15.TabIndex = 105
        Me.Label15.Text = "Στοιχεία απόδειξης δαπανών"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTaxes
        '
        Me.pnlTaxes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTaxes.Controls.Add(Me.Label9)
        Me.pnlTaxes.Controls.Add(Me.Label5)
        Me.pnlTaxes.Controls.Add(Me.lblStampHint)
        Me.pnlTaxes.Controls.Add(Me.Label8)
        Me.pnlTaxes.Controls.Add(Me.Label6)
        Me.pnlTaxes.Controls.Add(Me.txtStampPercent)
        Me.pnlTaxes.Controls.Add(Me.txtTaxPercent)
        Me.pnlTaxes.Controls.Add(Me.Label3)
        Me.pnlTaxes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTaxes.Location = New System.Drawing.Point(0, 270)
        Me.pnlTaxes.Name = "pnlTaxes"
        Me.pnlTaxes.Size = New System.Drawing.Size(684, 79)
        Me.pnlTaxes.TabIndex = 54
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Gainsboro
        Me.Label9.Location = New System.Drawing.Point(281, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 20)
        Me.Label9.TabIndex = 113
        Me.Label9.Text = "Χαρτόσημο"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Gainsboro
        Me.Label5.Location = New System.Drawing.Point(88, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 20)
        Me.Label5.TabIndex = 112
        Me.Label5.Text = "Φόρος"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStampHint
        '
        Me.lblStampHint.AutoSize = True
        Me.lblStampHint.BackColor = System.Drawing.Color.Transparent
        Me.lblStampHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblStampHint.Location = New System.Drawing.Point(401, 50)
        Me.lblStampHint.Name = "lblStampHint"
        Me.lblStampHint.Size = New System.Drawing.Size(19, 13)
        Me.lblStampHint.TabIndex = 111
        Me.lblStampHint.Text = "...."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(212, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "Συντ/στής:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "Συντ/στής:"
        '
        'txtStampPercent
        '
        Me.txtStampPercent.Location = New System.Drawing.Point(281, 46)
        Me.txtStampPercent.MaxLength = 6
        Me.txtStampPercent.Name = "txtStampPercent"
        Me.txtStampPercent.Size = New System.Drawing.Size(114, 20)
        Me.txtStampPercent.TabIndex = 1
        '
        'txtTaxPercent
        '
        Me.txtTaxPercent.Location = New System.Drawing.Point(88, 46)
        Me.txtTaxPercent.MaxLength = 6
        Me.txtTaxPercent.Name = "txtTaxPercent"
        Me.txtTaxPercent.Size = New System.Drawing.Size(114, 20)
        Me.txtTaxPercent.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gainsboro
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(684, 23)
        Me.Label3.TabIndex = 106
        Me.Label3.Text = "Κρατήσεις"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAPD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(684, 407)
        Me.Controls.Add(Me.lblAttention)
        Me.Controls.Add(Me.pnlTaxes)
        Me.Controls.Add(Me.pnlAPD)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmAPD"
        Me.Text = "frmAPD"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlDisplay.ResumeLayout(False)
        Me.pnlAPD.ResumeLayout(False)
        Me.pnlAPD.PerformLayout()
        Me.pnlTaxes.ResumeLayout(False)
        Me.pnlTaxes.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAttention As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateAPD As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents btnSuppliers As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlDisplay As System.Windows.Forms.Panel
    Friend WithEvents lblPayable As System.Windows.Forms.Label
    Friend WithEvents pnlAPD As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents txtReason As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlTaxes As System.Windows.Forms.Panel
    Friend WithEvents lblStampHint As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStampPercent As System.Windows.Forms.TextBox
    Friend WithEvents txtTaxPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblStamp As System.Windows.Forms.Label
End Class
