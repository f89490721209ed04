<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWFAssignments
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
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToMonitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnDis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetWorkFlow = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.lstBudgetCodes = New System.Windows.Forms.ListView()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SPL = New System.Windows.Forms.Splitter()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.trAssignments = New System.Windows.Forms.TreeView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.BGWReset = New System.ComponentModel.BackgroundWorker()
        Me.mnuCopyLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.ToolStripSeparator1, Me.mnuEdit, Me.mnuCopyLogin, Me.mnuSendChanges, Me.ToolStripSeparator2, Me.mnuCopy, Me.mnuPaste, Me.ToolStripSeparator3, Me.mnuToMonitor, Me.mnuEnDis, Me.mnuDelete, Me.ToolStripSeparator4, Me.mnuResetWorkFlow})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(246, 270)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(245, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(245, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuSendChanges
        '
        Me.mnuSendChanges.Name = "mnuSendChanges"
        Me.mnuSendChanges.Size = New System.Drawing.Size(245, 22)
        Me.mnuSendChanges.Text = "Αποστολή δεδομένων"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(245, 22)
        Me.mnuCopy.Text = "Αντιγραφή"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(245, 22)
        Me.mnuPaste.Text = "Επικόλληση"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(242, 6)
        '
        'mnuToMonitor
        '
        Me.mnuToMonitor.Name = "mnuToMonitor"
        Me.mnuToMonitor.Size = New System.Drawing.Size(245, 22)
        Me.mnuToMonitor.Text = "Παρακολούθηση"
        '
        'mnuEnDis
        '
        Me.mnuEnDis.Name = "mnuEnDis"
        Me.mnuEnDis.Size = New System.Drawing.Size(245, 22)
        Me.mnuEnDis.Text = "Ενεργοποίηση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(245, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(242, 6)
        '
        'mnuResetWorkFlow
        '
        Me.mnuResetWorkFlow.Name = "mnuResetWorkFlow"
        Me.mnuResetWorkFlow.Size = New System.Drawing.Size(245, 22)
        Me.mnuResetWorkFlow.Text = "Επαναφορά όλων"
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.lstBudgetCodes)
        Me.pnlLeft.Controls.Add(Me.txtFilter)
        Me.pnlLeft.Controls.Add(Me.Label1)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(418, 584)
        Me.pnlLeft.TabIndex = 5
        '
        'lstBudgetCodes
        '
        Me.lstBudgetCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstBudgetCodes.ContextMenuStrip = Me.MNU
        Me.lstBudgetCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBudgetCodes.Location = New System.Drawing.Point(0, 43)
        Me.lstBudgetCodes.Name = "lstBudgetCodes"
        Me.lstBudgetCodes.Size = New System.Drawing.Size(418, 541)
        Me.lstBudgetCodes.TabIndex = 4
        Me.lstBudgetCodes.UseCompatibleStateImageBehavior = False
        '
        'txtFilter
        '
        Me.txtFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtFilter.Location = New System.Drawing.Point(0, 23)
        Me.txtFilter.MaxLength = 15
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(418, 20)
        Me.txtFilter.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(418, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Κεφάλαια προϋπολογισμού"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SPL
        '
        Me.SPL.Location = New System.Drawing.Point(418, 0)
        Me.SPL.Name = "SPL"
        Me.SPL.Size = New System.Drawing.Size(3, 584)
        Me.SPL.TabIndex = 6
        Me.SPL.TabStop = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.trAssignments)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(421, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(443, 584)
        Me.pnlMain.TabIndex = 7
        '
        'trAssignments
        '
        Me.trAssignments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trAssignments.ContextMenuStrip = Me.MNU
        Me.trAssignments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trAssignments.Location = New System.Drawing.Point(0, 23)
        Me.trAssignments.Name = "trAssignments"
        Me.trAssignments.Size = New System.Drawing.Size(443, 561)
        Me.trAssignments.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(443, 23)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Μονάδες"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BGW
        '
        '
        'BGWReset
        '
        '
        'mnuCopyLogin
        '
        Me.mnuCopyLogin.Name = "mnuCopyLogin"
        Me.mnuCopyLogin.Size = New System.Drawing.Size(245, 22)
        Me.mnuCopyLogin.Text = "Αντιγραφή στοιχείων σύνδεσης"
        '
        'frmWFAssignments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(864, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.SPL)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "frmWFAssignments"
        Me.Text = "frmWFAssignments"
        Me.MNU.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeft.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEnDis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendChanges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstBudgetCodes As System.Windows.Forms.ListView
    Friend WithEvents SPL As System.Windows.Forms.Splitter
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents trAssignments As System.Windows.Forms.TreeView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuToMonitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents mnuResetWorkFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BGWReset As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyLogin As System.Windows.Forms.ToolStripMenuItem
End Class
