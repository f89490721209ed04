<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExporter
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
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.Folder = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lstItems = New System.Windows.Forms.ListView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUncheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.PRNT = New System.Windows.Forms.PrintDialog()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'BGW
        '
        Me.BGW.WorkerReportsProgress = True
        Me.BGW.WorkerSupportsCancellation = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(9, 298)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(16, 13)
        Me.lblInfo.TabIndex = 8
        Me.lblInfo.Text = "..."
        '
        'lstItems
        '
        Me.lstItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstItems.ContextMenuStrip = Me.MNU
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstItems.Location = New System.Drawing.Point(0, 0)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(544, 285)
        Me.lstItems.TabIndex = 7
        Me.lstItems.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCheckAll, Me.mnuUncheckAll})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(178, 48)
        '
        'mnuCheckAll
        '
        Me.mnuCheckAll.Name = "mnuCheckAll"
        Me.mnuCheckAll.Size = New System.Drawing.Size(177, 22)
        Me.mnuCheckAll.Text = "Επιλογή όλων"
        '
        'mnuUncheckAll
        '
        Me.mnuUncheckAll.Name = "mnuUncheckAll"
        Me.mnuUncheckAll.Size = New System.Drawing.Size(177, 22)
        Me.mnuUncheckAll.Text = "Απο-επιλογή όλων"
        '
        'btnAbort
        '
        Me.btnAbort.Location = New System.Drawing.Point(434, 293)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(98, 23)
        Me.btnAbort.TabIndex = 6
        Me.btnAbort.Text = "Ακύρωση"
        Me.btnAbort.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(318, 293)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(98, 23)
        Me.btnExecute.TabIndex = 5
        Me.btnExecute.Text = "Export"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'PRNT
        '
        Me.PRNT.UseEXDialog = True
        '
        'frmExporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 326)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnExecute)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmExporter"
        Me.Text = "frmExporter"
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents Folder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.ListView
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUncheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRNT As System.Windows.Forms.PrintDialog
End Class
