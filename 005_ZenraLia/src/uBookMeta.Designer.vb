<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uBookMeta
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnAdd = New System.Windows.Forms.Button
        Me.cboItems = New System.Windows.Forms.ComboBox
        Me.lstMeta = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.MNU.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(275, 0)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(23, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "+"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cboItems
        '
        Me.cboItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboItems.FormattingEnabled = True
        Me.cboItems.Location = New System.Drawing.Point(3, 0)
        Me.cboItems.MaxLength = 50
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Size = New System.Drawing.Size(268, 21)
        Me.cboItems.TabIndex = 0
        '
        'lstMeta
        '
        Me.lstMeta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstMeta.ContextMenuStrip = Me.MNU
        Me.lstMeta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMeta.Location = New System.Drawing.Point(0, 24)
        Me.lstMeta.Name = "lstMeta"
        Me.lstMeta.Size = New System.Drawing.Size(300, 276)
        Me.lstMeta.TabIndex = 1
        Me.lstMeta.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(129, 26)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(128, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.btnAdd)
        Me.pnlTop.Controls.Add(Me.cboItems)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(300, 24)
        Me.pnlTop.TabIndex = 0
        '
        'uBookMeta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.lstMeta)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "uBookMeta"
        Me.Size = New System.Drawing.Size(300, 300)
        Me.MNU.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cboItems As System.Windows.Forms.ComboBox
    Friend WithEvents lstMeta As System.Windows.Forms.ListView
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem

End Class
