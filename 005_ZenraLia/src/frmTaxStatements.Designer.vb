<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaxStatements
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
    Me.tbStatements = New System.Windows.Forms.TabControl
    Me.tbTaxes = New System.Windows.Forms.TabPage
    Me.grdSuppliers = New System.Windows.Forms.DataGridView
    Me.pnlSumary = New System.Windows.Forms.Panel
    Me.Label1 = New System.Windows.Forms.Label
    Me.cboMonth = New System.Windows.Forms.ComboBox
    Me.lblNoStatement = New System.Windows.Forms.Label
    Me.btnCreateStatement = New System.Windows.Forms.Button
    Me.grdSumary = New System.Windows.Forms.DataGridView
    Me.lblHint = New System.Windows.Forms.Label
    Me.tbHistory = New System.Windows.Forms.TabPage
    Me.grdHistory = New System.Windows.Forms.DataGridView
    Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
    Me.tbStatements.SuspendLayout()
    Me.tbTaxes.SuspendLayout()
    CType(Me.grdSuppliers, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlSumary.SuspendLayout()
    CType(Me.grdSumary, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.tbStatements.Size = New System.Drawing.Size(934, 614)
    Me.tbStatements.TabIndex = 0
    '
    'tbTaxes
    '
    Me.tbTaxes.Controls.Add(Me.grdSuppliers)
    Me.tbTaxes.Controls.Add(Me.pnlSumary)
    Me.tbTaxes.Location = New System.Drawing.Point(4, 22)
    Me.tbTaxes.Name = "tbTaxes"
    Me.tbTaxes.Padding = New System.Windows.Forms.Padding(3)
    Me.tbTaxes.Size = New System.Drawing.Size(926, 588)
    Me.tbTaxes.TabIndex = 0
    Me.tbTaxes.Text = "Παρακρατήσεις προς απόδοση"
    Me.tbTaxes.UseVisualStyleBackColor = True
    '
    'grdSuppliers
    '
    Me.grdSuppliers.AllowUserToAddRows = False
    Me.grdSuppliers.AllowUserToDeleteRows = False
    Me.grdSuppliers.BackgroundColor = System.Drawing.Color.White
    Me.grdSuppliers.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.grdSuppliers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdSuppliers.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdSuppliers.Location = New System.Drawing.Point(3, 153)
    Me.grdSuppliers.MultiSelect = False
    Me.grdSuppliers.Name = "grdSuppliers"
    Me.grdSuppliers.Size = New System.Drawing.Size(920, 432)
    Me.grdSuppliers.TabIndex = 5
    '
    'pnlSumary
    '
    Me.pnlSumary.Controls.Add(Me.Label1)
    Me.pnlSumary.Controls.Add(Me.cboMonth)
    Me.pnlSumary.Controls.Add(Me.lblNoStatement)
    Me.pnlSumary.Controls.Add(Me.btnCreateStatement)
    Me.pnlSumary.Controls.Add(Me.grdSumary)
    Me.pnlSumary.Controls.Add(Me.lblHint)
    Me.pnlSumary.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlSumary.Location = New System.Drawing.Point(3, 3)
    Me.pnlSumary.Name = "pnlSumary"
    Me.pnlSumary.Size = New System.Drawing.Size(920, 150)
    Me.pnlSumary.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(708, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(43, 13)
    Me.Label1.TabIndex = 10
    Me.Label1.Text = "Μήνας:"
    '
    'cboMonth
    '
    Me.cboMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboMonth.FormattingEnabled = True
    Me.cboMonth.Location = New System.Drawing.Point(752, 6)
    Me.cboMonth.Name = "cboMonth"
    Me.cboMonth.Size = New System.Drawing.Size(163, 21)
    Me.cboMonth.TabIndex = 9
    '
    'lblNoStatement
    '
    Me.lblNoStatement.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblNoStatement.ForeColor = System.Drawing.Color.Maroon
    Me.lblNoStatement.Location = New System.Drawing.Point(726, 103)
    Me.lblNoStatement.Name = "lblNoStatement"
    Me.lblNoStatement.Size = New System.Drawing.Size(96, 19)
    Me.lblNoStatement.TabIndex = 8
    Me.lblNoStatement.Text = "...."
    Me.lblNoStatement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnCreateStatement
    '
    Me.btnCreateStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCreateStatement.Location = New System.Drawing.Point(715, 33)
    Me.btnCreateStatement.Name = "btnCreateStatement"
    Me.btnCreateStatement.Size = New System.Drawing.Size(200, 75)
    Me.btnCreateStatement.TabIndex = 7
    Me.btnCreateStatement.Text = "Έκδοση νέας δήλωσης"
    Me.btnCreateStatement.UseVisualStyleBackColor = True
    '
    'grdSumary
    '
    Me.grdSumary.AllowUserToAddRows = False
    Me.grdSumary.AllowUserToDeleteRows = False
    Me.grdSumary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdSumary.BackgroundColor = System.Drawing.Color.White
    Me.grdSumary.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.grdSumary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdSumary.Location = New System.Drawing.Point(0, 0)
    Me.grdSumary.MultiSelect = False
    Me.grdSumary.Name = "grdSumary"
    Me.grdSumary.Size = New System.Drawing.Size(704, 127)
    Me.grdSumary.TabIndex = 6
    '
    'lblHint
    '
    Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
    Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.lblHint.Location = New System.Drawing.Point(0, 127)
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
    Me.tbHistory.Size = New System.Drawing.Size(926, 588)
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
    Me.grdHistory.Size = New System.Drawing.Size(920, 582)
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
    'frmTaxStatements
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(934, 614)
    Me.Controls.Add(Me.tbStatements)
    Me.Name = "frmTaxStatements"
    Me.Text = "frmTaxStatements"
    Me.tbStatements.ResumeLayout(False)
    Me.tbTaxes.ResumeLayout(False)
    CType(Me.grdSuppliers, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlSumary.ResumeLayout(False)
    Me.pnlSumary.PerformLayout()
    CType(Me.grdSumary, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tbHistory.ResumeLayout(False)
    CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).EndInit()
    Me.MNU.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tbStatements As System.Windows.Forms.TabControl
  Friend WithEvents tbTaxes As System.Windows.Forms.TabPage
  Friend WithEvents tbHistory As System.Windows.Forms.TabPage
  Friend WithEvents pnlSumary As System.Windows.Forms.Panel
  Friend WithEvents lblHint As System.Windows.Forms.Label
  Friend WithEvents grdSuppliers As System.Windows.Forms.DataGridView
  Friend WithEvents grdHistory As System.Windows.Forms.DataGridView
  Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents btnCreateStatement As System.Windows.Forms.Button
  Friend WithEvents grdSumary As System.Windows.Forms.DataGridView
  Friend WithEvents lblNoStatement As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
End Class
