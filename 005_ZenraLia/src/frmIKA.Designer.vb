<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIKA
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
        Me.grdOutcomes = New System.Windows.Forms.DataGridView()
        Me.pnlSumary = New System.Windows.Forms.Panel()
        Me.lblSumary = New System.Windows.Forms.Label()
        Me.btnCreateStatement = New System.Windows.Forms.Button()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.tbHistory = New System.Windows.Forms.TabPage()
        Me.grdHistory = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbStatements.SuspendLayout()
        Me.tbTaxes.SuspendLayout()
        CType(Me.grdOutcomes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSumary.SuspendLayout()
        Me.tbHistory.SuspendLayout()
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbStatements
        '
        Me.tbStatements.Controls.Add(Me.tbTaxes)
        Me.tbStatements.Controls.Add(Me.tbHistory)
        Me.tbStatements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbStatements.Location = New System.Drawing.Point(0, 0)
        Me.tbStatements.Name = "tbStatements"
        Me.tbStatements.SelectedIndex = 0
        Me.tbStatements.Size = New System.Drawing.Size(934, 584)
        Me.tbStatements.TabIndex = 2
        '
        'tbTaxes
        '
        Me.tbTaxes.Controls.Add(Me.grdOutcomes)
        Me.tbTaxes.Controls.Add(Me.pnlSumary)
        Me.tbTaxes.Location = New System.Drawing.Point(4, 22)
        Me.tbTaxes.Name = "tbTaxes"
        Me.tbTaxes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTaxes.Size = New System.Drawing.Size(926, 558)
        Me.tbTaxes.TabIndex = 0
        Me.tbTaxes.Text = "Παρακρατήσεις προς απόδοση"
        Me.tbTaxes.UseVisualStyleBackColor = True
        '
        'grdOutcomes
        '
        Me.grdOutcomes.AllowUserToAddRows = False
        Me.grdOutcomes.AllowUserToDeleteRows = False
        Me.grdOutcomes.BackgroundColor = System.Drawing.Color.White
        Me.grdOutcomes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdOutcomes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOutcomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOutcomes.Location = New System.Drawing.Point(3, 89)
        Me.grdOutcomes.MultiSelect = False
        Me.grdOutcomes.Name = "grdOutcomes"
        Me.grdOutcomes.Size = New System.Drawing.Size(920, 466)
        Me.grdOutcomes.TabIndex = 5
        '
        'pnlSumary
        '
        Me.pnlSumary.Controls.Add(Me.lblSumary)
        Me.pnlSumary.Controls.Add(Me.btnCreateStatement)
        Me.pnlSumary.Controls.Add(Me.lblHint)
        Me.pnlSumary.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSumary.Location = New System.Drawing.Point(3, 3)
        Me.pnlSumary.Name = "pnlSumary"
        Me.pnlSumary.Size = New System.Drawing.Size(920, 86)
        Me.pnlSumary.TabIndex = 0
        '
        'lblSumary
        '
        Me.lblSumary.AutoSize = True
        Me.lblSumary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblSumary.Location = New System.Drawing.Point(249, 25)
        Me.lblSumary.Name = "lblSumary"
        Me.lblSumary.Size = New System.Drawing.Size(19, 15)
        Me.lblSumary.TabIndex = 8
        Me.lblSumary.Text = "...."
        '
        'btnCreateStatement
        '
        Me.btnCreateStatement.Location = New System.Drawing.Point(5, 12)
        Me.btnCreateStatement.Name = "btnCreateStatement"
        Me.btnCreateStatement.Size = New System.Drawing.Size(200, 42)
        Me.btnCreateStatement.TabIndex = 7
        Me.btnCreateStatement.Text = "Έκδοση νέας δήλωσης"
        Me.btnCreateStatement.UseVisualStyleBackColor = True
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHint.Location = New System.Drawing.Point(0, 63)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(920, 23)
        Me.lblHint.TabIndex = 0
        Me.lblHint.Text = "...."
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbHistory
        '
        Me.tbHistory.Controls.Add(Me.grdHistory)
        Me.tbHistory.Location = New System.Drawing.Point(4, 22)
        Me.tbHistory.Name = "tbHistory"
        Me.tbHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.tbHistory.Size = New System.Drawing.Size(926, 558)
        Me.tbHistory.TabIndex = 1
        Me.tbHistory.Text = "Ιστορικό δηλώσεων"
        Me.tbHistory.UseVisualStyleBackColor = True
        '
        'grdHistory
        '
        Me.grdHistory.AllowUserToAddRows = False
        Me.grdHistory.AllowUserToDeleteRows = False
        Me.grdHistory.BackgroundColor = System.Drawing.Color.White
        Me.grdHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHistory.ContextMenuStrip = Me.MNU
        Me.grdHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHistory.Location = New System.Drawing.Point(3, 3)
        Me.grdHistory.MultiSelect = False
        Me.grdHistory.Name = "grdHistory"
        Me.grdHistory.Size = New System.Drawing.Size(920, 552)
        Me.grdHistory.TabIndex = 6
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(141, 48)
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(140, 22)
        Me.mnuView.Text = "Επισκόπηση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(140, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'frmIKA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(934, 584)
        Me.Controls.Add(Me.tbStatements)
        Me.Name = "frmIKA"
        Me.Text = "frmIKA"
        Me.tbStatements.ResumeLayout(False)
        Me.tbTaxes.ResumeLayout(False)
        CType(Me.grdOutcomes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSumary.ResumeLayout(False)
        Me.pnlSumary.PerformLayout()
        Me.tbHistory.ResumeLayout(False)
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbStatements As System.Windows.Forms.TabControl
    Friend WithEvents tbTaxes As System.Windows.Forms.TabPage
    Friend WithEvents grdOutcomes As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSumary As System.Windows.Forms.Panel
    Friend WithEvents lblSumary As System.Windows.Forms.Label
    Friend WithEvents btnCreateStatement As System.Windows.Forms.Button
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents tbHistory As System.Windows.Forms.TabPage
    Friend WithEvents grdHistory As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
End Class
