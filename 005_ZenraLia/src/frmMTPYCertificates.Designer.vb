<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMTPYCertificates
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
        Me.txtDOY = New System.Windows.Forms.TextBox
        Me.tbCertificates = New System.Windows.Forms.TabControl
        Me.tbPending = New System.Windows.Forms.TabPage
        Me.grdPendings = New System.Windows.Forms.DataGridView
        Me.MNUPendings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCreateCertif = New System.Windows.Forms.ToolStripMenuItem
        Me.tbCompleted = New System.Windows.Forms.TabPage
        Me.grdCompleted = New System.Windows.Forms.DataGridView
        Me.MNUCompleted = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAFM = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbCertificates.SuspendLayout()
        Me.tbPending.SuspendLayout()
        CType(Me.grdPendings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNUPendings.SuspendLayout()
        Me.tbCompleted.SuspendLayout()
        CType(Me.grdCompleted, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNUCompleted.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDOY
        '
        Me.txtDOY.Location = New System.Drawing.Point(279, 30)
        Me.txtDOY.MaxLength = 30
        Me.txtDOY.Name = "txtDOY"
        Me.txtDOY.Size = New System.Drawing.Size(340, 20)
        Me.txtDOY.TabIndex = 58
        '
        'tbCertificates
        '
        Me.tbCertificates.Controls.Add(Me.tbPending)
        Me.tbCertificates.Controls.Add(Me.tbCompleted)
        Me.tbCertificates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbCertificates.Location = New System.Drawing.Point(0, 88)
        Me.tbCertificates.Name = "tbCertificates"
        Me.tbCertificates.SelectedIndex = 0
        Me.tbCertificates.Size = New System.Drawing.Size(934, 526)
        Me.tbCertificates.TabIndex = 6
        '
        'tbPending
        '
        Me.tbPending.Controls.Add(Me.grdPendings)
        Me.tbPending.Location = New System.Drawing.Point(4, 22)
        Me.tbPending.Name = "tbPending"
        Me.tbPending.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPending.Size = New System.Drawing.Size(926, 500)
        Me.tbPending.TabIndex = 0
        Me.tbPending.Text = "Μη εκδοθείσες"
        Me.tbPending.UseVisualStyleBackColor = True
        '
        'grdPendings
        '
        Me.grdPendings.AllowUserToAddRows = False
        Me.grdPendings.AllowUserToDeleteRows = False
        Me.grdPendings.BackgroundColor = System.Drawing.Color.White
        Me.grdPendings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdPendings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPendings.ContextMenuStrip = Me.MNUPendings
        Me.grdPendings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPendings.Location = New System.Drawing.Point(3, 3)
        Me.grdPendings.MultiSelect = False
        Me.grdPendings.Name = "grdPendings"
        Me.grdPendings.Size = New System.Drawing.Size(920, 494)
        Me.grdPendings.TabIndex = 4
        '
        'MNUPendings
        '
        Me.MNUPendings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateCertif})
        Me.MNUPendings.Name = "MNUPendings"
        Me.MNUPendings.Size = New System.Drawing.Size(179, 26)
        '
        'mnuCreateCertif
        '
        Me.mnuCreateCertif.Name = "mnuCreateCertif"
        Me.mnuCreateCertif.Size = New System.Drawing.Size(178, 22)
        Me.mnuCreateCertif.Text = "Έκδοση βεβαίωσης"
        '
        'tbCompleted
        '
        Me.tbCompleted.Controls.Add(Me.grdCompleted)
        Me.tbCompleted.Location = New System.Drawing.Point(4, 22)
        Me.tbCompleted.Name = "tbCompleted"
        Me.tbCompleted.Padding = New System.Windows.Forms.Padding(3)
        Me.tbCompleted.Size = New System.Drawing.Size(926, 500)
        Me.tbCompleted.TabIndex = 1
        Me.tbCompleted.Text = "Εκδοθείσες"
        Me.tbCompleted.UseVisualStyleBackColor = True
        '
        'grdCompleted
        '
        Me.grdCompleted.AllowUserToAddRows = False
        Me.grdCompleted.AllowUserToDeleteRows = False
        Me.grdCompleted.BackgroundColor = System.Drawing.Color.White
        Me.grdCompleted.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCompleted.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCompleted.ContextMenuStrip = Me.MNUCompleted
        Me.grdCompleted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCompleted.Location = New System.Drawing.Point(3, 3)
        Me.grdCompleted.MultiSelect = False
        Me.grdCompleted.Name = "grdCompleted"
        Me.grdCompleted.Size = New System.Drawing.Size(920, 494)
        Me.grdCompleted.TabIndex = 4
        '
        'MNUCompleted
        '
        Me.MNUCompleted.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView, Me.mnuDelete})
        Me.MNUCompleted.Name = "MNUCompleted"
        Me.MNUCompleted.Size = New System.Drawing.Size(141, 48)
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(234, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Δ.Ο.Υ.:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAFM
        '
        Me.txtAFM.Location = New System.Drawing.Point(70, 30)
        Me.txtAFM.MaxLength = 10
        Me.txtAFM.Name = "txtAFM"
        Me.txtAFM.Size = New System.Drawing.Size(155, 20)
        Me.txtAFM.TabIndex = 56
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Α.Φ.Μ.:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(71, 7)
        Me.txtTitle.MaxLength = 50
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(548, 20)
        Me.txtTitle.TabIndex = 53
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.txtDOY)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.txtAFM)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtTitle)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(934, 88)
        Me.pnlTop.TabIndex = 7
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(534, 56)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(85, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(441, 56)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(85, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Επωνυμία:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMTPYCertificates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(934, 614)
        Me.Controls.Add(Me.tbCertificates)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmMTPYCertificates"
        Me.Text = "frmMTPYCertificates"
        Me.tbCertificates.ResumeLayout(False)
        Me.tbPending.ResumeLayout(False)
        CType(Me.grdPendings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNUPendings.ResumeLayout(False)
        Me.tbCompleted.ResumeLayout(False)
        CType(Me.grdCompleted, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNUCompleted.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtDOY As System.Windows.Forms.TextBox
    Friend WithEvents tbCertificates As System.Windows.Forms.TabControl
    Friend WithEvents tbPending As System.Windows.Forms.TabPage
    Friend WithEvents grdPendings As System.Windows.Forms.DataGridView
    Friend WithEvents MNUPendings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCreateCertif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbCompleted As System.Windows.Forms.TabPage
    Friend WithEvents grdCompleted As System.Windows.Forms.DataGridView
    Friend WithEvents MNUCompleted As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAFM As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
