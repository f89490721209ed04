<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillHistory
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
        Me.lblBill = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblBill
        '
        Me.lblBill.BackColor = System.Drawing.Color.White
        Me.lblBill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBill.Location = New System.Drawing.Point(0, 0)
        Me.lblBill.Multiline = True
        Me.lblBill.Name = "lblBill"
        Me.lblBill.ReadOnly = True
        Me.lblBill.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.lblBill.Size = New System.Drawing.Size(354, 316)
        Me.lblBill.TabIndex = 0
        '
        'frmBillHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 316)
        Me.Controls.Add(Me.lblBill)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmBillHistory"
        Me.Text = "frmBillHistory"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBill As System.Windows.Forms.TextBox
End Class
