<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutcomeAPD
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
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.lblReason = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblAPDReason = New System.Windows.Forms.Label
        Me.DateOutcome = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblCancelled = New System.Windows.Forms.Label
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.lblPayable = New System.Windows.Forms.Label
        Me.pnlAPD = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlOutcome = New System.Windows.Forms.Panel
        Me.lblForecastRest = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.pnlTop.SuspendLayout()
        Me.pnlDisplay.SuspendLayout()
        Me.pnlAPD.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(99, 54)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(306, 21)
        Me.cboBudgetCodes.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Κεφ. προϋπ/μού:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Αιτιολογία:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Δικαιούχος:"
        '
        'lblSupplier
        '
        Me.lblSupplier.ForeColor = System.Drawing.Color.Black
        Me.lblSupplier.Location = New System.Drawing.Point(99, 28)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(641, 50)
        Me.lblSupplier.TabIndex = 18
        Me.lblSupplier.Text = "..."
        '
        'lblReason
        '
        Me.lblReason.ForeColor = System.Drawing.Color.Black
        Me.lblReason.Location = New System.Drawing.Point(99, 103)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(641, 21)
        Me.lblReason.TabIndex = 21
        Me.lblReason.Text = "..."
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Αιτιολογία:"
        '
        'lblAPDReason
        '
        Me.lblAPDReason.ForeColor = System.Drawing.Color.Black
        Me.lblAPDReason.Location = New System.Drawing.Point(99, 79)
        Me.lblAPDReason.Name = "lblAPDReason"
        Me.lblAPDReason.Size = New System.Drawing.Size(641, 41)
        Me.lblAPDReason.TabIndex = 23
        Me.lblAPDReason.Text = "..."
        '
        'DateOutcome
        '
        Me.DateOutcome.Location = New System.Drawing.Point(99, 29)
        Me.DateOutcome.Name = "DateOutcome"
        Me.DateOutcome.Size = New System.Drawing.Size(223, 20)
        Me.DateOutcome.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Ημερομηνία:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(328, 31)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 29
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblCancelled)
        Me.pnlTop.Controls.Add(Me.pnlDisplay)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.pnlTop.Size = New System.Drawing.Size(864, 53)
        Me.pnlTop.TabIndex = 52
        '
        'lblCancelled
        '
        Me.lblCancelled.BackColor = System.Drawing.Color.Maroon
        Me.lblCancelled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCancelled.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCancelled.ForeColor = System.Drawing.Color.White
        Me.lblCancelled.Location = New System.Drawing.Point(222, 0)
        Me.lblCancelled.Name = "lblCancelled"
        Me.lblCancelled.Size = New System.Drawing.Size(642, 51)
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
        Me.pnlDisplay.Size = New System.Drawing.Size(222, 51)
        Me.pnlDisplay.TabIndex = 0
        '
        'lblPayable
        '
        Me.lblPayable.BackColor = System.Drawing.Color.Ivory
        Me.lblPayable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblPayable.Location = New System.Drawing.Point(0, 0)
        Me.lblPayable.Name = "lblPayable"
        Me.lblPayable.Size = New System.Drawing.Size(222, 51)
        Me.lblPayable.TabIndex = 1
        Me.lblPayable.Text = "..."
        Me.lblPayable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAPD
        '
        Me.pnlAPD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlAPD.Controls.Add(Me.Label15)
        Me.pnlAPD.Controls.Add(Me.lblSupplier)
        Me.pnlAPD.Controls.Add(Me.Label5)
        Me.pnlAPD.Controls.Add(Me.Label6)
        Me.pnlAPD.Controls.Add(Me.lblAPDReason)
        Me.pnlAPD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAPD.Location = New System.Drawing.Point(0, 53)
        Me.pnlAPD.Name = "pnlAPD"
        Me.pnlAPD.Size = New System.Drawing.Size(864, 127)
        Me.pnlAPD.TabIndex = 53
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(864, 23)
        Me.Label15.TabIndex = 105
        Me.Label15.Text = "Στοιχεία απόδειξης δαπάνης"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOutcome
        '
        Me.pnlOutcome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlOutcome.Controls.Add(Me.cboChild)
        Me.pnlOutcome.Controls.Add(Me.lblForecastRest)
        Me.pnlOutcome.Controls.Add(Me.Label8)
        Me.pnlOutcome.Controls.Add(Me.DateOutcome)
        Me.pnlOutcome.Controls.Add(Me.cboBudgetCodes)
        Me.pnlOutcome.Controls.Add(Me.chkPersistDate)
        Me.pnlOutcome.Controls.Add(Me.Label1)
        Me.pnlOutcome.Controls.Add(Me.Label9)
        Me.pnlOutcome.Controls.Add(Me.Label4)
        Me.pnlOutcome.Controls.Add(Me.lblReason)
        Me.pnlOutcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOutcome.Location = New System.Drawing.Point(0, 180)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(864, 174)
        Me.pnlOutcome.TabIndex = 54
        '
        'lblForecastRest
        '
        Me.lblForecastRest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblForecastRest.BackColor = System.Drawing.Color.Transparent
        Me.lblForecastRest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblForecastRest.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblForecastRest.Location = New System.Drawing.Point(99, 78)
        Me.lblForecastRest.Name = "lblForecastRest"
        Me.lblForecastRest.Size = New System.Drawing.Size(753, 20)
        Me.lblForecastRest.TabIndex = 113
        Me.lblForecastRest.Text = "..."
        Me.lblForecastRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Gainsboro
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(864, 23)
        Me.Label8.TabIndex = 106
        Me.Label8.Text = "Στοιχεία εντάλματος πληρωμής"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(411, 54)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(441, 21)
        Me.cboChild.TabIndex = 121
        '
        'frmOutcomeAPD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(864, 354)
        Me.Controls.Add(Me.pnlOutcome)
        Me.Controls.Add(Me.pnlAPD)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmOutcomeAPD"
        Me.Text = "frmOutcomeAPD"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlDisplay.ResumeLayout(False)
        Me.pnlAPD.ResumeLayout(False)
        Me.pnlAPD.PerformLayout()
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAPDReason As System.Windows.Forms.Label
    Friend WithEvents DateOutcome As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblCancelled As System.Windows.Forms.Label
    Friend WithEvents pnlDisplay As System.Windows.Forms.Panel
    Friend WithEvents lblPayable As System.Windows.Forms.Label
    Friend WithEvents pnlAPD As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pnlOutcome As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblForecastRest As System.Windows.Forms.Label
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
End Class
