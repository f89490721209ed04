<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientsList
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
        Me.lstClients = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCreateTemplate = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlFilter = New System.Windows.Forms.Panel
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.txtDOY = New System.Windows.Forms.TextBox
        Me.txtAFM = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.OFL = New System.Windows.Forms.OpenFileDialog
        Me.MNU.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstClients
        '
        Me.lstClients.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstClients.ContextMenuStrip = Me.MNU
        Me.lstClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstClients.Location = New System.Drawing.Point(0, 107)
        Me.lstClients.Name = "lstClients"
        Me.lstClients.Size = New System.Drawing.Size(764, 357)
        Me.lstClients.TabIndex = 0
        Me.lstClients.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.ToolStripSeparator1, Me.mnuOpen, Me.mnuEdit, Me.ToolStripSeparator2, Me.mnuDelete, Me.mnuImport, Me.ToolStripSeparator3, Me.mnuCreateTemplate})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(216, 154)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(215, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(215, 22)
        Me.mnuOpen.Text = "Άνοιγμα"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(215, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(215, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(215, 22)
        Me.mnuImport.Text = "Εισαγωγή"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(212, 6)
        '
        'mnuCreateTemplate
        '
        Me.mnuCreateTemplate.Name = "mnuCreateTemplate"
        Me.mnuCreateTemplate.Size = New System.Drawing.Size(215, 22)
        Me.mnuCreateTemplate.Text = "Δημιουργία υποδείγματος"
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.White
        Me.pnlFilter.Controls.Add(Me.btnClear)
        Me.pnlFilter.Controls.Add(Me.btnApply)
        Me.pnlFilter.Controls.Add(Me.txtDOY)
        Me.pnlFilter.Controls.Add(Me.txtAFM)
        Me.pnlFilter.Controls.Add(Me.txtTitle)
        Me.pnlFilter.Controls.Add(Me.Label4)
        Me.pnlFilter.Controls.Add(Me.Label3)
        Me.pnlFilter.Controls.Add(Me.Label2)
        Me.pnlFilter.Controls.Add(Me.Label1)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilter.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(764, 107)
        Me.pnlFilter.TabIndex = 2
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(181, 76)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(145, 23)
        Me.btnClear.TabIndex = 32
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(332, 76)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(145, 23)
        Me.btnApply.TabIndex = 31
        Me.btnApply.Text = "Εύρεση"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'txtDOY
        '
        Me.txtDOY.Location = New System.Drawing.Point(227, 50)
        Me.txtDOY.MaxLength = 30
        Me.txtDOY.Name = "txtDOY"
        Me.txtDOY.Size = New System.Drawing.Size(250, 20)
        Me.txtDOY.TabIndex = 27
        '
        'txtAFM
        '
        Me.txtAFM.Location = New System.Drawing.Point(68, 50)
        Me.txtAFM.MaxLength = 9
        Me.txtAFM.Name = "txtAFM"
        Me.txtAFM.Size = New System.Drawing.Size(106, 20)
        Me.txtAFM.TabIndex = 26
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(67, 24)
        Me.txtTitle.MaxLength = 50
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(410, 20)
        Me.txtTitle.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(180, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Δ.Ο.Υ.:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Α.Φ.Μ.:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Επωνυμία:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(764, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Κατάλογος ενώσεων"
        '
        'OFL
        '
        Me.OFL.FileName = "OpenFileDialog1"
        '
        'frmClientsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 464)
        Me.Controls.Add(Me.lstClients)
        Me.Controls.Add(Me.pnlFilter)
        Me.Name = "frmClientsList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmClientsList"
        Me.MNU.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstClients As System.Windows.Forms.ListView
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents txtDOY As System.Windows.Forms.TextBox
    Friend WithEvents txtAFM As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OFL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCreateTemplate As System.Windows.Forms.ToolStripMenuItem
End Class
