<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetHistory
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.lstHistory = New System.Windows.Forms.ListView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Ivory
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(544, 19)
        Me.lblHint.TabIndex = 0
        Me.lblHint.Text = ".."
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstHistory
        '
        Me.lstHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstHistory.ContextMenuStrip = Me.MNU
        Me.lstHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHistory.Location = New System.Drawing.Point(0, 19)
        Me.lstHistory.Name = "lstHistory"
        Me.lstHistory.Size = New System.Drawing.Size(544, 405)
        Me.lstHistory.TabIndex = 1
        Me.lstHistory.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(238, 26)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrint.Text = "Επισκόπηση προϋπολογισμού"
        '
        'frmBudgetHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 424)
        Me.Controls.Add(Me.lstHistory)
        Me.Controls.Add(Me.lblHint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBudgetHistory"
        Me.Text = "frmBudgetHistory"
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents lstHistory As System.Windows.Forms.ListView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
