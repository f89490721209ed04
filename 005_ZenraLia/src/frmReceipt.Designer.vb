<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReceipt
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
        Me.btnMembers = New System.Windows.Forms.Button()
        Me.chkPersistDate = New System.Windows.Forms.CheckBox()
        Me.lblMember = New System.Windows.Forms.Label()
        Me.DateReceipt = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblBut = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboTemplates = New System.Windows.Forms.ComboBox()
        Me.grdMoneyFields = New System.Windows.Forms.DataGridView()
        Me.TXT001 = New System.Windows.Forms.TextBox()
        Me.LBTXT001 = New System.Windows.Forms.Label()
        Me.TXT002 = New System.Windows.Forms.TextBox()
        Me.LBTXT002 = New System.Windows.Forms.Label()
        Me.TXT003 = New System.Windows.Forms.TextBox()
        Me.LBTXT003 = New System.Windows.Forms.Label()
        Me.TXT004 = New System.Windows.Forms.TextBox()
        Me.LBTXT004 = New System.Windows.Forms.Label()
        Me.TXT005 = New System.Windows.Forms.TextBox()
        Me.LBTXT005 = New System.Windows.Forms.Label()
        Me.DAT001 = New System.Windows.Forms.DateTimePicker()
        Me.LBDAT001 = New System.Windows.Forms.Label()
        Me.LBDAT002 = New System.Windows.Forms.Label()
        Me.DAT002 = New System.Windows.Forms.DateTimePicker()
        Me.LBDAT003 = New System.Windows.Forms.Label()
        Me.DAT003 = New System.Windows.Forms.DateTimePicker()
        Me.BOL001 = New System.Windows.Forms.CheckBox()
        Me.BOL002 = New System.Windows.Forms.CheckBox()
        Me.BOL003 = New System.Windows.Forms.CheckBox()
        Me.lblSumLabel = New System.Windows.Forms.Label()
        Me.lblSumary = New System.Windows.Forms.Label()
        Me.chkPersistTemplate = New System.Windows.Forms.CheckBox()
        Me.lblCancelled = New System.Windows.Forms.Label()
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMembers
        '
        Me.btnMembers.Location = New System.Drawing.Point(79, 67)
        Me.btnMembers.Name = "btnMembers"
        Me.btnMembers.Size = New System.Drawing.Size(23, 23)
        Me.btnMembers.TabIndex = 28
        Me.btnMembers.Text = "..."
        Me.btnMembers.UseVisualStyleBackColor = True
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(520, 10)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 26
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'lblMember
        '
        Me.lblMember.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMember.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMember.Location = New System.Drawing.Point(111, 67)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(486, 40)
        Me.lblMember.TabIndex = 33
        Me.lblMember.Text = "Member..."
        '
        'DateReceipt
        '
        Me.DateReceipt.Location = New System.Drawing.Point(79, 8)
        Me.DateReceipt.Name = "DateReceipt"
        Me.DateReceipt.Size = New System.Drawing.Size(435, 20)
        Me.DateReceipt.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Ημερομηνία:"
        '
        'lblBut
        '
        Me.lblBut.AutoSize = True
        Me.lblBut.Location = New System.Drawing.Point(35, 67)
        Me.lblBut.Name = "lblBut"
        Me.lblBut.Size = New System.Drawing.Size(41, 13)
        Me.lblBut.TabIndex = 27
        Me.lblBut.Text = "Μέλος:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Υπόδειγμα:"
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.FormattingEnabled = True
        Me.cboTemplates.Location = New System.Drawing.Point(79, 36)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Size = New System.Drawing.Size(435, 21)
        Me.cboTemplates.TabIndex = 35
        '
        'grdMoneyFields
        '
        Me.grdMoneyFields.AllowUserToAddRows = False
        Me.grdMoneyFields.AllowUserToDeleteRows = False
        Me.grdMoneyFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMoneyFields.Location = New System.Drawing.Point(10, 357)
        Me.grdMoneyFields.MultiSelect = False
        Me.grdMoneyFields.Name = "grdMoneyFields"
        Me.grdMoneyFields.Size = New System.Drawing.Size(587, 290)
        Me.grdMoneyFields.TabIndex = 36
        '
        'TXT001
        '
        Me.TXT001.Location = New System.Drawing.Point(169, 108)
        Me.TXT001.MaxLength = 50
        Me.TXT001.Name = "TXT001"
        Me.TXT001.Size = New System.Drawing.Size(428, 20)
        Me.TXT001.TabIndex = 38
        Me.TXT001.Visible = False
        '
        'LBTXT001
        '
        Me.LBTXT001.AutoSize = True
        Me.LBTXT001.Location = New System.Drawing.Point(148, 111)
        Me.LBTXT001.Name = "LBTXT001"
        Me.LBTXT001.Size = New System.Drawing.Size(16, 13)
        Me.LBTXT001.TabIndex = 37
        Me.LBTXT001.Text = "1:"
        Me.LBTXT001.Visible = False
        '
        'TXT002
        '
        Me.TXT002.Location = New System.Drawing.Point(169, 131)
        Me.TXT002.MaxLength = 50
        Me.TXT002.Name = "TXT002"
        Me.TXT002.Size = New System.Drawing.Size(428, 20)
        Me.TXT002.TabIndex = 40
        Me.TXT002.Visible = False
        '
        'LBTXT002
        '
        Me.LBTXT002.AutoSize = True
        Me.LBTXT002.Location = New System.Drawing.Point(148, 134)
        Me.LBTXT002.Name = "LBTXT002"
        Me.LBTXT002.Size = New System.Drawing.Size(16, 13)
        Me.LBTXT002.TabIndex = 39
        Me.LBTXT002.Text = "1:"
        Me.LBTXT002.Visible = False
        '
        'TXT003
        '
        Me.TXT003.Location = New System.Drawing.Point(169, 154)
        Me.TXT003.MaxLength = 50
        Me.TXT003.Name = "TXT003"
        Me.TXT003.Size = New System.Drawing.Size(428, 20)
        Me.TXT003.TabIndex = 42
        Me.TXT003.Visible = False
        '
        'LBTXT003
        '
        Me.LBTXT003.AutoSize = True
        Me.LBTXT003.Location = New System.Drawing.Point(148, 157)
        Me.LBTXT003.Name = "LBTXT003"
        Me.LBTXT003.Size = New System.Drawing.Size(16, 13)
        Me.LBTXT003.TabIndex = 41
        Me.LBTXT003.Text = "1:"
        Me.LBTXT003.Visible = False
        '
        'TXT004
        '
        Me.TXT004.Location = New System.Drawing.Point(169, 177)
        Me.TXT004.MaxLength = 50
        Me.TXT004.Name = "TXT004"
        Me.TXT004.Size = New System.Drawing.Size(428, 20)
        Me.TXT004.TabIndex = 44
        Me.TXT004.Visible = False
        '
        'LBTXT004
        '
        Me.LBTXT004.AutoSize = True
        Me.LBTXT004.Location = New System.Drawing.Point(148, 180)
        Me.LBTXT004.Name = "LBTXT004"
        Me.LBTXT004.Size = New System.Drawing.Size(16, 13)
        Me.LBTXT004.TabIndex = 43
        Me.LBTXT004.Text = "1:"
        Me.LBTXT004.Visible = False
        '
        'TXT005
        '
        Me.TXT005.Location = New System.Drawing.Point(169, 200)
        Me.TXT005.MaxLength = 50
        Me.TXT005.Name = "TXT005"
        Me.TXT005.Size = New System.Drawing.Size(428, 20)
        Me.TXT005.TabIndex = 46
        Me.TXT005.Visible = False
        '
        'LBTXT005
        '
        Me.LBTXT005.AutoSize = True
        Me.LBTXT005.Location = New System.Drawing.Point(148, 203)
        Me.LBTXT005.Name = "LBTXT005"
        Me.LBTXT005.Size = New System.Drawing.Size(16, 13)
        Me.LBTXT005.TabIndex = 45
        Me.LBTXT005.Text = "1:"
        Me.LBTXT005.Visible = False
        '
        'DAT001
        '
        Me.DAT001.Checked = False
        Me.DAT001.Location = New System.Drawing.Point(169, 222)
        Me.DAT001.Name = "DAT001"
        Me.DAT001.ShowCheckBox = True
        Me.DAT001.Size = New System.Drawing.Size(223, 20)
        Me.DAT001.TabIndex = 47
        Me.DAT001.Visible = False
        '
        'LBDAT001
        '
        Me.LBDAT001.AutoSize = True
        Me.LBDAT001.Location = New System.Drawing.Point(148, 227)
        Me.LBDAT001.Name = "LBDAT001"
        Me.LBDAT001.Size = New System.Drawing.Size(16, 13)
        Me.LBDAT001.TabIndex = 48
        Me.LBDAT001.Text = "1:"
        Me.LBDAT001.Visible = False
        '
        'LBDAT002
        '
        Me.LBDAT002.AutoSize = True
        Me.LBDAT002.Location = New System.Drawing.Point(148, 250)
        Me.LBDAT002.Name = "LBDAT002"
        Me.LBDAT002.Size = New System.Drawing.Size(16, 13)
        Me.LBDAT002.TabIndex = 50
        Me.LBDAT002.Text = "1:"
        Me.LBDAT002.Visible = False
        '
        'DAT002
        '
        Me.DAT002.Checked = False
        Me.DAT002.Location = New System.Drawing.Point(169, 245)
        Me.DAT002.Name = "DAT002"
        Me.DAT002.ShowCheckBox = True
        Me.DAT002.Size = New System.Drawing.Size(223, 20)
        Me.DAT002.TabIndex = 49
        Me.DAT002.Visible = False
        '
        'LBDAT003
        '
        Me.LBDAT003.AutoSize = True
        Me.LBDAT003.Location = New System.Drawing.Point(148, 273)
        Me.LBDAT003.Name = "LBDAT003"
        Me.LBDAT003.Size = New System.Drawing.Size(16, 13)
        Me.LBDAT003.TabIndex = 52
        Me.LBDAT003.Text = "1:"
        Me.LBDAT003.Visible = False
        '
        'DAT003
        '
        Me.DAT003.Checked = False
        Me.DAT003.Location = New System.Drawing.Point(169, 268)
        Me.DAT003.Name = "DAT003"
        Me.DAT003.ShowCheckBox = True
        Me.DAT003.Size = New System.Drawing.Size(223, 20)
        Me.DAT003.TabIndex = 51
        Me.DAT003.Visible = False
        '
        'BOL001
        '
        Me.BOL001.AutoSize = True
        Me.BOL001.Location = New System.Drawing.Point(169, 294)
        Me.BOL001.Name = "BOL001"
        Me.BOL001.Size = New System.Drawing.Size(65, 17)
        Me.BOL001.TabIndex = 54
        Me.BOL001.Text = "BOL001"
        Me.BOL001.UseVisualStyleBackColor = True
        Me.BOL001.Visible = False
        '
        'BOL002
        '
        Me.BOL002.AutoSize = True
        Me.BOL002.Location = New System.Drawing.Point(169, 314)
        Me.BOL002.Name = "BOL002"
        Me.BOL002.Size = New System.Drawing.Size(65, 17)
        Me.BOL002.TabIndex = 56
        Me.BOL002.Text = "BOL002"
        Me.BOL002.UseVisualStyleBackColor = True
        Me.BOL002.Visible = False
        '
        'BOL003
        '
        Me.BOL003.AutoSize = True
        Me.BOL003.Location = New System.Drawing.Point(169, 334)
        Me.BOL003.Name = "BOL003"
        Me.BOL003.Size = New System.Drawing.Size(65, 17)
        Me.BOL003.TabIndex = 57
        Me.BOL003.Text = "BOL003"
        Me.BOL003.UseVisualStyleBackColor = True
        Me.BOL003.Visible = False
        '
        'lblSumLabel
        '
        Me.lblSumLabel.AutoSize = True
        Me.lblSumLabel.Location = New System.Drawing.Point(363, 657)
        Me.lblSumLabel.Name = "lblSumLabel"
        Me.lblSumLabel.Size = New System.Drawing.Size(82, 13)
        Me.lblSumLabel.TabIndex = 58
        Me.lblSumLabel.Text = "Συνολικό ποσό:"
        Me.lblSumLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumary
        '
        Me.lblSumary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSumary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSumary.Location = New System.Drawing.Point(451, 653)
        Me.lblSumary.Name = "lblSumary"
        Me.lblSumary.Size = New System.Drawing.Size(146, 20)
        Me.lblSumary.TabIndex = 61
        Me.lblSumary.Text = "...."
        Me.lblSumary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPersistTemplate
        '
        Me.chkPersistTemplate.AutoSize = True
        Me.chkPersistTemplate.Location = New System.Drawing.Point(520, 38)
        Me.chkPersistTemplate.Name = "chkPersistTemplate"
        Me.chkPersistTemplate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistTemplate.TabIndex = 62
        Me.chkPersistTemplate.Text = "Δέσμευση"
        Me.chkPersistTemplate.UseVisualStyleBackColor = True
        '
        'lblCancelled
        '
        Me.lblCancelled.BackColor = System.Drawing.Color.Maroon
        Me.lblCancelled.ForeColor = System.Drawing.Color.White
        Me.lblCancelled.Location = New System.Drawing.Point(10, 652)
        Me.lblCancelled.Name = "lblCancelled"
        Me.lblCancelled.Size = New System.Drawing.Size(180, 23)
        Me.lblCancelled.TabIndex = 63
        Me.lblCancelled.Text = "ΑΚΥΡΩΜΕΝΟ"
        Me.lblCancelled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmReceipt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 684)
        Me.Controls.Add(Me.lblCancelled)
        Me.Controls.Add(Me.chkPersistTemplate)
        Me.Controls.Add(Me.lblSumary)
        Me.Controls.Add(Me.lblSumLabel)
        Me.Controls.Add(Me.BOL003)
        Me.Controls.Add(Me.BOL002)
        Me.Controls.Add(Me.BOL001)
        Me.Controls.Add(Me.LBDAT003)
        Me.Controls.Add(Me.DAT003)
        Me.Controls.Add(Me.LBDAT002)
        Me.Controls.Add(Me.DAT002)
        Me.Controls.Add(Me.LBDAT001)
        Me.Controls.Add(Me.DAT001)
        Me.Controls.Add(Me.TXT005)
        Me.Controls.Add(Me.LBTXT005)
        Me.Controls.Add(Me.TXT004)
        Me.Controls.Add(Me.LBTXT004)
        Me.Controls.Add(Me.TXT003)
        Me.Controls.Add(Me.LBTXT003)
        Me.Controls.Add(Me.TXT002)
        Me.Controls.Add(Me.LBTXT002)
        Me.Controls.Add(Me.TXT001)
        Me.Controls.Add(Me.LBTXT001)
        Me.Controls.Add(Me.grdMoneyFields)
        Me.Controls.Add(Me.cboTemplates)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnMembers)
        Me.Controls.Add(Me.chkPersistDate)
        Me.Controls.Add(Me.lblMember)
        Me.Controls.Add(Me.DateReceipt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblBut)
        Me.KeyPreview = True
        Me.Name = "frmReceipt"
        Me.Text = "frmReceipt"
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMembers As System.Windows.Forms.Button
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents DateReceipt As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblBut As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents grdMoneyFields As System.Windows.Forms.DataGridView
    Friend WithEvents TXT001 As System.Windows.Forms.TextBox
    Friend WithEvents LBTXT001 As System.Windows.Forms.Label
    Friend WithEvents TXT002 As System.Windows.Forms.TextBox
    Friend WithEvents LBTXT002 As System.Windows.Forms.Label
    Friend WithEvents TXT003 As System.Windows.Forms.TextBox
    Friend WithEvents LBTXT003 As System.Windows.Forms.Label
    Friend WithEvents TXT004 As System.Windows.Forms.TextBox
    Friend WithEvents LBTXT004 As System.Windows.Forms.Label
    Friend WithEvents TXT005 As System.Windows.Forms.TextBox
    Friend WithEvents LBTXT005 As System.Windows.Forms.Label
    Friend WithEvents DAT001 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBDAT001 As System.Windows.Forms.Label
    Friend WithEvents LBDAT002 As System.Windows.Forms.Label
    Friend WithEvents DAT002 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBDAT003 As System.Windows.Forms.Label
    Friend WithEvents DAT003 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BOL001 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL002 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL003 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSumLabel As System.Windows.Forms.Label
    Friend WithEvents lblSumary As System.Windows.Forms.Label
    Friend WithEvents chkPersistTemplate As System.Windows.Forms.CheckBox
    Friend WithEvents lblCancelled As System.Windows.Forms.Label
End Class
