<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudget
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.nudYear = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstBudgets = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCodes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.lblHint = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.nudYear)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(584, 34)
        Me.pnlTop.TabIndex = 0
        '
        'nudYear
        '
        Me.nudYear.Location = New System.Drawing.Point(140, 7)
        Me.nudYear.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.nudYear.Minimum = New Decimal(New Integer() {1990, 0, 0, 0})
        Me.nudYear.Name = "nudYear"
        Me.nudYear.Size = New System.Drawing.Size(70, 20)
        Me.nudYear.TabIndex = 1
        Me.nudYear.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Νέα οικονομική χρήση:"
        '
        'lstBudgets
        '
        Me.lstBudgets.ContextMenuStrip = Me.MNU
        Me.lstBudgets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBudgets.FullRowSelect = True
        Me.lstBudgets.GridLines = True
        Me.lstBudgets.HideSelection = False
        Me.lstBudgets.Location = New System.Drawing.Point(0, 34)
        Me.lstBudgets.MultiSelect = False
        Me.lstBudgets.Name = "lstBudgets"
        Me.lstBudgets.Size = New System.Drawing.Size(584, 304)
        Me.lstBudgets.TabIndex = 2
        Me.lstBudgets.UseCompatibleStateImageBehavior = False
        Me.lstBudgets.View = System.Windows.Forms.View.Details
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCodes, Me.ToolStripSeparator1, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(231, 54)
        '
        'mnuCodes
        '
        Me.mnuCodes.Name = "mnuCodes"
        Me.mnuCodes.Size = New System.Drawing.Size(230, 22)
        Me.mnuCodes.Text = "Κωδικοί και προβλέψεις"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(230, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'lblHint
        '
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHint.Location = New System.Drawing.Point(0, 338)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(584, 23)
        Me.lblHint.TabIndex = 3
        Me.lblHint.Text = "Διπλό κλικ σε μια οικονομική χρήση ανοίγει τους κωδικούς και τις προβλέψεις της."
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmBudget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.lstBudgets)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmBudget"
        Me.Text = "frmBudget"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents nudYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstBudgets As System.Windows.Forms.ListView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblHint As System.Windows.Forms.Label
End Class
