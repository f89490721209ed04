<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSumCodes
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
        Me.lblInfo = New System.Windows.Forms.Label
        Me.tbDrawing = New System.Windows.Forms.TabControl
        Me.pgOutcomes = New System.Windows.Forms.TabPage
        Me.lstOutcomes = New System.Windows.Forms.ListView
        Me.pgIncomes = New System.Windows.Forms.TabPage
        Me.lstIncomes = New System.Windows.Forms.ListView
        Me.tbDrawing.SuspendLayout()
        Me.pgOutcomes.SuspendLayout()
        Me.pgIncomes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(584, 37)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Label1"
        '
        'tbDrawing
        '
        Me.tbDrawing.Controls.Add(Me.pgOutcomes)
        Me.tbDrawing.Controls.Add(Me.pgIncomes)
        Me.tbDrawing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbDrawing.Location = New System.Drawing.Point(0, 37)
        Me.tbDrawing.Name = "tbDrawing"
        Me.tbDrawing.SelectedIndex = 0
        Me.tbDrawing.Size = New System.Drawing.Size(584, 477)
        Me.tbDrawing.TabIndex = 18
        '
        'pgOutcomes
        '
        Me.pgOutcomes.Controls.Add(Me.lstOutcomes)
        Me.pgOutcomes.Location = New System.Drawing.Point(4, 22)
        Me.pgOutcomes.Name = "pgOutcomes"
        Me.pgOutcomes.Padding = New System.Windows.Forms.Padding(3)
        Me.pgOutcomes.Size = New System.Drawing.Size(576, 451)
        Me.pgOutcomes.TabIndex = 1
        Me.pgOutcomes.Text = "Έξοδα"
        Me.pgOutcomes.UseVisualStyleBackColor = True
        '
        'lstOutcomes
        '
        Me.lstOutcomes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOutcomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOutcomes.Location = New System.Drawing.Point(3, 3)
        Me.lstOutcomes.Name = "lstOutcomes"
        Me.lstOutcomes.Size = New System.Drawing.Size(570, 445)
        Me.lstOutcomes.TabIndex = 12
        Me.lstOutcomes.UseCompatibleStateImageBehavior = False
        '
        'pgIncomes
        '
        Me.pgIncomes.Controls.Add(Me.lstIncomes)
        Me.pgIncomes.Location = New System.Drawing.Point(4, 22)
        Me.pgIncomes.Name = "pgIncomes"
        Me.pgIncomes.Padding = New System.Windows.Forms.Padding(3)
        Me.pgIncomes.Size = New System.Drawing.Size(576, 451)
        Me.pgIncomes.TabIndex = 0
        Me.pgIncomes.Text = "Έσοδα"
        Me.pgIncomes.UseVisualStyleBackColor = True
        '
        'lstIncomes
        '
        Me.lstIncomes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstIncomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIncomes.Location = New System.Drawing.Point(3, 3)
        Me.lstIncomes.Name = "lstIncomes"
        Me.lstIncomes.Size = New System.Drawing.Size(570, 445)
        Me.lstIncomes.TabIndex = 12
        Me.lstIncomes.UseCompatibleStateImageBehavior = False
        '
        'frmSumCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 514)
        Me.Controls.Add(Me.tbDrawing)
        Me.Controls.Add(Me.lblInfo)
        Me.KeyPreview = True
        Me.Name = "frmSumCodes"
        Me.Text = "frmSumCodes"
        Me.tbDrawing.ResumeLayout(False)
        Me.pgOutcomes.ResumeLayout(False)
        Me.pgIncomes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents tbDrawing As System.Windows.Forms.TabControl
    Friend WithEvents pgIncomes As System.Windows.Forms.TabPage
    Friend WithEvents lstIncomes As System.Windows.Forms.ListView
    Friend WithEvents pgOutcomes As System.Windows.Forms.TabPage
    Friend WithEvents lstOutcomes As System.Windows.Forms.ListView
End Class
