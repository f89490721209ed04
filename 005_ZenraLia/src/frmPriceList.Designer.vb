<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriceList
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
        Me.grdMoneyFields = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAssignToMems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnAssignFromMems = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAssignToFriends = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnAssignFromFriends = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkOnlyMembers = New System.Windows.Forms.CheckBox()
        Me.chkOnlyFriends = New System.Windows.Forms.CheckBox()
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdMoneyFields
        '
        Me.grdMoneyFields.AllowUserToAddRows = False
        Me.grdMoneyFields.AllowUserToDeleteRows = False
        Me.grdMoneyFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMoneyFields.ContextMenuStrip = Me.MNU
        Me.grdMoneyFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMoneyFields.Location = New System.Drawing.Point(0, 67)
        Me.grdMoneyFields.MultiSelect = False
        Me.grdMoneyFields.Name = "grdMoneyFields"
        Me.grdMoneyFields.Size = New System.Drawing.Size(884, 497)
        Me.grdMoneyFields.TabIndex = 5
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuCopy, Me.mnuEdit, Me.mnuPrint, Me.ToolStripSeparator3, Me.mnuAssignToMems, Me.mnuUnAssignFromMems, Me.ToolStripSeparator1, Me.mnuAssignToFriends, Me.mnuUnAssignFromFriends, Me.ToolStripSeparator2, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(272, 220)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(271, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(271, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(271, 22)
        Me.mnuPrint.Text = "Εκτύπωση τιμοκαταλόγου"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(268, 6)
        '
        'mnuAssignToMems
        '
        Me.mnuAssignToMems.Name = "mnuAssignToMems"
        Me.mnuAssignToMems.Size = New System.Drawing.Size(271, 22)
        Me.mnuAssignToMems.Text = "Αντιστοίχηση σε όλα τα μέλη"
        '
        'mnuUnAssignFromMems
        '
        Me.mnuUnAssignFromMems.Name = "mnuUnAssignFromMems"
        Me.mnuUnAssignFromMems.Size = New System.Drawing.Size(271, 22)
        Me.mnuUnAssignFromMems.Text = "Αφαίρεση από όλα τα μέλη"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(268, 6)
        '
        'mnuAssignToFriends
        '
        Me.mnuAssignToFriends.Name = "mnuAssignToFriends"
        Me.mnuAssignToFriends.Size = New System.Drawing.Size(271, 22)
        Me.mnuAssignToFriends.Text = "Αντιστοίχοιση σε όλους τους φίλους"
        '
        'mnuUnAssignFromFriends
        '
        Me.mnuUnAssignFromFriends.Name = "mnuUnAssignFromFriends"
        Me.mnuUnAssignFromFriends.Size = New System.Drawing.Size(271, 22)
        Me.mnuUnAssignFromFriends.Text = "Αφαίρεση από όλους τους φίλους"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(268, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(271, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(271, 22)
        Me.mnuCopy.Text = "Αντιγραφή"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkOnlyFriends)
        Me.pnlTop.Controls.Add(Me.chkOnlyMembers)
        Me.pnlTop.Controls.Add(Me.lblInfo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(884, 67)
        Me.pnlTop.TabIndex = 6
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(884, 38)
        Me.lblInfo.TabIndex = 5
        '
        'chkOnlyMembers
        '
        Me.chkOnlyMembers.AutoSize = True
        Me.chkOnlyMembers.Location = New System.Drawing.Point(12, 44)
        Me.chkOnlyMembers.Name = "chkOnlyMembers"
        Me.chkOnlyMembers.Size = New System.Drawing.Size(226, 17)
        Me.chkOnlyMembers.TabIndex = 6
        Me.chkOnlyMembers.Text = "Εμφάνηση των εισφορών μόνο για μέλη"
        Me.chkOnlyMembers.UseVisualStyleBackColor = True
        '
        'chkOnlyFriends
        '
        Me.chkOnlyFriends.AutoSize = True
        Me.chkOnlyFriends.Location = New System.Drawing.Point(263, 44)
        Me.chkOnlyFriends.Name = "chkOnlyFriends"
        Me.chkOnlyFriends.Size = New System.Drawing.Size(237, 17)
        Me.chkOnlyFriends.TabIndex = 7
        Me.chkOnlyFriends.Text = "Εμφάνηση των εισφορών μόνο για φίλους"
        Me.chkOnlyFriends.UseVisualStyleBackColor = True
        '
        'frmPriceList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 564)
        Me.Controls.Add(Me.grdMoneyFields)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmPriceList"
        Me.Text = "frmPriceList"
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdMoneyFields As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAssignToMems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnAssignFromMems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAssignToFriends As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnAssignFromFriends As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents chkOnlyFriends As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlyMembers As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
