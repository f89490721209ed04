<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRejectReason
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
        Me.lblHint = New System.Windows.Forms.Label
        Me.txtReason = New System.Windows.Forms.TextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Ivory
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Padding = New System.Windows.Forms.Padding(4)
        Me.lblHint.Size = New System.Drawing.Size(354, 37)
        Me.lblHint.TabIndex = 0
        Me.lblHint.Text = "...."
        '
        'txtReason
        '
        Me.txtReason.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtReason.Location = New System.Drawing.Point(0, 37)
        Me.txtReason.MaxLength = 100
        Me.txtReason.Multiline = True
        Me.txtReason.Name = "txtReason"
        Me.txtReason.Size = New System.Drawing.Size(354, 57)
        Me.txtReason.TabIndex = 1
        '
        'btnAccept
        '
        Me.btnAccept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAccept.Location = New System.Drawing.Point(0, 94)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(354, 44)
        Me.btnAccept.TabIndex = 2
        Me.btnAccept.Text = "Αποδοχή"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'frmRejectReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 138)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtReason)
        Me.Controls.Add(Me.lblHint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRejectReason"
        Me.Text = "frmRejectReason"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents txtReason As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
End Class
