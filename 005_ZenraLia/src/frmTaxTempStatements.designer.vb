<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaxTempStatements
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
        Me.components = New System.ComponentModel.Container()
        Me.tbStatements = New System.Windows.Forms.TabControl()
        Me.tbTaxes = New System.Windows.Forms.TabPage()
        Me.grdCategories = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlTopRight = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtAccLicType = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtAccName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAccAddress = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAccAFM = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAccDOY = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAccLicense = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlTopLeft = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.cboBiMonths = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.DateStatement = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtObjective = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnCreateStatement = New System.Windows.Forms.Button()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.tbHistory = New System.Windows.Forms.TabPage()
        Me.grdHistory = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbStatements.SuspendLayout
        Me.tbTaxes.SuspendLayout
        CType(Me.grdCategories,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlTop.SuspendLayout
        Me.pnlTopRight.SuspendLayout
        Me.pnlTopLeft.SuspendLayout
        Me.tbHistory.SuspendLayout
        CType(Me.grdHistory,System.ComponentModel.ISupportInitialize).BeginInit
        Me.MNU.SuspendLayout
        Me.SuspendLayout
        '
        'tbStatements
        '
        Me.tbStatements.Controls.Add(Me.tbTaxes)
        Me.tbStatements.Controls.Add(Me.tbHistory)
        Me.tbStatements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbStatements.Location = New System.Drawing.Point(0, 0)
        Me.tbStatements.Name = "tbStatements"
        Me.tbStatements.SelectedIndex = 0
        Me.tbStatements.Size = New System.Drawing.Size(934, 614)
        Me.tbStatements.TabIndex = 24
        '
        'tbTaxes
        '
        Me.tbTaxes.Controls.Add(Me.grdCategories)
        Me.tbTaxes.Controls.Add(Me.pnlTop)
        Me.tbTaxes.Location = New System.Drawing.Point(4, 22)
        Me.tbTaxes.Name = "tbTaxes"
        Me.tbTaxes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTaxes.Size = New System.Drawing.Size(926, 588)
        Me.tbTaxes.TabIndex = 0
        Me.tbTaxes.Text = "Φόρος και τέλη προς απόδοση"
        Me.tbTaxes.UseVisualStyleBackColor = true
        '
        'grdCategories
        '
        Me.grdCategories.AllowUserToAddRows = false
        Me.grdCategories.AllowUserToDeleteRows = false
        Me.grdCategories.BackgroundColor = System.Drawing.Color.White
        Me.grdCategories.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCategories.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCategories.Location = New System.Drawing.Point(3, 247)
        Me.grdCategories.MultiSelect = false
        Me.grdCategories.Name = "grdCategories"
        Me.grdCategories.Size = New System.Drawing.Size(920, 338)
        Me.grdCategories.TabIndex = 22
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.pnlTopRight)
        Me.pnlTop.Controls.Add(Me.pnlTopLeft)
        Me.pnlTop.Controls.Add(Me.btnCreateStatement)
        Me.pnlTop.Controls.Add(Me.lblHint)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(920, 244)
        Me.pnlTop.TabIndex = 24
        '
        'pnlTopRight
        '
        Me.pnlTopRight.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTopRight.Controls.Add(Me.Label13)
        Me.pnlTopRight.Controls.Add(Me.txtAccLicType)
        Me.pnlTopRight.Controls.Add(Me.Label11)
        Me.pnlTopRight.Controls.Add(Me.txtAccName)
        Me.pnlTopRight.Controls.Add(Me.Label10)
        Me.pnlTopRight.Controls.Add(Me.txtAccAddress)
        Me.pnlTopRight.Controls.Add(Me.Label9)
        Me.pnlTopRight.Controls.Add(Me.txtAccAFM)
        Me.pnlTopRight.Controls.Add(Me.Label8)
        Me.pnlTopRight.Controls.Add(Me.txtAccDOY)
        Me.pnlTopRight.Controls.Add(Me.Label7)
        Me.pnlTopRight.Controls.Add(Me.txtAccLicense)
        Me.pnlTopRight.Controls.Add(Me.Label6)
        Me.pnlTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopRight.Location = New System.Drawing.Point(464, 0)
        Me.pnlTopRight.Name = "pnlTopRight"
        Me.pnlTopRight.Size = New System.Drawing.Size(456, 181)
        Me.pnlTopRight.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gainsboro
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(456, 23)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Στοιχεία λογιστή"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAccLicType
        '
        Me.txtAccLicType.Location = New System.Drawing.Point(103, 124)
        Me.txtAccLicType.MaxLength = 50
        Me.txtAccLicType.Name = "txtAccLicType"
        Me.txtAccLicType.Size = New System.Drawing.Size(345, 20)
        Me.txtAccLicType.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(16, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Κατηγ. αδείας:"
        '
        'txtAccName
        '
        Me.txtAccName.Location = New System.Drawing.Point(103, 32)
        Me.txtAccName.MaxLength = 50
        Me.txtAccName.Name = "txtAccName"
        Me.txtAccName.Size = New System.Drawing.Size(345, 20)
        Me.txtAccName.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(217, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Α.Μ. αδείας:"
        '
        'txtAccAddress
        '
        Me.txtAccAddress.Location = New System.Drawing.Point(103, 55)
        Me.txtAccAddress.MaxLength = 50
        Me.txtAccAddress.Name = "txtAccAddress"
        Me.txtAccAddress.Size = New System.Drawing.Size(345, 20)
        Me.txtAccAddress.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(57, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Δ.Ο.Υ.:"
        '
        'txtAccAFM
        '
        Me.txtAccAFM.Location = New System.Drawing.Point(103, 78)
        Me.txtAccAFM.MaxLength = 9
        Me.txtAccAFM.Name = "txtAccAFM"
        Me.txtAccAFM.Size = New System.Drawing.Size(107, 20)
        Me.txtAccAFM.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(57, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Α.Φ.Μ."
        '
        'txtAccDOY
        '
        Me.txtAccDOY.Location = New System.Drawing.Point(103, 101)
        Me.txtAccDOY.MaxLength = 50
        Me.txtAccDOY.Name = "txtAccDOY"
        Me.txtAccDOY.Size = New System.Drawing.Size(345, 20)
        Me.txtAccDOY.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(35, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Διεύθυνση:"
        '
        'txtAccLicense
        '
        Me.txtAccLicense.Location = New System.Drawing.Point(291, 78)
        Me.txtAccLicense.MaxLength = 30
        Me.txtAccLicense.Name = "txtAccLicense"
        Me.txtAccLicense.Size = New System.Drawing.Size(157, 20)
        Me.txtAccLicense.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(6, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Ονοματεπώνυμο:"
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTopLeft.Controls.Add(Me.btnClear)
        Me.pnlTopLeft.Controls.Add(Me.cboBiMonths)
        Me.pnlTopLeft.Controls.Add(Me.Label5)
        Me.pnlTopLeft.Controls.Add(Me.btnCalculate)
        Me.pnlTopLeft.Controls.Add(Me.DateStatement)
        Me.pnlTopLeft.Controls.Add(Me.Label4)
        Me.pnlTopLeft.Controls.Add(Me.txtObjective)
        Me.pnlTopLeft.Controls.Add(Me.Label3)
        Me.pnlTopLeft.Controls.Add(Me.DateTo)
        Me.pnlTopLeft.Controls.Add(Me.DateFrom)
        Me.pnlTopLeft.Controls.Add(Me.Label2)
        Me.pnlTopLeft.Controls.Add(Me.Label1)
        Me.pnlTopLeft.Controls.Add(Me.Label12)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.pnlTopLeft.Size = New System.Drawing.Size(464, 181)
        Me.pnlTopLeft.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(109, 124)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(167, 40)
        Me.btnClear.TabIndex = 43
        Me.btnClear.Text = "Καθάρισμα όλων"
        Me.btnClear.UseVisualStyleBackColor = true
        '
        'cboBiMonths
        '
        Me.cboBiMonths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBiMonths.FormattingEnabled = true
        Me.cboBiMonths.Location = New System.Drawing.Point(109, 32)
        Me.cboBiMonths.Name = "cboBiMonths"
        Me.cboBiMonths.Size = New System.Drawing.Size(345, 21)
        Me.cboBiMonths.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(62, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Δίμηνο:"
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(287, 124)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(167, 40)
        Me.btnCalculate.TabIndex = 5
        Me.btnCalculate.Text = "Υπολογισμός"
        Me.btnCalculate.UseVisualStyleBackColor = true
        '
        'DateStatement
        '
        Me.DateStatement.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateStatement.Location = New System.Drawing.Point(109, 101)
        Me.DateStatement.Name = "DateStatement"
        Me.DateStatement.ShowCheckBox = true
        Me.DateStatement.Size = New System.Drawing.Size(134, 20)
        Me.DateStatement.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(12, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Ημ/νία υποβολής:"
        '
        'txtObjective
        '
        Me.txtObjective.Location = New System.Drawing.Point(109, 78)
        Me.txtObjective.MaxLength = 50
        Me.txtObjective.Name = "txtObjective"
        Me.txtObjective.Size = New System.Drawing.Size(345, 20)
        Me.txtObjective.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(36, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Αντικείμενο:"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(320, 55)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = true
        Me.DateTo.Size = New System.Drawing.Size(134, 20)
        Me.DateTo.TabIndex = 2
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(109, 55)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = true
        Me.DateFrom.Size = New System.Drawing.Size(134, 20)
        Me.DateFrom.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(284, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "έως:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(28, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Περίοδος από:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(463, 23)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Στοιχεία προσωρινής δήλωσης"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCreateStatement
        '
        Me.btnCreateStatement.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCreateStatement.Location = New System.Drawing.Point(0, 181)
        Me.btnCreateStatement.Name = "btnCreateStatement"
        Me.btnCreateStatement.Size = New System.Drawing.Size(920, 40)
        Me.btnCreateStatement.TabIndex = 2
        Me.btnCreateStatement.Text = "Έκδοση νέας προσωρινής δήλωσης"
        Me.btnCreateStatement.UseVisualStyleBackColor = true
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHint.Location = New System.Drawing.Point(0, 221)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(920, 23)
        Me.lblHint.TabIndex = 1
        Me.lblHint.Text = "...."
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbHistory
        '
        Me.tbHistory.Controls.Add(Me.grdHistory)
        Me.tbHistory.Location = New System.Drawing.Point(4, 22)
        Me.tbHistory.Name = "tbHistory"
        Me.tbHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.tbHistory.Size = New System.Drawing.Size(926, 588)
        Me.tbHistory.TabIndex = 1
        Me.tbHistory.Text = "Ιστορικό προσωρινών δηλώσεων"
        Me.tbHistory.UseVisualStyleBackColor = true
        '
        'grdHistory
        '
        Me.grdHistory.AllowUserToAddRows = false
        Me.grdHistory.AllowUserToDeleteRows = false
        Me.grdHistory.BackgroundColor = System.Drawing.Color.White
        Me.grdHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHistory.ContextMenuStrip = Me.MNU
        Me.grdHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHistory.Location = New System.Drawing.Point(3, 3)
        Me.grdHistory.MultiSelect = false
        Me.grdHistory.Name = "grdHistory"
        Me.grdHistory.Size = New System.Drawing.Size(920, 582)
        Me.grdHistory.TabIndex = 7
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuView, Me.ToolStripSeparator1, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(153, 98)
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(152, 22)
        Me.mnuView.Text = "Επισκόπηση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(152, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(152, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'frmTaxTempStatements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(934, 614)
        Me.Controls.Add(Me.tbStatements)
        Me.Name = "frmTaxTempStatements"
        Me.Text = "frmTaxTempStatements"
        Me.tbStatements.ResumeLayout(false)
        Me.tbTaxes.ResumeLayout(false)
        CType(Me.grdCategories,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlTop.ResumeLayout(false)
        Me.pnlTopRight.ResumeLayout(false)
        Me.pnlTopRight.PerformLayout
        Me.pnlTopLeft.ResumeLayout(false)
        Me.pnlTopLeft.PerformLayout
        Me.tbHistory.ResumeLayout(false)
        CType(Me.grdHistory,System.ComponentModel.ISupportInitialize).EndInit
        Me.MNU.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents tbStatements As System.Windows.Forms.TabControl
    Friend WithEvents tbTaxes As System.Windows.Forms.TabPage
    Friend WithEvents tbHistory As System.Windows.Forms.TabPage
    Friend WithEvents grdCategories As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlTopRight As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtAccLicType As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtAccName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAccAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAccAFM As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAccDOY As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAccLicense As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlTopLeft As System.Windows.Forms.Panel
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents DateStatement As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtObjective As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnCreateStatement As System.Windows.Forms.Button
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents grdHistory As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboBiMonths As System.Windows.Forms.ComboBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
