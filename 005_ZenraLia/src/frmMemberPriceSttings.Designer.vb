<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberPriceSttings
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
        Me.btnAccept = New System.Windows.Forms.Button
        Me.DateEnd = New System.Windows.Forms.DateTimePicker
        Me.DateStart = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnReset = New System.Windows.Forms.Button
        Me.lblHint = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(195, 147)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(146, 28)
        Me.btnAccept.TabIndex = 12
        Me.btnAccept.Text = "Αποδοχή"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'DateEnd
        '
        Me.DateEnd.Checked = False
        Me.DateEnd.Location = New System.Drawing.Point(102, 115)
        Me.DateEnd.Name = "DateEnd"
        Me.DateEnd.ShowCheckBox = True
        Me.DateEnd.Size = New System.Drawing.Size(239, 20)
        Me.DateEnd.TabIndex = 11
        '
        'DateStart
        '
        Me.DateStart.Checked = False
        Me.DateStart.Location = New System.Drawing.Point(102, 86)
        Me.DateStart.Name = "DateStart"
        Me.DateStart.Size = New System.Drawing.Size(239, 20)
        Me.DateStart.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(31, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Ημερ. λήξης:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Ημερ. έναρξης:"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(43, 147)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(146, 28)
        Me.btnReset.TabIndex = 13
        Me.btnReset.Text = "Αρχικοποίηση"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Ivory
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(390, 69)
        Me.lblHint.TabIndex = 14
        Me.lblHint.Text = "Label1"
        '
        'frmMemberPriceSttings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 190)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.DateEnd)
        Me.Controls.Add(Me.DateStart)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMemberPriceSttings"
        Me.Text = "frmMemberPriceSttings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents DateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents lblHint As System.Windows.Forms.Label
End Class
