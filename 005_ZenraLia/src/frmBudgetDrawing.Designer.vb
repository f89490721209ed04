<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetDrawing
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
        Me.components = New System.ComponentModel.Container
        Me.tbDrawing = New System.Windows.Forms.TabControl
        Me.tbCodes = New System.Windows.Forms.TabPage
        Me.lstCodes = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlEdit = New System.Windows.Forms.Panel
        Me.cboCumulateTo = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkCumulator = New System.Windows.Forms.CheckBox
        Me.rdoOutcome = New System.Windows.Forms.RadioButton
        Me.rdoIncome = New System.Windows.Forms.RadioButton
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBudgetCode = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbTypes = New System.Windows.Forms.TabPage
        Me.lstUnbinded = New System.Windows.Forms.ListView
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnUnbind = New System.Windows.Forms.Button
        Me.btnBind = New System.Windows.Forms.Button
        Me.trvCodes = New System.Windows.Forms.TreeView
        Me.pnlTypesTop = New System.Windows.Forms.Panel
        Me.rdoOutcomeTypes = New System.Windows.Forms.RadioButton
        Me.rdoIncomeTypes = New System.Windows.Forms.RadioButton
        Me.tbDrawing.SuspendLayout()
        Me.tbCodes.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.tbTypes.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlTypesTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbDrawing
        '
        Me.tbDrawing.Controls.Add(Me.tbCodes)
        Me.tbDrawing.Controls.Add(Me.tbTypes)
        Me.tbDrawing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbDrawing.Location = New System.Drawing.Point(0, 0)
        Me.tbDrawing.Name = "tbDrawing"
        Me.tbDrawing.SelectedIndex = 0
        Me.tbDrawing.Size = New System.Drawing.Size(744, 481)
        Me.tbDrawing.TabIndex = 0
        '
        'tbCodes
        '
        Me.tbCodes.Controls.Add(Me.lstCodes)
        Me.tbCodes.Controls.Add(Me.pnlEdit)
        Me.tbCodes.Location = New System.Drawing.Point(4, 22)
        Me.tbCodes.Name = "tbCodes"
        Me.tbCodes.Size = New System.Drawing.Size(736, 455)
        Me.tbCodes.TabIndex = 0
        Me.tbCodes.Text = "Κωδικοί προϋπολογισμού"
        Me.tbCodes.UseVisualStyleBackColor = True
        '
        'lstCodes
        '
        Me.lstCodes.ContextMenuStrip = Me.MNU
        Me.lstCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCodes.FullRowSelect = True
        Me.lstCodes.GridLines = True
        Me.lstCodes.HideSelection = False
        Me.lstCodes.Location = New System.Drawing.Point(0, 0)
        Me.lstCodes.Name = "lstCodes"
        Me.lstCodes.Size = New System.Drawing.Size(736, 355)
        Me.lstCodes.TabIndex = 0
        Me.lstCodes.UseCompatibleStateImageBehavior = False
        Me.lstCodes.View = System.Windows.Forms.View.Details
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.ToolStripSeparator1, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(301, 54)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(300, 22)
        Me.mnuCopy.Text = "Αντιγραφή για επικόλληση σε προϋπολογισμό"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(297, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(300, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'pnlEdit
        '
        Me.pnlEdit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlEdit.Controls.Add(Me.cboCumulateTo)
        Me.pnlEdit.Controls.Add(Me.Label3)
        Me.pnlEdit.Controls.Add(Me.chkCumulator)
        Me.pnlEdit.Controls.Add(Me.rdoOutcome)
        Me.pnlEdit.Controls.Add(Me.rdoIncome)
        Me.pnlEdit.Controls.Add(Me.txtTitle)
        Me.pnlEdit.Controls.Add(Me.Label2)
        Me.pnlEdit.Controls.Add(Me.txtBudgetCode)
        Me.pnlEdit.Controls.Add(Me.Label1)
        Me.pnlEdit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEdit.Location = New System.Drawing.Point(0, 355)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(736, 100)
        Me.pnlEdit.TabIndex = 1
        '
        'cboCumulateTo
        '
        Me.cboCumulateTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCumulateTo.FormattingEnabled = True
        Me.cboCumulateTo.Location = New System.Drawing.Point(410, 66)
        Me.cboCumulateTo.Name = "cboCumulateTo"
        Me.cboCumulateTo.Size = New System.Drawing.Size(310, 21)
        Me.cboCumulateTo.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(300, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Ανήκει στην ομάδα:"
        '
        'chkCumulator
        '
        Me.chkCumulator.AutoSize = True
        Me.chkCumulator.Location = New System.Drawing.Point(180, 68)
        Me.chkCumulator.Name = "chkCumulator"
        Me.chkCumulator.Size = New System.Drawing.Size(93, 17)
        Me.chkCumulator.TabIndex = 6
        Me.chkCumulator.Text = "Ομαδοποιητής"
        Me.chkCumulator.UseVisualStyleBackColor = True
        '
        'rdoOutcome
        '
        Me.rdoOutcome.AutoSize = True
        Me.rdoOutcome.Location = New System.Drawing.Point(100, 68)
        Me.rdoOutcome.Name = "rdoOutcome"
        Me.rdoOutcome.Size = New System.Drawing.Size(62, 17)
        Me.rdoOutcome.TabIndex = 5
        Me.rdoOutcome.Text = "Δαπάνη"
        Me.rdoOutcome.UseVisualStyleBackColor = True
        '
        'rdoIncome
        '
        Me.rdoIncome.AutoSize = True
        Me.rdoIncome.Checked = True
        Me.rdoIncome.Location = New System.Drawing.Point(20, 68)
        Me.rdoIncome.Name = "rdoIncome"
        Me.rdoIncome.Size = New System.Drawing.Size(57, 17)
        Me.rdoIncome.TabIndex = 4
        Me.rdoIncome.TabStop = True
        Me.rdoIncome.Text = "Έσοδο"
        Me.rdoIncome.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(80, 38)
        Me.txtTitle.MaxLength = 200
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(640, 20)
        Me.txtTitle.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Περιγραφή:"
        '
        'txtBudgetCode
        '
        Me.txtBudgetCode.Location = New System.Drawing.Point(80, 12)
        Me.txtBudgetCode.MaxLength = 20
        Me.txtBudgetCode.Name = "txtBudgetCode"
        Me.txtBudgetCode.Size = New System.Drawing.Size(150, 20)
        Me.txtBudgetCode.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Κωδικός:"
        '
        'tbTypes
        '
        Me.tbTypes.Controls.Add(Me.lstUnbinded)
        Me.tbTypes.Controls.Add(Me.pnlButtons)
        Me.tbTypes.Controls.Add(Me.trvCodes)
        Me.tbTypes.Controls.Add(Me.pnlTypesTop)
        Me.tbTypes.Location = New System.Drawing.Point(4, 22)
        Me.tbTypes.Name = "tbTypes"
        Me.tbTypes.Size = New System.Drawing.Size(736, 455)
        Me.tbTypes.TabIndex = 1
        Me.tbTypes.Text = "Αιτιολογίες ανά κωδικό"
        Me.tbTypes.UseVisualStyleBackColor = True
        '
        'lstUnbinded
        '
        Me.lstUnbinded.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUnbinded.FullRowSelect = True
        Me.lstUnbinded.GridLines = True
        Me.lstUnbinded.HideSelection = False
        Me.lstUnbinded.Location = New System.Drawing.Point(444, 30)
        Me.lstUnbinded.Name = "lstUnbinded"
        Me.lstUnbinded.Size = New System.Drawing.Size(292, 425)
        Me.lstUnbinded.TabIndex = 3
        Me.lstUnbinded.UseCompatibleStateImageBehavior = False
        Me.lstUnbinded.View = System.Windows.Forms.View.Details
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnUnbind)
        Me.pnlButtons.Controls.Add(Me.btnBind)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlButtons.Location = New System.Drawing.Point(400, 30)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(44, 425)
        Me.pnlButtons.TabIndex = 2
        '
        'btnUnbind
        '
        Me.btnUnbind.Location = New System.Drawing.Point(6, 150)
        Me.btnUnbind.Name = "btnUnbind"
        Me.btnUnbind.Size = New System.Drawing.Size(32, 23)
        Me.btnUnbind.TabIndex = 1
        Me.btnUnbind.Text = ">"
        Me.btnUnbind.UseVisualStyleBackColor = True
        '
        'btnBind
        '
        Me.btnBind.Location = New System.Drawing.Point(6, 110)
        Me.btnBind.Name = "btnBind"
        Me.btnBind.Size = New System.Drawing.Size(32, 23)
        Me.btnBind.TabIndex = 0
        Me.btnBind.Text = "<"
        Me.btnBind.UseVisualStyleBackColor = True
        '
        'trvCodes
        '
        Me.trvCodes.Dock = System.Windows.Forms.DockStyle.Left
        Me.trvCodes.HideSelection = False
        Me.trvCodes.Location = New System.Drawing.Point(0, 30)
        Me.trvCodes.Name = "trvCodes"
        Me.trvCodes.Size = New System.Drawing.Size(400, 425)
        Me.trvCodes.TabIndex = 1
        '
        'pnlTypesTop
        '
        Me.pnlTypesTop.Controls.Add(Me.rdoOutcomeTypes)
        Me.pnlTypesTop.Controls.Add(Me.rdoIncomeTypes)
        Me.pnlTypesTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTypesTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTypesTop.Name = "pnlTypesTop"
        Me.pnlTypesTop.Size = New System.Drawing.Size(736, 30)
        Me.pnlTypesTop.TabIndex = 0
        '
        'rdoOutcomeTypes
        '
        Me.rdoOutcomeTypes.AutoSize = True
        Me.rdoOutcomeTypes.Location = New System.Drawing.Point(160, 7)
        Me.rdoOutcomeTypes.Name = "rdoOutcomeTypes"
        Me.rdoOutcomeTypes.Size = New System.Drawing.Size(121, 17)
        Me.rdoOutcomeTypes.TabIndex = 1
        Me.rdoOutcomeTypes.Text = "Αιτιολογίες δαπανών"
        Me.rdoOutcomeTypes.UseVisualStyleBackColor = True
        '
        'rdoIncomeTypes
        '
        Me.rdoIncomeTypes.AutoSize = True
        Me.rdoIncomeTypes.Checked = True
        Me.rdoIncomeTypes.Location = New System.Drawing.Point(10, 7)
        Me.rdoIncomeTypes.Name = "rdoIncomeTypes"
        Me.rdoIncomeTypes.Size = New System.Drawing.Size(117, 17)
        Me.rdoIncomeTypes.TabIndex = 0
        Me.rdoIncomeTypes.TabStop = True
        Me.rdoIncomeTypes.Text = "Αιτιολογίες εσόδων"
        Me.rdoIncomeTypes.UseVisualStyleBackColor = True
        '
        'frmBudgetDrawing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 481)
        Me.Controls.Add(Me.tbDrawing)
        Me.KeyPreview = True
        Me.Name = "frmBudgetDrawing"
        Me.Text = "frmBudgetDrawing"
        Me.tbDrawing.ResumeLayout(False)
        Me.tbCodes.ResumeLayout(False)
        Me.MNU.ResumeLayout(False)
        Me.pnlEdit.ResumeLayout(False)
        Me.pnlEdit.PerformLayout()
        Me.tbTypes.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlTypesTop.ResumeLayout(False)
        Me.pnlTypesTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbDrawing As System.Windows.Forms.TabControl
    Friend WithEvents tbCodes As System.Windows.Forms.TabPage
    Friend WithEvents lstCodes As System.Windows.Forms.ListView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlEdit As System.Windows.Forms.Panel
    Friend WithEvents cboCumulateTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkCumulator As System.Windows.Forms.CheckBox
    Friend WithEvents rdoOutcome As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIncome As System.Windows.Forms.RadioButton
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBudgetCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbTypes As System.Windows.Forms.TabPage
    Friend WithEvents lstUnbinded As System.Windows.Forms.ListView
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnUnbind As System.Windows.Forms.Button
    Friend WithEvents btnBind As System.Windows.Forms.Button
    Friend WithEvents trvCodes As System.Windows.Forms.TreeView
    Friend WithEvents pnlTypesTop As System.Windows.Forms.Panel
    Friend WithEvents rdoOutcomeTypes As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIncomeTypes As System.Windows.Forms.RadioButton
End Class
