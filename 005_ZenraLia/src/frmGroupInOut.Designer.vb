<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupInOut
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
        Me.tbBindings = New System.Windows.Forms.TabControl()
        Me.tbIncome = New System.Windows.Forms.TabPage()
        Me.SPL1 = New System.Windows.Forms.Splitter()
        Me.pnlIncomeRight = New System.Windows.Forms.Panel()
        Me.trIncomeLabels = New System.Windows.Forms.TreeView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlIncomeLeft = New System.Windows.Forms.Panel()
        Me.lstIncomeCodes = New System.Windows.Forms.ListView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbOutcome = New System.Windows.Forms.TabPage()
        Me.SPL2 = New System.Windows.Forms.Splitter()
        Me.pnlOutcomeRight = New System.Windows.Forms.Panel()
        Me.trOutcomeLabels = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlOutcomesLeft = New System.Windows.Forms.Panel()
        Me.lstOutcomeCodes = New System.Windows.Forms.ListView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbBindings.SuspendLayout()
        Me.tbIncome.SuspendLayout()
        Me.pnlIncomeRight.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.pnlIncomeLeft.SuspendLayout()
        Me.tbOutcome.SuspendLayout()
        Me.pnlOutcomeRight.SuspendLayout()
        Me.pnlOutcomesLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbBindings
        '
        Me.tbBindings.Controls.Add(Me.tbIncome)
        Me.tbBindings.Controls.Add(Me.tbOutcome)
        Me.tbBindings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbBindings.Location = New System.Drawing.Point(0, 0)
        Me.tbBindings.Name = "tbBindings"
        Me.tbBindings.SelectedIndex = 0
        Me.tbBindings.Size = New System.Drawing.Size(834, 514)
        Me.tbBindings.TabIndex = 17
        '
        'tbIncome
        '
        Me.tbIncome.BackColor = System.Drawing.Color.Gainsboro
        Me.tbIncome.Controls.Add(Me.SPL1)
        Me.tbIncome.Controls.Add(Me.pnlIncomeRight)
        Me.tbIncome.Controls.Add(Me.pnlIncomeLeft)
        Me.tbIncome.Location = New System.Drawing.Point(4, 22)
        Me.tbIncome.Name = "tbIncome"
        Me.tbIncome.Padding = New System.Windows.Forms.Padding(3)
        Me.tbIncome.Size = New System.Drawing.Size(826, 488)
        Me.tbIncome.TabIndex = 0
        Me.tbIncome.Text = "Έσοδα"
        Me.tbIncome.UseVisualStyleBackColor = True
        '
        'SPL1
        '
        Me.SPL1.Location = New System.Drawing.Point(418, 3)
        Me.SPL1.Name = "SPL1"
        Me.SPL1.Size = New System.Drawing.Size(3, 482)
        Me.SPL1.TabIndex = 11
        Me.SPL1.TabStop = False
        '
        'pnlIncomeRight
        '
        Me.pnlIncomeRight.BackColor = System.Drawing.Color.White
        Me.pnlIncomeRight.Controls.Add(Me.trIncomeLabels)
        Me.pnlIncomeRight.Controls.Add(Me.Label3)
        Me.pnlIncomeRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIncomeRight.Location = New System.Drawing.Point(418, 3)
        Me.pnlIncomeRight.Name = "pnlIncomeRight"
        Me.pnlIncomeRight.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlIncomeRight.Size = New System.Drawing.Size(405, 482)
        Me.pnlIncomeRight.TabIndex = 10
        '
        'trIncomeLabels
        '
        Me.trIncomeLabels.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trIncomeLabels.ContextMenuStrip = Me.MNU
        Me.trIncomeLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trIncomeLabels.Location = New System.Drawing.Point(2, 25)
        Me.trIncomeLabels.Name = "trIncomeLabels"
        Me.trIncomeLabels.Size = New System.Drawing.Size(401, 455)
        Me.trIncomeLabels.TabIndex = 6
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuPaste, Me.mnuDelete, Me.ToolStripSeparator1, Me.mnuEdit})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(141, 98)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(140, 22)
        Me.mnuCopy.Text = "Αντιγραφή"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(140, 22)
        Me.mnuPaste.Text = "Επικόλληση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(140, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(137, 6)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(140, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(401, 23)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Ετικέτες ομαδοποίησης εσόδων"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlIncomeLeft
        '
        Me.pnlIncomeLeft.BackColor = System.Drawing.Color.White
        Me.pnlIncomeLeft.Controls.Add(Me.lstIncomeCodes)
        Me.pnlIncomeLeft.Controls.Add(Me.Label2)
        Me.pnlIncomeLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlIncomeLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlIncomeLeft.Name = "pnlIncomeLeft"
        Me.pnlIncomeLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlIncomeLeft.Size = New System.Drawing.Size(415, 482)
        Me.pnlIncomeLeft.TabIndex = 9
        '
        'lstIncomeCodes
        '
        Me.lstIncomeCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstIncomeCodes.ContextMenuStrip = Me.MNU
        Me.lstIncomeCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIncomeCodes.Location = New System.Drawing.Point(2, 25)
        Me.lstIncomeCodes.Name = "lstIncomeCodes"
        Me.lstIncomeCodes.Size = New System.Drawing.Size(411, 455)
        Me.lstIncomeCodes.TabIndex = 8
        Me.lstIncomeCodes.UseCompatibleStateImageBehavior = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(411, 23)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Κωδικοί εσόδων"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbOutcome
        '
        Me.tbOutcome.BackColor = System.Drawing.Color.Gainsboro
        Me.tbOutcome.Controls.Add(Me.SPL2)
        Me.tbOutcome.Controls.Add(Me.pnlOutcomeRight)
        Me.tbOutcome.Controls.Add(Me.pnlOutcomesLeft)
        Me.tbOutcome.Location = New System.Drawing.Point(4, 22)
        Me.tbOutcome.Name = "tbOutcome"
        Me.tbOutcome.Padding = New System.Windows.Forms.Padding(3)
        Me.tbOutcome.Size = New System.Drawing.Size(776, 488)
        Me.tbOutcome.TabIndex = 1
        Me.tbOutcome.Text = "Έξοδα"
        Me.tbOutcome.UseVisualStyleBackColor = True
        '
        'SPL2
        '
        Me.SPL2.Location = New System.Drawing.Point(346, 3)
        Me.SPL2.Name = "SPL2"
        Me.SPL2.Size = New System.Drawing.Size(3, 482)
        Me.SPL2.TabIndex = 10
        Me.SPL2.TabStop = False
        '
        'pnlOutcomeRight
        '
        Me.pnlOutcomeRight.BackColor = System.Drawing.Color.White
        Me.pnlOutcomeRight.Controls.Add(Me.trOutcomeLabels)
        Me.pnlOutcomeRight.Controls.Add(Me.Label1)
        Me.pnlOutcomeRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOutcomeRight.Location = New System.Drawing.Point(346, 3)
        Me.pnlOutcomeRight.Name = "pnlOutcomeRight"
        Me.pnlOutcomeRight.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOutcomeRight.Size = New System.Drawing.Size(427, 482)
        Me.pnlOutcomeRight.TabIndex = 9
        '
        'trOutcomeLabels
        '
        Me.trOutcomeLabels.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trOutcomeLabels.ContextMenuStrip = Me.MNU
        Me.trOutcomeLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trOutcomeLabels.Location = New System.Drawing.Point(2, 25)
        Me.trOutcomeLabels.Name = "trOutcomeLabels"
        Me.trOutcomeLabels.Size = New System.Drawing.Size(423, 455)
        Me.trOutcomeLabels.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(423, 23)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Ετικέτες ομαδοποίησης εξόδων"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOutcomesLeft
        '
        Me.pnlOutcomesLeft.BackColor = System.Drawing.Color.White
        Me.pnlOutcomesLeft.Controls.Add(Me.lstOutcomeCodes)
        Me.pnlOutcomesLeft.Controls.Add(Me.Label6)
        Me.pnlOutcomesLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOutcomesLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlOutcomesLeft.Name = "pnlOutcomesLeft"
        Me.pnlOutcomesLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOutcomesLeft.Size = New System.Drawing.Size(343, 482)
        Me.pnlOutcomesLeft.TabIndex = 8
        '
        'lstOutcomeCodes
        '
        Me.lstOutcomeCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOutcomeCodes.ContextMenuStrip = Me.MNU
        Me.lstOutcomeCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOutcomeCodes.Location = New System.Drawing.Point(2, 25)
        Me.lstOutcomeCodes.Name = "lstOutcomeCodes"
        Me.lstOutcomeCodes.Size = New System.Drawing.Size(339, 455)
        Me.lstOutcomeCodes.TabIndex = 8
        Me.lstOutcomeCodes.UseCompatibleStateImageBehavior = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(2, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(339, 23)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Κωδικοί εξόδων"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmGroupInOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 514)
        Me.Controls.Add(Me.tbBindings)
        Me.Name = "frmGroupInOut"
        Me.Text = "frmGroupInOut"
        Me.tbBindings.ResumeLayout(False)
        Me.tbIncome.ResumeLayout(False)
        Me.pnlIncomeRight.ResumeLayout(False)
        Me.MNU.ResumeLayout(False)
        Me.pnlIncomeLeft.ResumeLayout(False)
        Me.tbOutcome.ResumeLayout(False)
        Me.pnlOutcomeRight.ResumeLayout(False)
        Me.pnlOutcomesLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbBindings As System.Windows.Forms.TabControl
    Friend WithEvents tbIncome As System.Windows.Forms.TabPage
    Friend WithEvents SPL1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlIncomeRight As System.Windows.Forms.Panel
    Friend WithEvents trIncomeLabels As System.Windows.Forms.TreeView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlIncomeLeft As System.Windows.Forms.Panel
    Friend WithEvents lstIncomeCodes As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbOutcome As System.Windows.Forms.TabPage
    Friend WithEvents SPL2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlOutcomeRight As System.Windows.Forms.Panel
    Friend WithEvents trOutcomeLabels As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlOutcomesLeft As System.Windows.Forms.Panel
    Friend WithEvents lstOutcomeCodes As System.Windows.Forms.ListView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
End Class
